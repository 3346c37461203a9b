<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class aosImplantItem
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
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
        Me.lblFixedName = New System.Windows.Forms.Label
        Me.chkLock = New System.Windows.Forms.CheckBox
        Me.timeUpdate = New System.Windows.Forms.Timer(Me.components)
        Me.cmdMaxQL = New System.Windows.Forms.Button
        Me.lblSymbSpirit = New System.Windows.Forms.Label
        Me.lblShiny = New System.Windows.Forms.Label
        Me.lblBright = New System.Windows.Forms.Label
        Me.lblFaded = New System.Windows.Forms.Label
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
        Me.cmbShiny.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbShiny.Enabled = False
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
        Me.cmbBright.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBright.Enabled = False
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
        Me.cmbFaded.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFaded.Enabled = False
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
        Me.nudQL.Enabled = False
        Me.nudQL.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudQL.Location = New System.Drawing.Point(584, 0)
        Me.nudQL.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudQL.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudQL.Name = "nudQL"
        Me.nudQL.Size = New System.Drawing.Size(48, 22)
        Me.nudQL.TabIndex = 4
        Me.nudQL.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'cmbSymbSpirit
        '
        Me.cmbSymbSpirit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSymbSpirit.Enabled = False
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
        Me.lblQL.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblQL.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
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
        Me.lblAttrib.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblAttrib.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAttrib.Location = New System.Drawing.Point(664, 0)
        Me.lblAttrib.Name = "lblAttrib"
        Me.lblAttrib.Size = New System.Drawing.Size(40, 24)
        Me.lblAttrib.TabIndex = 7
        Me.lblAttrib.Text = "None"
        Me.lblAttrib.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblFixedName
        '
        Me.lblFixedName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFixedName.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFixedName.Location = New System.Drawing.Point(32, 48)
        Me.lblFixedName.Name = "lblFixedName"
        Me.lblFixedName.Size = New System.Drawing.Size(552, 24)
        Me.lblFixedName.TabIndex = 8
        Me.lblFixedName.Text = "Exterminator Occular Enhancment"
        Me.lblFixedName.Visible = False
        '
        'chkLock
        '
        Me.chkLock.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkLock.Checked = True
        Me.chkLock.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkLock.Font = New System.Drawing.Font("Webdings", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.chkLock.Location = New System.Drawing.Point(712, 0)
        Me.chkLock.Name = "chkLock"
        Me.chkLock.Size = New System.Drawing.Size(24, 24)
        Me.chkLock.TabIndex = 10
        Me.chkLock.Text = "Ï"
        '
        'timeUpdate
        '
        Me.timeUpdate.Interval = 1500
        '
        'cmdMaxQL
        '
        Me.cmdMaxQL.Enabled = False
        Me.cmdMaxQL.Location = New System.Drawing.Point(632, 0)
        Me.cmdMaxQL.Name = "cmdMaxQL"
        Me.cmdMaxQL.Size = New System.Drawing.Size(32, 24)
        Me.cmdMaxQL.TabIndex = 11
        Me.cmdMaxQL.Text = "QL"
        '
        'lblSymbSpirit
        '
        Me.lblSymbSpirit.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSymbSpirit.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSymbSpirit.Location = New System.Drawing.Point(32, 73)
        Me.lblSymbSpirit.Name = "lblSymbSpirit"
        Me.lblSymbSpirit.Size = New System.Drawing.Size(552, 24)
        Me.lblSymbSpirit.TabIndex = 12
        Me.lblSymbSpirit.Visible = False
        '
        'lblShiny
        '
        Me.lblShiny.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblShiny.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblShiny.Location = New System.Drawing.Point(32, 97)
        Me.lblShiny.Name = "lblShiny"
        Me.lblShiny.Size = New System.Drawing.Size(184, 24)
        Me.lblShiny.TabIndex = 13
        Me.lblShiny.Visible = False
        '
        'lblBright
        '
        Me.lblBright.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBright.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBright.Location = New System.Drawing.Point(216, 97)
        Me.lblBright.Name = "lblBright"
        Me.lblBright.Size = New System.Drawing.Size(184, 24)
        Me.lblBright.TabIndex = 14
        Me.lblBright.Visible = False
        '
        'lblFaded
        '
        Me.lblFaded.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFaded.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFaded.Location = New System.Drawing.Point(400, 97)
        Me.lblFaded.Name = "lblFaded"
        Me.lblFaded.Size = New System.Drawing.Size(184, 24)
        Me.lblFaded.TabIndex = 15
        Me.lblFaded.Visible = False
        '
        'ihControl1
        '
        Me.Controls.Add(Me.lblFaded)
        Me.Controls.Add(Me.lblBright)
        Me.Controls.Add(Me.lblShiny)
        Me.Controls.Add(Me.lblSymbSpirit)
        Me.Controls.Add(Me.cmdMaxQL)
        Me.Controls.Add(Me.chkLock)
        Me.Controls.Add(Me.lblFixedName)
        Me.Controls.Add(Me.lblAttrib)
        Me.Controls.Add(Me.lblQL)
        Me.Controls.Add(Me.cmbSymbSpirit)
        Me.Controls.Add(Me.nudQL)
        Me.Controls.Add(Me.cmbFaded)
        Me.Controls.Add(Me.cmbBright)
        Me.Controls.Add(Me.cmbShiny)
        Me.Controls.Add(Me.lblType)
        Me.Name = "ihControl1"
        Me.Size = New System.Drawing.Size(736, 125)
        CType(Me.nudQL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblSymbSpirit As System.Windows.Forms.Label
    Friend WithEvents lblShiny As System.Windows.Forms.Label
    Friend WithEvents lblBright As System.Windows.Forms.Label
    Friend WithEvents lblFaded As System.Windows.Forms.Label
    Friend WithEvents lblType As System.Windows.Forms.Label
    Friend WithEvents cmbShiny As System.Windows.Forms.ComboBox
    Friend WithEvents cmbBright As System.Windows.Forms.ComboBox
    Friend WithEvents cmbFaded As System.Windows.Forms.ComboBox
    Friend WithEvents cmbSymbSpirit As System.Windows.Forms.ComboBox
    Friend WithEvents lblQL As System.Windows.Forms.Label
    Friend WithEvents nudQL As System.Windows.Forms.NumericUpDown
    Friend WithEvents ttHover As System.Windows.Forms.ToolTip
    Friend WithEvents lblAttrib As System.Windows.Forms.Label
    Friend WithEvents lblFixedName As System.Windows.Forms.Label
    Friend WithEvents chkLock As System.Windows.Forms.CheckBox
    Friend WithEvents timeUpdate As System.Windows.Forms.Timer
    Friend WithEvents cmdMaxQL As System.Windows.Forms.Button
End Class
