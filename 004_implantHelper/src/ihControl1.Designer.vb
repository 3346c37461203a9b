Partial Public Class ihControl1

    Inherits System.Windows.Forms.UserControl

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblType As System.Windows.Forms.Label
    Friend WithEvents cmbShiny As System.Windows.Forms.ComboBox
    Friend WithEvents cmbBright As System.Windows.Forms.ComboBox
    Friend WithEvents cmbFaded As System.Windows.Forms.ComboBox
    Friend WithEvents cmbSymbSpirit As System.Windows.Forms.ComboBox
    Friend WithEvents lblQL As System.Windows.Forms.Label
    Friend WithEvents nudQL As System.Windows.Forms.NumericUpDown
    Friend WithEvents ttHover As System.Windows.Forms.ToolTip
    Friend WithEvents lblAttrib As System.Windows.Forms.Label
    Friend WithEvents lblAlienEye As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.lblType = New System.Windows.Forms.Label
        Me.cmbShiny = New System.Windows.Forms.ComboBox
        Me.cmbBright = New System.Windows.Forms.ComboBox
        Me.cmbFaded = New System.Windows.Forms.ComboBox
        Me.nudQL = New System.Windows.Forms.NumericUpDown
        Me.cmbSymbSpirit = New System.Windows.Forms.ComboBox
        Me.lblQL = New System.Windows.Forms.Label
        Me.ttHover = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblAttrib = New System.Windows.Forms.Label
        Me.lblAlienEye = New System.Windows.Forms.Label
        CType(Me.nudQL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblType
        '
        Me.lblType.BackColor = System.Drawing.Color.LightSeaGreen
        Me.lblType.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblType.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblType.Location = New System.Drawing.Point(0, 0)
        Me.lblType.Name = "lblType"
        Me.lblType.Size = New System.Drawing.Size(24, 24)
        Me.lblType.TabIndex = 0
        Me.lblType.Text = "I"
        Me.lblType.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmbShiny
        '
        Me.cmbShiny.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cmbShiny.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbShiny.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbShiny.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbShiny.Location = New System.Drawing.Point(32, 0)
        Me.cmbShiny.MaxDropDownItems = 24
        Me.cmbShiny.Name = "cmbShiny"
        Me.cmbShiny.Size = New System.Drawing.Size(184, 24)
        Me.cmbShiny.TabIndex = 1
        '
        'cmbBright
        '
        Me.cmbBright.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cmbBright.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBright.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbBright.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbBright.Location = New System.Drawing.Point(216, 0)
        Me.cmbBright.MaxDropDownItems = 24
        Me.cmbBright.Name = "cmbBright"
        Me.cmbBright.Size = New System.Drawing.Size(184, 24)
        Me.cmbBright.TabIndex = 2
        '
        'cmbFaded
        '
        Me.cmbFaded.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cmbFaded.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFaded.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbFaded.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbFaded.Location = New System.Drawing.Point(400, 0)
        Me.cmbFaded.MaxDropDownItems = 24
        Me.cmbFaded.Name = "cmbFaded"
        Me.cmbFaded.Size = New System.Drawing.Size(184, 24)
        Me.cmbFaded.TabIndex = 3
        '
        'nudQL
        '
        Me.nudQL.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.nudQL.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudQL.Location = New System.Drawing.Point(584, 0)
        Me.nudQL.Maximum = New Decimal(New Integer() {300, 0, 0, 0})
        Me.nudQL.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudQL.Name = "nudQL"
        Me.nudQL.Size = New System.Drawing.Size(48, 22)
        Me.nudQL.TabIndex = 4
        Me.nudQL.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'cmbSymbSpirit
        '
        Me.cmbSymbSpirit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSymbSpirit.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSymbSpirit.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbSymbSpirit.Location = New System.Drawing.Point(32, 24)
        Me.cmbSymbSpirit.MaxDropDownItems = 24
        Me.cmbSymbSpirit.Name = "cmbSymbSpirit"
        Me.cmbSymbSpirit.Size = New System.Drawing.Size(552, 24)
        Me.cmbSymbSpirit.TabIndex = 5
        Me.cmbSymbSpirit.Visible = False
        '
        'lblQL
        '
        Me.lblQL.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblQL.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblQL.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblQL.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblQL.Location = New System.Drawing.Point(584, 24)
        Me.lblQL.Name = "lblQL"
        Me.lblQL.Size = New System.Drawing.Size(48, 24)
        Me.lblQL.TabIndex = 6
        Me.lblQL.Text = "1"
        Me.lblQL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblQL.Visible = False
        '
        'lblAttrib
        '
        Me.lblAttrib.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblAttrib.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblAttrib.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAttrib.Location = New System.Drawing.Point(640, 0)
        Me.lblAttrib.Name = "lblAttrib"
        Me.lblAttrib.Size = New System.Drawing.Size(40, 24)
        Me.lblAttrib.TabIndex = 7
        Me.lblAttrib.Text = "None"
        Me.lblAttrib.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAlienEye
        '
        Me.lblAlienEye.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblAlienEye.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAlienEye.Location = New System.Drawing.Point(32, 48)
        Me.lblAlienEye.Name = "lblAlienEye"
        Me.lblAlienEye.Size = New System.Drawing.Size(552, 23)
        Me.lblAlienEye.TabIndex = 8
        Me.lblAlienEye.Text = "Exterminator Occular Enhancment"
        Me.lblAlienEye.Visible = False
        '
        'ihControl1
        '
        Me.Controls.Add(Me.lblAlienEye)
        Me.Controls.Add(Me.lblAttrib)
        Me.Controls.Add(Me.lblQL)
        Me.Controls.Add(Me.cmbSymbSpirit)
        Me.Controls.Add(Me.nudQL)
        Me.Controls.Add(Me.cmbFaded)
        Me.Controls.Add(Me.cmbBright)
        Me.Controls.Add(Me.cmbShiny)
        Me.Controls.Add(Me.lblType)
        Me.Name = "ihControl1"
        Me.Size = New System.Drawing.Size(680, 72)
        CType(Me.nudQL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
