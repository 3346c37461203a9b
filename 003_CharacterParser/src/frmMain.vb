''' <summary>
''' Lets the user pick a .bin file, starting in the binfiles folder under the working directory
''' captured at load, and runs processFile on a background thread while the select button stays
''' disabled. The D-suffixed methods match the delegate types above and write to the form through
''' objFrmMain.
''' </summary>
Public Class frmMain
    Dim home_path As String
    Public Delegate Sub updateUITextDelegateType(ByVal msg As String)
    Public Delegate Sub updateUIVoidDelegateType()

    Private Sub cmdSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelect.Click
        With ofdSelect
            .InitialDirectory = home_path & "\binfiles"
            .RestoreDirectory = True
            .Filter = "bin files (*.bin)|*.bin"
        End With
        If ofdSelect.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtCharName.Text = ofdSelect.FileName
            Dim processThread As MethodInvoker = New MethodInvoker(AddressOf processFileThread)
            ' Disabling first blocks a second run while the background thread still reads
            ' ofdSelect.FileName.
            cmdSelect.Enabled = False
            ' BeginInvoke with no callback runs on a thread-pool thread and lets this handler
            ' return at once.
            processThread.BeginInvoke(Nothing, Nothing)
        End If
    End Sub

    Private Sub processFileThread()
        processFile(home_path, IO.Path.GetFileName(ofdSelect.FileName))
    End Sub

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Equal minimum and maximum sizes fix the form at its designed size.
        Me.MaximumSize = New Size(Me.Size.Width, Me.Size.Height)
        Me.MinimumSize = New Size(Me.Size.Width, Me.Size.Height)
        Me.Text = My.Application.Info.Title
        home_path = CurDir()
        loadPerkMapXML()
    End Sub

    Public Sub updateStatusD(ByVal msg As String)
        objFrmMain.txtStatus.Text = msg
    End Sub

    Public Sub showMsgBoxD(ByVal msg As String)
        MsgBox(msg, MsgBoxStyle.OkOnly, "Character Parser")
    End Sub

    Public Sub enableButtonD()
        objFrmMain.cmdSelect.Enabled = True
    End Sub

End Class
