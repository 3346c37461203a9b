<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class aosEquipSlot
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pbSlot = New System.Windows.Forms.PictureBox()
        CType(Me.pbSlot, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pbSlot
        '
        Me.pbSlot.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pbSlot.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pbSlot.Location = New System.Drawing.Point(0, 0)
        Me.pbSlot.Name = "pbSlot"
        Me.pbSlot.Size = New System.Drawing.Size(50, 50)
        Me.pbSlot.TabIndex = 0
        Me.pbSlot.TabStop = False
        '
        'aosEquipSlot
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.pbSlot)
        Me.Name = "aoEquipSlot"
        Me.Size = New System.Drawing.Size(50, 50)
        CType(Me.pbSlot, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pbSlot As System.Windows.Forms.PictureBox

End Class
