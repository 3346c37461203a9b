Partial Class aosHPNPItem
    Inherits System.Windows.Forms.UserControl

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

    Friend WithEvents txtBuff As System.Windows.Forms.TextBox
    Friend WithEvents nudOther As System.Windows.Forms.TextBox
    Friend WithEvents nudImplant As System.Windows.Forms.TextBox
    Friend WithEvents lblValue As System.Windows.Forms.Label
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents nudMisc As System.Windows.Forms.TextBox
    Friend WithEvents nudPerk As System.Windows.Forms.TextBox
    Friend WithEvents nudBuff As System.Windows.Forms.NumericUpDown

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.nudOther = New System.Windows.Forms.TextBox()
        Me.nudImplant = New System.Windows.Forms.TextBox()
        Me.lblValue = New System.Windows.Forms.Label()
        Me.lblName = New System.Windows.Forms.Label()
        Me.nudMisc = New System.Windows.Forms.TextBox()
        Me.nudPerk = New System.Windows.Forms.TextBox()
        Me.nudBuff = New System.Windows.Forms.NumericUpDown()
        Me.txtBuff = New System.Windows.Forms.TextBox()
        DirectCast(Me.nudBuff, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        Me.nudOther.TabIndex = 4
        Me.nudOther.Text = "0"
        Me.nudOther.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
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
        Me.nudImplant.TabIndex = 2
        Me.nudImplant.Text = "0"
        Me.nudImplant.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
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
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblName.Location = New System.Drawing.Point(0, 0)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(53, 19)
        Me.lblName.TabIndex = 9
        Me.lblName.Text = "Name"
        Me.lblName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        Me.nudMisc.TabIndex = 6
        Me.nudMisc.Text = "0"
        Me.nudMisc.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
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
        Me.nudPerk.TabIndex = 5
        Me.nudPerk.Text = "0"
        Me.nudPerk.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'nudBuff
        '
        Me.nudBuff.BackColor = System.Drawing.Color.White
        Me.nudBuff.Enabled = False
        Me.nudBuff.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudBuff.Location = New System.Drawing.Point(386, 0)
        Me.nudBuff.Maximum = New Decimal(New Integer() {50000, 0, 0, 0})
        Me.nudBuff.Name = "nudBuff"
        Me.nudBuff.Size = New System.Drawing.Size(56, 26)
        Me.nudBuff.TabIndex = 17
        Me.nudBuff.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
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
        Me.txtBuff.TabIndex = 3
        Me.txtBuff.Text = "0"
        Me.txtBuff.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'aosHPNPItem
        '
        Me.AutoSize = True
        Me.Controls.Add(Me.txtBuff)
        Me.Controls.Add(Me.nudBuff)
        Me.Controls.Add(Me.nudPerk)
        Me.Controls.Add(Me.nudMisc)
        Me.Controls.Add(Me.nudOther)
        Me.Controls.Add(Me.nudImplant)
        Me.Controls.Add(Me.lblValue)
        Me.Controls.Add(Me.lblName)
        Me.MinimumSize = New System.Drawing.Size(624, 29)
        Me.Name = "aosHPNPItem"
        Me.Size = New System.Drawing.Size(624, 29)
        DirectCast(Me.nudBuff, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
