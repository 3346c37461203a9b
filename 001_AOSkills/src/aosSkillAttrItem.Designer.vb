<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class aosSkillAttrItem
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents lblValue As System.Windows.Forms.Label
    Friend WithEvents cmdMin As System.Windows.Forms.Button
    Friend WithEvents cmdMax As System.Windows.Forms.Button
    Friend WithEvents nudBasicSkill As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudPerk As System.Windows.Forms.TextBox
    Friend WithEvents nudImplant As System.Windows.Forms.TextBox
    Friend WithEvents nudOther As System.Windows.Forms.TextBox
    Friend WithEvents nudBuff As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudMisc As System.Windows.Forms.TextBox
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblName = New System.Windows.Forms.Label()
        Me.lblValue = New System.Windows.Forms.Label()
        Me.nudBasicSkill = New System.Windows.Forms.NumericUpDown()
        Me.cmdMin = New System.Windows.Forms.Button()
        Me.cmdMax = New System.Windows.Forms.Button()
        Me.nudPerk = New System.Windows.Forms.TextBox()
        Me.nudImplant = New System.Windows.Forms.TextBox()
        Me.nudOther = New System.Windows.Forms.TextBox()
        Me.nudBuff = New System.Windows.Forms.NumericUpDown()
        Me.nudMisc = New System.Windows.Forms.TextBox()
        Me.txtBuff = New System.Windows.Forms.TextBox()
        CType(Me.nudBasicSkill, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudBuff, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblName.Location = New System.Drawing.Point(0, 0)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(53, 19)
        Me.lblName.TabIndex = 0
        Me.lblName.Text = "Name"
        Me.lblName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblValue
        '
        Me.lblValue.AutoSize = True
        Me.lblValue.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblValue.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblValue.Location = New System.Drawing.Point(200, 0)
        Me.lblValue.MinimumSize = New System.Drawing.Size(56, 26)
        Me.lblValue.Name = "lblValue"
        Me.lblValue.Size = New System.Drawing.Size(56, 26)
        Me.lblValue.TabIndex = 1
        Me.lblValue.Text = "0"
        Me.lblValue.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nudBasicSkill
        '
        Me.nudBasicSkill.AutoSize = True
        Me.nudBasicSkill.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudBasicSkill.Location = New System.Drawing.Point(264, 0)
        Me.nudBasicSkill.Maximum = New Decimal(New Integer() {1500, 0, 0, 0})
        Me.nudBasicSkill.MinimumSize = New System.Drawing.Size(66, 0)
        Me.nudBasicSkill.Name = "nudBasicSkill"
        Me.nudBasicSkill.Size = New System.Drawing.Size(66, 26)
        Me.nudBasicSkill.TabIndex = 2
        Me.nudBasicSkill.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdMin
        '
        Me.cmdMin.AutoSize = True
        Me.cmdMin.Location = New System.Drawing.Point(618, 0)
        Me.cmdMin.MinimumSize = New System.Drawing.Size(48, 26)
        Me.cmdMin.Name = "cmdMin"
        Me.cmdMin.Size = New System.Drawing.Size(48, 26)
        Me.cmdMin.TabIndex = 8
        Me.cmdMin.Text = "Min"
        '
        'cmdMax
        '
        Me.cmdMax.AutoSize = True
        Me.cmdMax.Location = New System.Drawing.Point(666, 0)
        Me.cmdMax.MinimumSize = New System.Drawing.Size(48, 26)
        Me.cmdMax.Name = "cmdMax"
        Me.cmdMax.Size = New System.Drawing.Size(48, 26)
        Me.cmdMax.TabIndex = 9
        Me.cmdMax.Text = "Max"
        '
        'nudPerk
        '
        Me.nudPerk.BackColor = System.Drawing.Color.White
        Me.nudPerk.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudPerk.Location = New System.Drawing.Point(498, 0)
        Me.nudPerk.MinimumSize = New System.Drawing.Size(56, 26)
        Me.nudPerk.Name = "nudPerk"
        Me.nudPerk.ReadOnly = True
        Me.nudPerk.Size = New System.Drawing.Size(56, 26)
        Me.nudPerk.TabIndex = 6
        Me.nudPerk.Text = "0"
        Me.nudPerk.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'nudImplant
        '
        Me.nudImplant.BackColor = System.Drawing.Color.White
        Me.nudImplant.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudImplant.Location = New System.Drawing.Point(330, 0)
        Me.nudImplant.MinimumSize = New System.Drawing.Size(56, 26)
        Me.nudImplant.Name = "nudImplant"
        Me.nudImplant.ReadOnly = True
        Me.nudImplant.Size = New System.Drawing.Size(56, 26)
        Me.nudImplant.TabIndex = 3
        Me.nudImplant.Text = "0"
        Me.nudImplant.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'nudOther
        '
        Me.nudOther.BackColor = System.Drawing.Color.White
        Me.nudOther.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudOther.Location = New System.Drawing.Point(442, 0)
        Me.nudOther.MinimumSize = New System.Drawing.Size(56, 26)
        Me.nudOther.Name = "nudOther"
        Me.nudOther.ReadOnly = True
        Me.nudOther.Size = New System.Drawing.Size(56, 26)
        Me.nudOther.TabIndex = 5
        Me.nudOther.Text = "0"
        Me.nudOther.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'nudBuff
        '
        Me.nudBuff.Enabled = False
        Me.nudBuff.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudBuff.Location = New System.Drawing.Point(386, 0)
        Me.nudBuff.Maximum = New Decimal(New Integer() {1500, 0, 0, 0})
        Me.nudBuff.Name = "nudBuff"
        Me.nudBuff.Size = New System.Drawing.Size(56, 26)
        Me.nudBuff.TabIndex = 13
        Me.nudBuff.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudBuff.Visible = False
        '
        'nudMisc
        '
        Me.nudMisc.BackColor = System.Drawing.Color.White
        Me.nudMisc.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudMisc.Location = New System.Drawing.Point(554, 0)
        Me.nudMisc.MinimumSize = New System.Drawing.Size(56, 26)
        Me.nudMisc.Name = "nudMisc"
        Me.nudMisc.ReadOnly = True
        Me.nudMisc.Size = New System.Drawing.Size(56, 26)
        Me.nudMisc.TabIndex = 7
        Me.nudMisc.Text = "0"
        Me.nudMisc.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtBuff
        '
        Me.txtBuff.BackColor = System.Drawing.Color.White
        Me.txtBuff.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBuff.Location = New System.Drawing.Point(386, 0)
        Me.txtBuff.MinimumSize = New System.Drawing.Size(56, 26)
        Me.txtBuff.Name = "txtBuff"
        Me.txtBuff.ReadOnly = True
        Me.txtBuff.Size = New System.Drawing.Size(56, 26)
        Me.txtBuff.TabIndex = 4
        Me.txtBuff.Text = "0"
        Me.txtBuff.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'aosSkillAttrItem
        '
        Me.AutoSize = True
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.txtBuff)
        Me.Controls.Add(Me.nudMisc)
        Me.Controls.Add(Me.nudBuff)
        Me.Controls.Add(Me.nudOther)
        Me.Controls.Add(Me.nudImplant)
        Me.Controls.Add(Me.nudPerk)
        Me.Controls.Add(Me.cmdMax)
        Me.Controls.Add(Me.cmdMin)
        Me.Controls.Add(Me.nudBasicSkill)
        Me.Controls.Add(Me.lblValue)
        Me.Controls.Add(Me.lblName)
        Me.MinimumSize = New System.Drawing.Size(730, 29)
        Me.Name = "aosSkillAttrItem"
        Me.Size = New System.Drawing.Size(730, 29)
        CType(Me.nudBasicSkill, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudBuff, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtBuff As System.Windows.Forms.TextBox

End Class
