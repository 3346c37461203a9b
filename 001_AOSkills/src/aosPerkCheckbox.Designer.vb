Partial Class aosPerkCheckbox

#Region "Windows Form Designer generated code "
        Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Friend WithEvents chkControl As System.Windows.Forms.CheckBox
        Friend WithEvents aocbTooltip As System.Windows.Forms.ToolTip

        Private components As System.ComponentModel.IContainer

        'NOTE: The following procedure is required by the Windows Form Designer
        'It can be modified using the Windows Form Designer.  
        'Do not modify it using the code editor.
        <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
            Me.components = New System.ComponentModel.Container
            Me.chkControl = New System.Windows.Forms.CheckBox
            Me.aocbTooltip = New System.Windows.Forms.ToolTip(Me.components)
            Me.SuspendLayout()
            '
            'chkControl
            '
            Me.chkControl.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.chkControl.Location = New System.Drawing.Point(0, 0)
            Me.chkControl.Name = "chkControl"
            Me.chkControl.Size = New System.Drawing.Size(336, 24)
            Me.chkControl.TabIndex = 0
            Me.chkControl.Text = "label"
            '
            'aosPerkCheckbox
            '
            Me.AutoSize = True
            Me.Controls.Add(Me.chkControl)
            Me.Name = "aosPerkCheckbox"
            Me.Size = New System.Drawing.Size(339, 27)
            Me.ResumeLayout(False)

    End Sub
#End Region

End Class
