<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImplants
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lblImp01 As System.Windows.Forms.Label
    Friend WithEvents lblImp02 As System.Windows.Forms.Label
    Friend WithEvents lblImp03 As System.Windows.Forms.Label
    Friend WithEvents lblImp04 As System.Windows.Forms.Label
    Friend WithEvents lblImp05 As System.Windows.Forms.Label
    Friend WithEvents lblImp06 As System.Windows.Forms.Label
    Friend WithEvents lblImp07 As System.Windows.Forms.Label
    Friend WithEvents lblImp08 As System.Windows.Forms.Label
    Friend WithEvents lblImp09 As System.Windows.Forms.Label
    Friend WithEvents lblImp10 As System.Windows.Forms.Label
    Friend WithEvents lblImp11 As System.Windows.Forms.Label
    Friend WithEvents lblImp12 As System.Windows.Forms.Label
    Friend WithEvents chkReqs As System.Windows.Forms.CheckBox
    Friend WithEvents lblImp13 As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.ttBenefits = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblImp01 = New System.Windows.Forms.Label()
        Me.lblImp02 = New System.Windows.Forms.Label()
        Me.lblImp03 = New System.Windows.Forms.Label()
        Me.lblImp04 = New System.Windows.Forms.Label()
        Me.lblImp05 = New System.Windows.Forms.Label()
        Me.lblImp06 = New System.Windows.Forms.Label()
        Me.lblImp07 = New System.Windows.Forms.Label()
        Me.lblImp08 = New System.Windows.Forms.Label()
        Me.lblImp09 = New System.Windows.Forms.Label()
        Me.lblImp10 = New System.Windows.Forms.Label()
        Me.lblImp11 = New System.Windows.Forms.Label()
        Me.lblImp12 = New System.Windows.Forms.Label()
        Me.lblImp13 = New System.Windows.Forms.Label()
        Me.chkReqs = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(8, 432)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(71, 22)
        Me.cmdClose.TabIndex = 0
        Me.cmdClose.Text = "Close"
        '
        'lblImp01
        '
        Me.lblImp01.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImp01.Location = New System.Drawing.Point(8, 16)
        Me.lblImp01.Name = "lblImp01"
        Me.lblImp01.Size = New System.Drawing.Size(72, 24)
        Me.lblImp01.TabIndex = 3
        Me.lblImp01.Text = "Eye"
        '
        'lblImp02
        '
        Me.lblImp02.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImp02.Location = New System.Drawing.Point(8, 48)
        Me.lblImp02.Name = "lblImp02"
        Me.lblImp02.Size = New System.Drawing.Size(72, 24)
        Me.lblImp02.TabIndex = 4
        Me.lblImp02.Text = "Head"
        '
        'lblImp03
        '
        Me.lblImp03.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImp03.Location = New System.Drawing.Point(8, 80)
        Me.lblImp03.Name = "lblImp03"
        Me.lblImp03.Size = New System.Drawing.Size(72, 24)
        Me.lblImp03.TabIndex = 5
        Me.lblImp03.Text = "Ear"
        '
        'lblImp04
        '
        Me.lblImp04.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImp04.Location = New System.Drawing.Point(8, 112)
        Me.lblImp04.Name = "lblImp04"
        Me.lblImp04.Size = New System.Drawing.Size(72, 24)
        Me.lblImp04.TabIndex = 6
        Me.lblImp04.Text = "R-Arm"
        '
        'lblImp05
        '
        Me.lblImp05.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImp05.Location = New System.Drawing.Point(8, 144)
        Me.lblImp05.Name = "lblImp05"
        Me.lblImp05.Size = New System.Drawing.Size(72, 24)
        Me.lblImp05.TabIndex = 7
        Me.lblImp05.Text = "Chest"
        '
        'lblImp06
        '
        Me.lblImp06.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImp06.Location = New System.Drawing.Point(8, 176)
        Me.lblImp06.Name = "lblImp06"
        Me.lblImp06.Size = New System.Drawing.Size(72, 24)
        Me.lblImp06.TabIndex = 8
        Me.lblImp06.Text = "L-Arm"
        '
        'lblImp07
        '
        Me.lblImp07.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImp07.Location = New System.Drawing.Point(8, 208)
        Me.lblImp07.Name = "lblImp07"
        Me.lblImp07.Size = New System.Drawing.Size(72, 24)
        Me.lblImp07.TabIndex = 9
        Me.lblImp07.Text = "R-Wrist"
        '
        'lblImp08
        '
        Me.lblImp08.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImp08.Location = New System.Drawing.Point(8, 240)
        Me.lblImp08.Name = "lblImp08"
        Me.lblImp08.Size = New System.Drawing.Size(72, 24)
        Me.lblImp08.TabIndex = 10
        Me.lblImp08.Text = "Waist"
        '
        'lblImp09
        '
        Me.lblImp09.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImp09.Location = New System.Drawing.Point(8, 272)
        Me.lblImp09.Name = "lblImp09"
        Me.lblImp09.Size = New System.Drawing.Size(72, 24)
        Me.lblImp09.TabIndex = 11
        Me.lblImp09.Text = "L-Wrist"
        '
        'lblImp10
        '
        Me.lblImp10.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImp10.Location = New System.Drawing.Point(8, 304)
        Me.lblImp10.Name = "lblImp10"
        Me.lblImp10.Size = New System.Drawing.Size(72, 24)
        Me.lblImp10.TabIndex = 12
        Me.lblImp10.Text = "R-Hand"
        '
        'lblImp11
        '
        Me.lblImp11.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImp11.Location = New System.Drawing.Point(8, 336)
        Me.lblImp11.Name = "lblImp11"
        Me.lblImp11.Size = New System.Drawing.Size(72, 24)
        Me.lblImp11.TabIndex = 13
        Me.lblImp11.Text = "Leg"
        '
        'lblImp12
        '
        Me.lblImp12.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImp12.Location = New System.Drawing.Point(8, 368)
        Me.lblImp12.Name = "lblImp12"
        Me.lblImp12.Size = New System.Drawing.Size(72, 24)
        Me.lblImp12.TabIndex = 14
        Me.lblImp12.Text = "L-Hand"
        '
        'lblImp13
        '
        Me.lblImp13.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImp13.Location = New System.Drawing.Point(8, 400)
        Me.lblImp13.Name = "lblImp13"
        Me.lblImp13.Size = New System.Drawing.Size(72, 24)
        Me.lblImp13.TabIndex = 15
        Me.lblImp13.Text = "Feet"
        '
        'chkReqs
        '
        Me.chkReqs.AutoSize = True
        Me.chkReqs.Checked = True
        Me.chkReqs.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkReqs.Location = New System.Drawing.Point(737, 437)
        Me.chkReqs.Name = "chkReqs"
        Me.chkReqs.Size = New System.Drawing.Size(91, 17)
        Me.chkReqs.TabIndex = 16
        Me.chkReqs.Text = "Check Reqs?"
        Me.chkReqs.UseVisualStyleBackColor = True
        '
        'frmImplants
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(851, 465)
        Me.ControlBox = False
        Me.Controls.Add(Me.chkReqs)
        Me.Controls.Add(Me.lblImp13)
        Me.Controls.Add(Me.lblImp12)
        Me.Controls.Add(Me.lblImp11)
        Me.Controls.Add(Me.lblImp10)
        Me.Controls.Add(Me.lblImp09)
        Me.Controls.Add(Me.lblImp08)
        Me.Controls.Add(Me.lblImp07)
        Me.Controls.Add(Me.lblImp06)
        Me.Controls.Add(Me.lblImp05)
        Me.Controls.Add(Me.lblImp04)
        Me.Controls.Add(Me.lblImp03)
        Me.Controls.Add(Me.lblImp02)
        Me.Controls.Add(Me.lblImp01)
        Me.Controls.Add(Me.cmdClose)
        Me.MaximizeBox = False
        Me.Name = "frmImplants"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "Implants"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents ttBenefits As System.Windows.Forms.ToolTip
End Class
