''' <summary>
''' Builds a small ResourceDatabase in a temp folder and checks what RDBInterface reads from it.
''' Body fills a body with counting bytes. MakeRecord wraps that body in the record layout.
''' MakeDatabase then places each record at a global offset spread over one index and three data
''' files. DoExport must write the bodies of one record type in index order, including a record that
''' starts in one data file and ends in the next, and must trim type 1010008 records. SplitImages
''' must cut an export into image files named by record id.
''' </summary>
Public Class RDBInterfaceTests
    Private Const DataFileSize As Integer = 1000
    Private Const LaterHeader As Integer = 64

    Private ReadOnly root As String = Path.Combine(Path.GetTempPath(), "ctree_" & Guid.NewGuid().ToString("N"))

    ' A record as the data files hold it: FA FA, 16 bytes, its length at +18, then its body from +22.
    Private Shared Function MakeRecord(body As Byte()) As Byte()
        ' VB array bounds are inclusive, so the record is 22 bytes plus the body: a 40-byte body
        ' gives a 62-byte record.
        Dim rec(21 + body.Length) As Byte
        rec(0) = &HFA : rec(1) = &HFA
        ' The body length goes in as four little-endian bytes at 18 to 21.
        BitConverter.GetBytes(body.Length).CopyTo(rec, 18)
        body.CopyTo(rec, 22)
        Return rec
    End Function

    ''' <summary>
    ''' Counting bytes from seed, wrapping past 255, so each test body can be told apart by its
    ''' start: seed 90 with n 60 gives bytes 90 to 149.
    ''' </summary>
    Private Shared Function Body(seed As Byte, n As Integer) As Byte()
        Dim b(n - 1) As Byte
        For i = 0 To n - 1
            b(i) = CByte((seed + i) Mod 256)
        Next
        Return b
    End Function

    ''' <summary>
    ''' BitConverter gives host byte order; on a little-endian host the reversal yields the
    ''' big-endian type field.
    ''' </summary>
    Private Shared Function BigEndian(v As Integer) As Byte()
        Dim b = BitConverter.GetBytes(v)
        Array.Reverse(b)
        Return b
    End Function

    ' Writes an index with one block listing (global offset, record type) pairs, and three data
    ' files: .dat holds global offsets 0-999, .dat.001 1000-1999 and .dat.002 2000-2999, each
    ' later one after a 64-byte header.
    Private Function MakeDatabase(records As List(Of Tuple(Of Integer, Integer, Byte()))) As String
        Dim db = Path.Combine(root, "cd_image", "data", "db")
        Directory.CreateDirectory(db)
        ' Every record goes first into one 3000-byte image at its global offset, so a record
        ' placed at 980 spills past 999 into the next file.
        Dim data(3 * DataFileSize - 1) As Byte
        For Each r In records
            r.Item3.CopyTo(data, r.Item1)
        Next
        ' For n = 2 and then 1, the 1000-byte slice starting at n × 1000 is written after a zeroed
        ' 64-byte header.
        For n = 2 To 1 Step -1
            Dim later(LaterHeader + DataFileSize - 1) As Byte
            Array.Copy(data, n * DataFileSize, later, LaterHeader, DataFileSize)
            File.WriteAllBytes(Path.Combine(db, "ResourceDatabase.dat.00" & n), later)
        Next
        File.WriteAllBytes(Path.Combine(db, "ResourceDatabase.dat"), data.Take(DataFileSize).ToArray())

        Using w As New BinaryWriter(File.Create(Path.Combine(db, "ResourceDatabase.idx")))
            ' A zeroed 200-byte header, then the header size at 12, the value 200 at 72 (the
            ' offset where the block below starts) and the data file size at 184.
            w.Write(New Byte(199) {})
            w.Seek(12, SeekOrigin.Begin) : w.Write(LaterHeader)
            w.Seek(72, SeekOrigin.Begin) : w.Write(200)
            w.Seek(184, SeekOrigin.Begin) : w.Write(DataFileSize)
            w.Seek(200, SeekOrigin.Begin)
            ' Block header: two zero words, the record count as a 16-bit value and 18 zero bytes.
            ' Each entry after it is 16 bytes, with the global offset second and the type third.
            w.Write(0UI) : w.Write(0) : w.Write(CShort(records.Count)) : w.Write(New Byte(17) {})
            For Each r In records
                w.Write(0UI) : w.Write(CUInt(r.Item1)) : w.Write(BigEndian(r.Item2)) : w.Write(0)
            Next
        End Using
        Return root
    End Function

    <Fact>
    Public Sub DoExport_WritesRecordsOfTheTypeFromBothDataFiles()
        ' The split record is 82 bytes at offset 980, so its last 62 bytes sit in .dat.001 after
        ' that file's header.
        Dim first = Body(1, 40), second = Body(50, 30), split = Body(90, 60), third = Body(20, 25), other = Body(7, 20)
        Dim folder = MakeDatabase(New List(Of Tuple(Of Integer, Integer, Byte())) From {
            Tuple.Create(100, 1010001, MakeRecord(first)),
            Tuple.Create(300, 1010002, MakeRecord(other)),
            Tuple.Create(1500, 1010001, MakeRecord(second)),
            Tuple.Create(980, 1010001, MakeRecord(split)),
            Tuple.Create(2500, 1010001, MakeRecord(third))})
        Dim rdb As New CTree.RDBInterface(folder)
        Dim outFile = Path.Combine(root, "out.dat")

        ' Four of the five records have type 1010001.
        Assert.Equal(4, rdb.DoExport(outFile, 1010001))
        rdb.Dispose()

        ' Only bodies are written, in index order rather than offset order: the record at 980
        ' comes after the one at 1500.
        Assert.Equal(first.Concat(second).Concat(split).Concat(third).ToArray(), File.ReadAllBytes(outFile))
        ' A .txt file beside the export is expected as well.
        Assert.True(File.Exists(Path.Combine(root, "out.txt")))
    End Sub

    <Fact>
    Public Sub DoExport_Type1010008StartsTenBytesInAndDropsTwelve()
        Dim rec = MakeRecord(Body(3, 50))
        Dim folder = MakeDatabase(New List(Of Tuple(Of Integer, Integer, Byte())) From {Tuple.Create(200, 1010008, rec)})
        Dim rdb As New CTree.RDBInterface(folder)
        Dim outFile = Path.Combine(root, "img.dat")

        Assert.Equal(1, rdb.DoExport(outFile, 1010008))
        rdb.Dispose()

        ' A 50-byte body makes a 72-byte record; the export takes 38 bytes (the body length minus
        ' 12) starting at record byte 10, which is bytes 10 to 47.
        Assert.Equal(rec.Skip(10).Take(38).ToArray(), File.ReadAllBytes(outFile))
    End Sub

    <Fact>
    Public Sub SplitImages_WritesJfifAndPngByRecordId()
        Dim outDir = Path.Combine(root, "images") & Path.DirectorySeparatorChar
        Directory.CreateDirectory(outDir)
        ' Each record: 4 bytes, id, length L, 12 bytes, then the image from +24 to the next record,
        ' which starts L - 12 bytes after this one.
        Dim jpg = New Byte() {&HFF, &HD8, &HFF, &HE0, 0, &H10, &H4A, &H46, &H49, &H46, 0, 1, 2, 3}
        Dim png = New Byte() {&H89, &H50, &H4E, &H47, &HD, &HA, &H1A, &HA, 9, 9, 9, 9, 9, 9}
        Dim input = Path.Combine(root, "images.dat")
        Using w As New BinaryWriter(File.Create(input))
            For Each img In {Tuple.Create(11, jpg), Tuple.Create(22, png)}
                ' For the 14-byte JPEG, L is 24 + 12 + 14 = 50, so the next record starts 38 bytes
                ' on, right after the image.
                w.Write(0) : w.Write(img.Item1) : w.Write(24 + 12 + img.Item2.Length)
                w.Write(New Byte(11) {}) : w.Write(img.Item2)
            Next
        End Using

        ' Only the folder is created; this test writes no index or data files.
        Directory.CreateDirectory(Path.Combine(root, "cd_image", "data", "db"))
        Dim rdb As New CTree.RDBInterface(root)
        rdb.SplitImages(input, outDir)

        Assert.Equal(jpg, File.ReadAllBytes(outDir & "11.jfif"))
        Assert.Equal(png, File.ReadAllBytes(outDir & "22.png"))
    End Sub
End Class
