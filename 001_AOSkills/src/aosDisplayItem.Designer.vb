<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class aosDisplayItem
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
        Me.lblStat = New System.Windows.Forms.Label()
        Me.lblValue = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblStat
        '
        Me.lblStat.AutoSize = True
        Me.lblStat.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStat.Location = New System.Drawing.Point(9, 5)
        Me.lblStat.Name = "lblStat"
        Me.lblStat.Size = New System.Drawing.Size(41, 15)
        Me.lblStat.TabIndex = 0
        Me.lblStat.Text = "lblStat"
        '
        'lblValue
        '
        Me.lblValue.AutoSize = True
        Me.lblValue.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblValue.Location = New System.Drawing.Point(242, 5)
        Me.lblValue.Name = "lblValue"
        Me.lblValue.Size = New System.Drawing.Size(50, 15)
        Me.lblValue.TabIndex = 1
        Me.lblValue.Text = "lblValue"
        '
        'aosDisplayItem
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.Controls.Add(Me.lblValue)
        Me.Controls.Add(Me.lblStat)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "aosDisplayItem"
        Me.Size = New System.Drawing.Size(300, 24)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblStat As System.Windows.Forms.Label
    Friend WithEvents lblValue As System.Windows.Forms.Label

End Class
