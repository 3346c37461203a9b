<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' The dump readers' rules: every section must consume exactly its own bytes.
Public Class DumpReaderTests
    Public Sub New()
        If objFrmMain Is Nothing Then objFrmMain = New frmMain
    End Sub

    ''' <summary>
    ''' Writes each part big-endian: a Short as 2 bytes, any other non-array value as a 4-byte
    ''' Int32, and a Byte() in its given order. On a little-endian machine BitConverter gives the
    ''' low byte first, so every chunk is reversed, and 1009 goes out as 00 00 03 F1.
    ''' </summary>
    Private Shared Function Reader(ParamArray parts As Object()) As BinaryReader
        Dim ms As New MemoryStream
        For Each p In parts
            Dim b As Byte()
            If TypeOf p Is Short Then
                b = BitConverter.GetBytes(CShort(p))
            ElseIf TypeOf p Is Byte() Then
                ' Reversed here so that the shared reverse below puts the bytes back in their
                ' given order.
                b = CType(p, Byte()).Reverse().ToArray()
            Else
                b = BitConverter.GetBytes(CInt(p))
            End If
            Array.Reverse(b)
            ms.Write(b, 0, b.Length)
        Next
        ms.Position = 0
        Return New BinaryReader(ms)
    End Function

    ''' <summary>
    ''' Two ints, a Short length and that many ASCII name bytes, then an int, one byte and two
    ''' Shorts.
    ''' </summary>
    Private Shared Function Member(name As String) As Object()
        Return {7, 8, CShort(name.Length), Text.Encoding.ASCII.GetBytes(name), 9, New Byte() {1}, CShort(2), CShort(3)}
    End Function

    <Fact>
    Public Sub Counts_Are1009CodedAsNPlusOne()
        ' A count n is stored as (n+1)*1009, so 1009 reads as 0 and 3027 = 3*1009 reads as 2.
        Assert.Equal(0, read3F1Count(Reader(1009)))
        Assert.Equal(2, read3F1Count(Reader(3027)))
    End Sub

    <Fact>
    Public Sub TeamBlock_OneTeamReadsItsMembers()
        ' Flag 1 means one team, and 3*1009 is a member count of 2. The trailing 12345 must be the
        ' next int read.
        Dim parts As New List(Of Object) From {1, 0, 0, 3 * 1009}
        parts.AddRange(Member("Ann"))
        parts.AddRange(Member("Bo"))
        parts.Add(12345)
        Dim r = Reader(parts.ToArray())
        readTeamBlock(r)
        Assert.Equal(12345, readInt32(r))
    End Sub

    <Fact>
    Public Sub TeamBlock_RaidReadsSixGroups()
        ' Flag 2 means six group counts. Only group 3 holds a member; the others are 1009, that
        ' is, empty.
        Dim parts As New List(Of Object) From {2, 0, 0, 0}
        For g = 1 To 6
            If g = 3 Then
                parts.Add(2 * 1009)
                parts.AddRange(Member("Cy"))
            Else
                parts.Add(1009)
            End If
        Next
        parts.Add(777)
        Dim r = Reader(parts.ToArray())
        readTeamBlock(r)
        Assert.Equal(777, readInt32(r))
    End Sub

    <Fact>
    Public Sub TeamBlock_NoTeamReadsOnlyTheFlags()
        ' With flag 0 the block is that single int.
        Dim r = Reader(0, 555)
        readTeamBlock(r)
        Assert.Equal(555, readInt32(r))
    End Sub
End Class
