Imports System.Text
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Math

Public Class RDBInterface
    Private prvDataFiles As New List(Of binFile)
    Private prvStrAOPath As String

    Public Sub New(ByRef strAOPath As String)
        Dim strCDRomLoc As DirectoryInfo = New DirectoryInfo(strAOPath & Path.DirectorySeparatorChar & "cd_image" & Path.DirectorySeparatorChar & "data" & Path.DirectorySeparatorChar & "db")
        Dim PrimaryDatafileExp As Regex = New Regex("ResourceDatabase.dat")
        Dim dFile As FileInfo

        prvStrAOPath = strAOPath
        ' The list index is the data file number ReadDataFile computes, so the files are added
        ' in name order (.dat, .dat.001, ...), whatever order the directory lists them in. The
        ' pattern's dot matches any character, anywhere in the full name.
        For Each dFile In strCDRomLoc.GetFiles("ResourceDatabase.*").OrderBy(Function(f) f.Name, StringComparer.Ordinal)
            If PrimaryDatafileExp.IsMatch(dFile.FullName) Then
                prvDataFiles.Add(New binFile(dFile.FullName))
            End If

        Next
    End Sub

    Public Function DoExport(ByRef strDestPath As String, lngRecType As Integer) As Integer
        DoExport = Export(strDestPath, lngRecType)

    End Function


    Public Sub Dispose()
        Dim df As binFile
        For Each df In prvDataFiles
            df.Stream.Close()
        Next
    End Sub

    Public Sub GeneratePAFile(ByRef strPath As String)

    End Sub
    Private Function Export(ByRef strPath As String, lngRecType As Integer) As Integer
        Dim OutFileStream As IO.FileStream = New FileStream(strPath, FileMode.Create)
        Dim WriteStream As BinaryWriter = New BinaryWriter(OutFileStream)
        ' strPath must contain ".dat", or the log path equals the output path and opening it again
        ' fails. Every ".dat" in the path is replaced, folders included.
        Dim OutFileTextStream As FileStream = New FileStream(strPath.Replace(".dat", ".txt"), FileMode.Create)
        Dim WriteLogStream As StreamWriter = New StreamWriter(OutFileTextStream)

        Dim ResDbFileStream As FileStream = New FileStream(prvStrAOPath & Path.DirectorySeparatorChar & "cd_image" & Path.DirectorySeparatorChar & "data" & Path.DirectorySeparatorChar & "db" & Path.DirectorySeparatorChar & "ResourceDatabase.idx", FileMode.Open)
        Dim ReadStream As BinaryReader = New BinaryReader(ResDbFileStream)                    ' Initialize reader Stream

        Dim blockCount As Integer = 0
        Dim nextBlockPos As UInteger = 1
        Dim blockOffset As Integer = 0
        Dim dataFileSize As Integer = 0
        Dim headerBlockSize As Integer = 0
        Dim blockDescCount As Integer = 0
        Dim curOffset As ULong = 0
        Dim curOffsetHigh As UInteger = 0
        Dim curOffsetLow As UInteger = 0
        Dim BlockFlags As Integer = 0
        Dim recType As Integer = 0
        Dim recLength As Integer = 0
        Dim BinaryData As Byte()

        Try
            ReadStream.BaseStream.Seek(12, SeekOrigin.Begin)
            blockOffset = ReadStream.ReadInt32()
            ReadStream.BaseStream.Seek(184, SeekOrigin.Begin)
            dataFileSize = ReadStream.ReadInt32()
            ReadStream.BaseStream.Seek(72, SeekOrigin.Begin)
            headerBlockSize = ReadStream.ReadInt32()
            ReadStream.BaseStream.Seek(headerBlockSize, SeekOrigin.Begin)

            ' Each block starts with the position of the next block. A zero position ends the walk
            ' after the current block's descriptors.
            While nextBlockPos > 0
                nextBlockPos = ReadStream.ReadUInt32()
                ReadStream.ReadInt32()
                blockDescCount = ReadStream.ReadInt16()

                ' Read 8 bytes unknown
                ReadStream.ReadBytes(8)

                ' Read ten bytes unknown
                ReadStream.ReadBytes(10)

                While blockDescCount <> 0
                    curOffsetHigh = ReadStream.ReadUInt32()
                    curOffsetLow = ReadStream.ReadUInt32()
                    ' The 64-bit offset is stored high word first, so high 1 and low 16 give
                    ' 4294967312. The sum goes through Double, which stays exact below 2^53.
                    curOffset = CULng(curOffsetHigh * 4294967296.0 + curOffsetLow)
                    recType = SwapEndian(ReadStream.ReadInt32())

                    BlockFlags = ReadStream.ReadInt32()

                    If recType = lngRecType Then
                        ' Read the binary header data
                        BinaryData = ReadDataFile(34, dataFileSize, blockOffset, curOffset)
                        WriteLogStream.WriteLine(BitConverter.ToString(BinaryData))
                        ' Determine the record length = "s3i"
                        recLength = BitConverter.ToInt32(BinaryData, 18)

                        ' Dump the specified record species
                        If recLength > 12 And recLength < 10012 And BinaryData(0) = 250 And BinaryData(1) = 250 Then
                            ' This type is written from 10 bytes past the offset and 12 bytes shorter
                            ' than the stored length. Every other type is written from 22 bytes past
                            ' with the full length.
                            If lngRecType = 1010008 Then
                                recLength = recLength - 12
                                WriteStream.Write(ReadDataFile(recLength, dataFileSize, blockOffset, curOffset + 10))
                                WriteLogStream.WriteLine("At Offset " & CStr(curOffset + 10) & " : " & CStr(recLength) & " bytes : record # " & CStr(blockCount + 1))
                            Else
                                WriteStream.Write(ReadDataFile(recLength, dataFileSize, blockOffset, curOffset + 22))
                                WriteLogStream.WriteLine("At Offset " & CStr(curOffset + 22) & " : " & CStr(recLength) & " bytes : record # " & CStr(blockCount + 1))
                            End If
                            WriteLogStream.Flush()
                            blockCount = blockCount + 1
                        Else
                            WriteLogStream.WriteLine("SKIPPED: At Offset " & CStr(curOffset + 10) & " : " & CStr(recLength) & " bytes : record # " & CStr(blockCount + 1))
                        End If

                    End If
                    blockDescCount = blockDescCount - 1
                End While
                ReadStream.BaseStream.Seek(nextBlockPos, SeekOrigin.Begin)
            End While
        Finally
            ReadStream.Close()
            ResDbFileStream.Close()
            WriteStream.Close()
            WriteLogStream.Close()
            OutFileStream.Close()
        End Try
        Export = blockCount
    End Function

    ''' <summary>
    ''' Reverses byte order on little-endian hosts, so bytes 00 0F 69 58 come back as 1010008.
    ''' </summary>
    Private Function SwapEndian(lngIn As Integer) As Integer
        Dim intArr As Byte() = BitConverter.GetBytes(lngIn)

        If BitConverter.IsLittleEndian Then
            Array.Reverse(intArr)
        End If
        SwapEndian = BitConverter.ToInt32(intArr, 0)

    End Function

    Public Sub SplitImages(ByRef strInputFile As String, ByRef strOutputPath As String)
        Dim recLength As Integer
        Dim FileStream As FileStream = New FileStream(strInputFile, FileMode.Open)
        Dim ReadStream As BinaryReader = New BinaryReader(FileStream)                    ' Initialize reader Stream

        ' Scan through and extract images by finding the length ("s3i") and assuming it goes for "i" bytes from an 0x10 offset
        ' Image should be listed as 0x250 - 0x0 - 0x250, followed by record type, record length, a NS DWORD, and finally the image in either .jpg or .png file
        Try
            While ReadStream.BaseStream.Position < ReadStream.BaseStream.Length
                ReadStream.ReadBytes(4)
                Dim imgID As Integer = ReadStream.ReadInt32()
                recLength = ReadStream.ReadInt32()
                Dim curPos As Integer = ReadStream.BaseStream.Position

                ReadStream.ReadBytes(12)
                ReadStream.ReadBytes(6)
                Dim JPGheader As Integer = ReadStream.ReadInt32()

                ' Easy way to recognize if header is JPG
                If JPGheader = &H4649464A Then
                    Dim WriteStream As BinaryWriter
                    Dim OutFileStream As FileStream
                    ' Backs up to 6 bytes before the "JFIF" tag, 24 bytes into the record. The PNG
                    ' branch uses the same start.
                    ReadStream.BaseStream.Seek(-10, SeekOrigin.Current)
                    ' No separator is added, so strOutputPath must end with one or it becomes a
                    ' file-name prefix.
                    OutFileStream = New FileStream(strOutputPath & imgID & ".jfif", FileMode.Create)
                    WriteStream = New BinaryWriter(OutFileStream)
                    ' The image runs from 24 bytes in to the record's end, recLength - 12 bytes from its
                    ' start. A recLength below 36 gives a negative count and ReadBytes throws.
                    Try
                        WriteStream.Write(ReadStream.ReadBytes(recLength - 36))
                    Finally
                        OutFileStream.Close()
                        WriteStream.Close()
                    End Try
                Else
                    Dim WriteStream As BinaryWriter
                    Dim OutFileStream As FileStream

                    ReadStream.BaseStream.Seek(-10, SeekOrigin.Current)
                    OutFileStream = New FileStream(strOutputPath & imgID & ".png", FileMode.Create)
                    WriteStream = New BinaryWriter(OutFileStream)

                    Try
                        WriteStream.Write(ReadStream.ReadBytes(recLength - 36))
                    Finally
                        OutFileStream.Close()
                        WriteStream.Close()
                    End Try
                End If
                ' The next record is taken to begin recLength - 24 bytes after curPos, so recLength
                ' 1000 and curPos 12 give position 988.
                ReadStream.BaseStream.Seek(curPos + (recLength - 24), SeekOrigin.Begin)
            End While
        Finally
            FileStream.Close()
            ReadStream.Close()
        End Try
    End Sub
    Private Function ArrayMerge(Buffer1 As Byte(), Buffer2 As Byte()) As Byte()
        Dim CombineArray As Byte() = New Byte(((Buffer1.Length + Buffer2.Length) - 1)) {}
        Array.Copy(Buffer1, 0, CombineArray, 0, Buffer1.Length)
        Array.Copy(Buffer2, 0, CombineArray, Buffer1.Length, Buffer2.Length)

        Return CombineArray
    End Function

    Dim curDatafile As ULong
    ''' <summary>
    ''' Offsets are global across all data files. Each later file holds DataFileSize bytes of data
    ''' after a BlockOffset-byte header. The first file is seeked with no header skip. Example:
    ''' DataFileSize 1000, BlockOffset 64, Offset 2500 gives file 2, position 564.
    ''' </summary>
    Private Function ReadDataFile(ByVal Count As Integer, ByVal DataFileSize As UInteger, ByVal BlockOffset As UInteger, Optional Offset As ULong = 0) As Byte()
        ' Find out where the record lies
        Dim partCount As UInteger
        Dim currentBytes As UInteger
        Dim bytesRead As UInteger

        Dim partBuff1 As Byte()
        Dim partBuff2 As Byte()

        ' Check if this is the first record read and read the first datafile, otherwise
        ' assume the offset has already been set, as an offset of zero denotes the beginning of a file.
        If Offset <> 0 Then
            curDatafile = System.Math.Floor(Offset / DataFileSize)
            If curDatafile > 0 Then
                Offset = Offset - (DataFileSize * curDatafile) + BlockOffset
            End If
            prvDataFiles(curDatafile).Stream.BaseStream.Seek(Offset, SeekOrigin.Begin)
        End If


        ' Find out if the record is split upon mulitple .dat files, assuming that it can only be split between 2 maximum
        Dim datFileMaxLength As UInteger = prvDataFiles(curDatafile).Stream.BaseStream.Length()
        bytesRead = prvDataFiles(curDatafile).Stream.BaseStream.Position()
        ' A read may span at most two files. The remainder comes from the next file just past its
        ' header, and a next file must exist in prvDataFiles or the index throws.
        If bytesRead + Count > datFileMaxLength Then
            partCount = datFileMaxLength - bytesRead
            partBuff1 = prvDataFiles(curDatafile).Stream.ReadBytes(partCount)
            prvDataFiles(curDatafile + 1).Stream.BaseStream.Seek(BlockOffset, SeekOrigin.Begin)
            currentBytes = Count - partCount
            partBuff2 = prvDataFiles(curDatafile + 1).Stream.ReadBytes(currentBytes)
            Return ArrayMerge(partBuff1, partBuff2)
        Else
            Return prvDataFiles(curDatafile).Stream.ReadBytes(Count)
        End If
    End Function
End Class
