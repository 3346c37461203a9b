''' <summary>
''' One ResourceDatabase data file, opened for reading through Stream.
''' </summary>
Public Class binFile
    Public Stream As IO.BinaryReader

    Public Sub New(ByVal fullPath As String)
        Stream = New IO.BinaryReader(New IO.FileStream(fullPath, IO.FileMode.Open, IO.FileAccess.Read))
    End Sub
End Class
