' Exports every record of one type from a ResourceDatabase folder, then splits the export into
' image files: CTreeExample <folder> <record type> <output folder>
Module Program
    Sub Main(args As String())
        Dim outDir = Path.GetFullPath(args(2)) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(outDir)
        Dim export = outDir & "records.dat"

        Dim rdb As New CTree.RDBInterface(args(0))
        Console.WriteLine("{0} records exported to {1}", rdb.DoExport(export, CInt(args(1))), export)
        rdb.SplitImages(export, outDir)
        rdb.Dispose()
        Console.WriteLine("Images written to {0}", outDir)
    End Sub
End Module
