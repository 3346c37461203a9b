Partial Class frmBenefits
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lstAvailable = New System.Windows.Forms.ListBox()
        Me.lstSelected = New System.Windows.Forms.ListBox()
        Me.cmdAdd = New System.Windows.Forms.Button()
        Me.cmdRem = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.lstBonuses = New System.Windows.Forms.ListBox()
        Me.nudQL = New System.Windows.Forms.NumericUpDown()
        Me.cmdMin = New System.Windows.Forms.Button()
        Me.cmdMax = New System.Windows.Forms.Button()
        Me.flowBenefitsQL = New System.Windows.Forms.FlowLayoutPanel()
        Me.flowBenefits = New System.Windows.Forms.FlowLayoutPanel()
        Me.flowBenefitsControls = New System.Windows.Forms.FlowLayoutPanel()
        CType(Me.nudQL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.flowBenefitsQL.SuspendLayout()
        Me.flowBenefits.SuspendLayout()
        Me.flowBenefitsControls.SuspendLayout()
        Me.SuspendLayout()
        '
        'lstAvailable
        '
        Me.lstAvailable.ItemHeight = 16
        Me.lstAvailable.Location = New System.Drawing.Point(4, 4)
        Me.lstAvailable.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.lstAvailable.Name = "lstAvailable"
        Me.lstAvailable.Size = New System.Drawing.Size(374, 324)
        Me.lstAvailable.Sorted = True
        Me.lstAvailable.TabIndex = 0
        '
        'lstSelected
        '
        Me.lstSelected.ItemHeight = 16
        Me.lstSelected.Location = New System.Drawing.Point(620, 4)
        Me.lstSelected.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.lstSelected.Name = "lstSelected"
        Me.lstSelected.Size = New System.Drawing.Size(374, 324)
        Me.lstSelected.Sorted = True
        Me.lstSelected.TabIndex = 1
        '
        'cmdAdd
        '
        Me.cmdAdd.Location = New System.Drawing.Point(4, 4)
        Me.cmdAdd.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(218, 40)
        Me.cmdAdd.TabIndex = 2
        Me.cmdAdd.Text = "Add >>"
        '
        'cmdRem
        '
        Me.cmdRem.Location = New System.Drawing.Point(4, 238)
        Me.cmdRem.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cmdRem.Name = "cmdRem"
        Me.cmdRem.Size = New System.Drawing.Size(218, 40)
        Me.cmdRem.TabIndex = 3
        Me.cmdRem.Text = "<< Remove"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(4, 0)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 29)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Benefit QL:"
        '
        'cmdClose
        '
        Me.cmdClose.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdClose.Location = New System.Drawing.Point(391, 356)
        Me.cmdClose.Margin = New System.Windows.Forms.Padding(4, 8, 4, 4)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(218, 40)
        Me.cmdClose.TabIndex = 7
        Me.cmdClose.Text = "Close"
        '
        'lstBonuses
        '
        Me.lstBonuses.ItemHeight = 16
        Me.lstBonuses.Location = New System.Drawing.Point(4, 98)
        Me.lstBonuses.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.lstBonuses.Name = "lstBonuses"
        Me.lstBonuses.Size = New System.Drawing.Size(216, 132)
        Me.lstBonuses.TabIndex = 8
        '
        'nudQL
        '
        Me.nudQL.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudQL.Location = New System.Drawing.Point(120, 4)
        Me.nudQL.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.nudQL.Maximum = New Decimal(New Integer() {300, 0, 0, 0})
        Me.nudQL.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudQL.Name = "nudQL"
        Me.nudQL.Size = New System.Drawing.Size(61, 29)
        Me.nudQL.TabIndex = 9
        Me.nudQL.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'cmdMin
        '
        Me.cmdMin.Font = New System.Drawing.Font("Marlett", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.cmdMin.Location = New System.Drawing.Point(92, 4)
        Me.cmdMin.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cmdMin.Name = "cmdMin"
        Me.cmdMin.Size = New System.Drawing.Size(20, 30)
        Me.cmdMin.TabIndex = 10
        Me.cmdMin.Text = "u"
        '
        'cmdMax
        '
        Me.cmdMax.Font = New System.Drawing.Font("Marlett", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.cmdMax.Location = New System.Drawing.Point(189, 4)
        Me.cmdMax.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cmdMax.Name = "cmdMax"
        Me.cmdMax.Size = New System.Drawing.Size(20, 30)
        Me.cmdMax.TabIndex = 11
        Me.cmdMax.Text = "t"
        '
        'flowBenefitsQL
        '
        Me.flowBenefitsQL.AutoSize = True
        Me.flowBenefitsQL.Controls.Add(Me.Label1)
        Me.flowBenefitsQL.Controls.Add(Me.cmdMin)
        Me.flowBenefitsQL.Controls.Add(Me.nudQL)
        Me.flowBenefitsQL.Controls.Add(Me.cmdMax)
        Me.flowBenefitsQL.Location = New System.Drawing.Point(4, 52)
        Me.flowBenefitsQL.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.flowBenefitsQL.Name = "flowBenefitsQL"
        Me.flowBenefitsQL.Size = New System.Drawing.Size(213, 38)
        Me.flowBenefitsQL.TabIndex = 13
        '
        'flowBenefits
        '
        Me.flowBenefits.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.flowBenefits.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.flowBenefits.Controls.Add(Me.lstAvailable)
        Me.flowBenefits.Controls.Add(Me.flowBenefitsControls)
        Me.flowBenefits.Controls.Add(Me.lstSelected)
        Me.flowBenefits.Location = New System.Drawing.Point(5, 4)
        Me.flowBenefits.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.flowBenefits.Name = "flowBenefits"
        Me.flowBenefits.Size = New System.Drawing.Size(1005, 340)
        Me.flowBenefits.TabIndex = 3
        '
        'flowBenefitsControls
        '
        Me.flowBenefitsControls.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.flowBenefitsControls.AutoSize = True
        Me.flowBenefitsControls.Controls.Add(Me.cmdAdd)
        Me.flowBenefitsControls.Controls.Add(Me.flowBenefitsQL)
        Me.flowBenefitsControls.Controls.Add(Me.lstBonuses)
        Me.flowBenefitsControls.Controls.Add(Me.cmdRem)
        Me.flowBenefitsControls.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.flowBenefitsControls.Location = New System.Drawing.Point(386, 4)
        Me.flowBenefitsControls.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.flowBenefitsControls.Name = "flowBenefitsControls"
        Me.flowBenefitsControls.Size = New System.Drawing.Size(226, 282)
        Me.flowBenefitsControls.TabIndex = 1
        '
        'frmBenefits
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1028, 422)
        Me.ControlBox = False
        Me.Controls.Add(Me.flowBenefits)
        Me.Controls.Add(Me.cmdClose)
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(1040, 434)
        Me.Name = "frmBenefits"
        Me.Text = "Manage Org Benefits"
        CType(Me.nudQL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.flowBenefitsQL.ResumeLayout(False)
        Me.flowBenefits.ResumeLayout(False)
        Me.flowBenefits.PerformLayout()
        Me.flowBenefitsControls.ResumeLayout(False)
        Me.flowBenefitsControls.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lstAvailable As System.Windows.Forms.ListBox
    Friend WithEvents lstSelected As System.Windows.Forms.ListBox
    Friend WithEvents cmdAdd As System.Windows.Forms.Button
    Friend WithEvents cmdRem As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents nudQL As System.Windows.Forms.NumericUpDown
    Friend WithEvents lstBonuses As System.Windows.Forms.ListBox
    Friend WithEvents cmdMin As System.Windows.Forms.Button
    Friend WithEvents cmdMax As System.Windows.Forms.Button
    Friend WithEvents flowBenefitsQL As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents flowBenefits As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents flowBenefitsControls As System.Windows.Forms.FlowLayoutPanel
End Class
