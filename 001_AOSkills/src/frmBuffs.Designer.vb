<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBuffs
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lstSelected = New System.Windows.Forms.ListBox()
        Me.cmdLoadBuff = New System.Windows.Forms.Button()
        Me.cmdUnloadBuff = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.lstAvailable = New System.Windows.Forms.ListBox()
        Me.lstDisplay = New System.Windows.Forms.ListBox()
        Me.cmbProfSelector = New System.Windows.Forms.ComboBox()
        Me.flpBuffControls = New System.Windows.Forms.FlowLayoutPanel()
        Me.flpBuffMain = New System.Windows.Forms.FlowLayoutPanel()
        Me.flpBuffAvail = New System.Windows.Forms.FlowLayoutPanel()
        Me.flpBuffControls.SuspendLayout()
        Me.flpBuffMain.SuspendLayout()
        Me.flpBuffAvail.SuspendLayout()
        Me.SuspendLayout()
        '
        'lstSelected
        '
        Me.lstSelected.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstSelected.Location = New System.Drawing.Point(441, 3)
        Me.lstSelected.Name = "lstSelected"
        Me.lstSelected.Size = New System.Drawing.Size(230, 199)
        Me.lstSelected.Sorted = True
        Me.lstSelected.TabIndex = 0
        '
        'cmdLoadBuff
        '
        Me.cmdLoadBuff.Location = New System.Drawing.Point(3, 3)
        Me.cmdLoadBuff.Name = "cmdLoadBuff"
        Me.cmdLoadBuff.Size = New System.Drawing.Size(176, 32)
        Me.cmdLoadBuff.TabIndex = 1
        Me.cmdLoadBuff.Text = "Add Buff >>"
        '
        'cmdUnloadBuff
        '
        Me.cmdUnloadBuff.Location = New System.Drawing.Point(3, 41)
        Me.cmdUnloadBuff.Name = "cmdUnloadBuff"
        Me.cmdUnloadBuff.Size = New System.Drawing.Size(176, 32)
        Me.cmdUnloadBuff.TabIndex = 2
        Me.cmdUnloadBuff.Text = "<< Remove Buff"
        '
        'cmdClose
        '
        Me.cmdClose.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdClose.Location = New System.Drawing.Point(269, 251)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(176, 32)
        Me.cmdClose.TabIndex = 3
        Me.cmdClose.Text = "Close"
        '
        'lstAvailable
        '
        Me.lstAvailable.Location = New System.Drawing.Point(3, 3)
        Me.lstAvailable.Name = "lstAvailable"
        Me.lstAvailable.Size = New System.Drawing.Size(238, 160)
        Me.lstAvailable.Sorted = True
        Me.lstAvailable.TabIndex = 4
        '
        'lstDisplay
        '
        Me.lstDisplay.Location = New System.Drawing.Point(3, 79)
        Me.lstDisplay.Name = "lstDisplay"
        Me.lstDisplay.Size = New System.Drawing.Size(176, 108)
        Me.lstDisplay.TabIndex = 7
        '
        'cmbProfSelector
        '
        Me.cmbProfSelector.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbProfSelector.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbProfSelector.Location = New System.Drawing.Point(3, 172)
        Me.cmbProfSelector.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.cmbProfSelector.Name = "cmbProfSelector"
        Me.cmbProfSelector.Size = New System.Drawing.Size(238, 21)
        Me.cmbProfSelector.TabIndex = 8
        '
        'flpBuffControls
        '
        Me.flpBuffControls.AutoSize = True
        Me.flpBuffControls.Controls.Add(Me.cmdLoadBuff)
        Me.flpBuffControls.Controls.Add(Me.cmdUnloadBuff)
        Me.flpBuffControls.Controls.Add(Me.lstDisplay)
        Me.flpBuffControls.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.flpBuffControls.Location = New System.Drawing.Point(253, 3)
        Me.flpBuffControls.MinimumSize = New System.Drawing.Size(182, 216)
        Me.flpBuffControls.Name = "flpBuffControls"
        Me.flpBuffControls.Size = New System.Drawing.Size(182, 216)
        Me.flpBuffControls.TabIndex = 2
        '
        'flpBuffMain
        '
        Me.flpBuffMain.AutoSize = True
        Me.flpBuffMain.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.flpBuffMain.Controls.Add(Me.flpBuffAvail)
        Me.flpBuffMain.Controls.Add(Me.flpBuffControls)
        Me.flpBuffMain.Controls.Add(Me.lstSelected)
        Me.flpBuffMain.Location = New System.Drawing.Point(12, 12)
        Me.flpBuffMain.Name = "flpBuffMain"
        Me.flpBuffMain.Size = New System.Drawing.Size(674, 222)
        Me.flpBuffMain.TabIndex = 11
        '
        'flpBuffAvail
        '
        Me.flpBuffAvail.AutoSize = True
        Me.flpBuffAvail.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.flpBuffAvail.Controls.Add(Me.lstAvailable)
        Me.flpBuffAvail.Controls.Add(Me.cmbProfSelector)
        Me.flpBuffAvail.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.flpBuffAvail.Location = New System.Drawing.Point(3, 3)
        Me.flpBuffAvail.Name = "flpBuffAvail"
        Me.flpBuffAvail.Size = New System.Drawing.Size(244, 196)
        Me.flpBuffAvail.TabIndex = 12
        '
        'frmBuffs
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(698, 302)
        Me.ControlBox = False
        Me.Controls.Add(Me.flpBuffMain)
        Me.Controls.Add(Me.cmdClose)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(704, 315)
        Me.Name = "frmBuffs"
        Me.Text = "Manage Buffs"
        Me.flpBuffControls.ResumeLayout(False)
        Me.flpBuffMain.ResumeLayout(False)
        Me.flpBuffMain.PerformLayout()
        Me.flpBuffAvail.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdLoadBuff As System.Windows.Forms.Button
    Friend WithEvents cmdUnloadBuff As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents lstSelected As System.Windows.Forms.ListBox
    Friend WithEvents lstAvailable As System.Windows.Forms.ListBox
    Friend WithEvents lstDisplay As System.Windows.Forms.ListBox
    Friend WithEvents flpBuffControls As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents flpBuffMain As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents flpBuffAvail As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents cmbProfSelector As System.Windows.Forms.ComboBox
End Class
