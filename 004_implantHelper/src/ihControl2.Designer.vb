<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ihControl2
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents chkShiny As System.Windows.Forms.CheckBox
    Friend WithEvents chkBright As System.Windows.Forms.CheckBox
    Friend WithEvents chkFaded As System.Windows.Forms.CheckBox
    Friend WithEvents lblName As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.chkShiny = New System.Windows.Forms.CheckBox
        Me.chkBright = New System.Windows.Forms.CheckBox
        Me.chkFaded = New System.Windows.Forms.CheckBox
        Me.lblName = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'chkShiny
        '
        Me.chkShiny.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShiny.Location = New System.Drawing.Point(96, 0)
        Me.chkShiny.Name = "chkShiny"
        Me.chkShiny.Size = New System.Drawing.Size(216, 24)
        Me.chkShiny.TabIndex = 1
        Me.chkShiny.Text = "Shiny Cluster"
        '
        'chkBright
        '
        Me.chkBright.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBright.Location = New System.Drawing.Point(320, 0)
        Me.chkBright.Name = "chkBright"
        Me.chkBright.Size = New System.Drawing.Size(216, 24)
        Me.chkBright.TabIndex = 2
        Me.chkBright.Text = "Bright Cluster"
        '
        'chkFaded
        '
        Me.chkFaded.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFaded.Location = New System.Drawing.Point(544, 0)
        Me.chkFaded.Name = "chkFaded"
        Me.chkFaded.Size = New System.Drawing.Size(216, 24)
        Me.chkFaded.TabIndex = 3
        Me.chkFaded.Text = "Faded Cluster"
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.lblName.Location = New System.Drawing.Point(7, 4)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(88, 16)
        Me.lblName.TabIndex = 4
        Me.lblName.Text = "Implant Name"
        '
        'ihControl2
        '
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.chkFaded)
        Me.Controls.Add(Me.chkBright)
        Me.Controls.Add(Me.chkShiny)
        Me.Name = "ihControl2"
        Me.Size = New System.Drawing.Size(768, 24)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
