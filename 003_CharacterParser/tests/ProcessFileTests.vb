Imports System.Xml

' A synthetic dump converted through processFile, with the optional org files beside it.
Public Class ProcessFileTests
    ''' <summary>
    ''' A fresh temp folder for each test, since xUnit builds a new instance of the class for every
    ''' test.
    ''' </summary>
    Private ReadOnly home As String = Path.Combine(Path.GetTempPath(), "cp_" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        ' binfiles holds the inputs, and the other folders are the outputs that the assertions
        ' read back.
        For Each d In {"binfiles", "rawdata", "perks", "implant_layouts", "org", "chars"}
            Directory.CreateDirectory(Path.Combine(home, d))
        Next
        ' The item database as the outside program makes it, with the implant table 001 adds.
        Using c As New Data.SQLite.SQLiteConnection("Data Source=" & Path.Combine(home, "aoitems.db"))
            c.Open()
            Using cmd = c.CreateCommand()
                ' aoitems.sql is read from the current directory, before the ChDir below. The
                ' helper row gives AOIDs 226001 to 226004 faded Pistol, bright Treatment and shiny
                ' Sense, and the head implant in WriteDump uses 226001 and 226002.
                cmd.CommandText = File.ReadAllText("aoitems.sql") &
                    "CREATE TABLE tblImplantHelper (aoid_ql001 INTEGER, aoid_ql200 INTEGER, aoid_ql201 INTEGER, aoid_ql300 INTEGER, faded_cluster VARCHAR(64), bright_cluster VARCHAR(64), shiny_cluster VARCHAR(64), slot INTEGER);" &
                    "INSERT INTO tblImplantHelper VALUES (226001, 226002, 226003, 226004, 'Pistol', 'Treatment', 'Sense', 4);"
                cmd.ExecuteNonQuery()
            End Using
        End Using
        ' Later relative paths resolve against the folder of the test binaries.
        ChDir(AppDomain.CurrentDomain.BaseDirectory)
        objFrmMain = New frmMain
        ' Reading Handle creates the window's handle without showing the form.
        Dim h = objFrmMain.Handle
        loadPerkMapXML()
    End Sub

    ''' <summary>
    ''' Builds a dump as big-endian Int32s, zero padding and 1009-coded counts. Each call returns
    ''' the builder, so the calls chain.
    ''' </summary>
    Private Class Dump
        Public ReadOnly Bytes As New MemoryStream
        Public Function I(ParamArray values As Integer()) As Dump
            For Each v In values
                Dim b = BitConverter.GetBytes(v)
                Array.Reverse(b)
                Bytes.Write(b, 0, 4)
            Next
            Return Me
        End Function
        Public Function Skip(n As Integer) As Dump
            ' New Byte(n - 1) {} holds n zero bytes, so Skip(0) makes an empty array and writes
            ' nothing.
            Bytes.Write(New Byte(n - 1) {}, 0, n)
            Return Me
        End Function
        Public Function Count(n As Integer) As Dump
            ' Count(3) writes 4036 and Count(0) writes 1009.
            Return I((n + 1) * 1009)
        End Function
        Public Sub Save(f As String)
            File.WriteAllBytes(f, Bytes.ToArray())
        End Sub
    End Class

    ' Level 100 Adventurer (profession 6) of breed 1 wearing a pistol, a cluster implant in the
    ' head and a symbiant on the right hand, with two ranks of an SL perk, an AI and an LE perk.
    Private Sub WriteDump(name As String, pistolQL As Integer, Optional folder As String = "binfiles")
        Dim d As New Dump
        ' Three equipment entries of 32 bytes each: slot id, 12 skipped bytes, low AOID, high
        ' AOID, QL, then 4 skipped bytes. Slots 34 and 42 come out as IMPLANT IDs 1 and 9 in the
        ' first test.
        d.Skip(33).Count(3)
        d.I(6).Skip(12).I(300001, 300002, pistolQL).Skip(4)
        d.I(34).Skip(12).I(226001, 226002, 100).Skip(4)
        d.I(42).Skip(12).I(235019, 235019, 150).Skip(4)
        d.Count(1).I(12345).Count(0).I(0, 0, 0, 0, 0, 0)
        d.Count(1).I(168, 77)
        ' Count(11) is followed by 22 ints, an id and a value per stat; among them are the values
        ' 100, 6 and 1 of the comment above.
        d.Count(11).I(16, 46, 17, 26, 18, 20, 19, 36, 20, 16, 21, 26, 112, 305, 4, 1, 54, 100, 60, 6, 169, 3)
        d.Count(0).Count(0).I(0).I(0).Count(0).Count(0)
        ' Six records of four ints, each starting with an id. The assertions expect them to give
        ' two ranks of one SL perk, one AI perk and one LE perk.
        d.Count(6).I(210901, 0, 0, 0, 210902, 0, 0, 0, 210903, 0, 0, 5, 247748, 0, 0, 0, 260901, 0, 0, 0, 999999, 0, 0, 0)
        d.Save(Path.Combine(home, folder, name))
    End Sub

    ' processFile ends with a message box on the window's thread; this answers it.
    Private Shared Sub CloseMessageBoxes(sender As Object, e As EventArgs)
        ' ToList takes a snapshot, because closing a form changes OpenForms while it is being
        ' enumerated. The main window stays open for later tests.
        For Each f In Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form)().ToList()
            If f IsNot objFrmMain Then f.Close()
        Next
    End Sub

    ''' <summary>
    ''' Points the window's name box at the dump, runs processFile with a timer answering its
    ''' closing message box, then loads the character file it wrote: fullsync_Ann.bin becomes
    ''' chars/character_Ann.xml.
    ''' </summary>
    Private Function Convert(name As String, Optional folder As String = "binfiles") As XmlDocument
        objFrmMain.txtCharName.Text = Path.Combine(home, folder, name)
        ' A Windows Forms timer ticks on the window's thread, so it fires while the message box
        ' runs its loop. Disposing the timer stops it once processFile returns.
        Using answer As New Windows.Forms.Timer With {.Interval = 200, .Enabled = True}
            AddHandler answer.Tick, AddressOf CloseMessageBoxes
            processFile(home, name)
        End Using
        Dim doc As New XmlDocument
        doc.Load(Path.Combine(home, "chars", name.Replace("fullsync_", "character_").Replace(".bin", ".xml")))
        Return doc
    End Function

    <Fact>
    Public Sub ProcessFile_WritesEveryFileFromTheDumpAndTheDatabase()
        WriteDump("fullsync_Ann.bin", 100)
        ' Personal tower info with one tower, and a city with a swimming pool.
        Dim info As New Dump
        ' The single entry, 500101 at QL 150, becomes the Guardian Conductor of Will benefit.
        info.Skip(29).Bytes.WriteByte(5)
        info.Skip(3 + 1 + 19).I(0, 0).Skip(2).Count(0).Skip(4).Count(1).I(500101, 1, 150).Skip(4).Save(Path.Combine(home, "binfiles", "char_info_Ann.dat"))
        Dim city As New Dump
        ' The city count is a plain 1, not in the 1009 coding. Entry 500001 at QL 100 becomes the
        ' Swimming Pool.
        city.Skip(29).I(1).I(500001, 1, 100).Skip(4).Save(Path.Combine(home, "binfiles", "org_city_Ann.dat"))
        ' With debug checked, processFile also writes debug_Ann.txt and hex_Ann.txt, which are
        ' checked at the end.
        objFrmMain.chkDebug.Checked = True

        Dim doc = Convert("fullsync_Ann.bin")

        Assert.Equal("100", doc.SelectSingleNode("/CHAR/LEVEL").InnerText)
        Assert.Equal("3", doc.SelectSingleNode("/CHAR/ALIENTITLE").InnerText)
        Assert.Equal("0", doc.SelectSingleNode("/CHAR/PROF").InnerText)
        Assert.Equal("40", doc.SelectSingleNode("/CHAR/ATTR[@NAME='Strength']/IP").InnerText)
        Assert.Equal("300", doc.SelectSingleNode("/CHAR/SKILL[@NAME='Pistol']/IP").InnerText)
        Assert.Equal(2, doc.SelectNodes("/CHAR/PERKS/PERK[@NAME='Sample Gunslinger']").Count)
        Assert.NotNull(doc.SelectSingleNode("/CHAR/AIPERKS/AIPERK[@NAME='Alien Technology Expertise'][@NUM='1']"))
        Assert.NotNull(doc.SelectSingleNode("/CHAR/RESEARCH/LEPERK[@NAME='Sample Research Pistol']"))
        Assert.NotNull(doc.SelectSingleNode("/CHAR/EQUIPMENT/SLOT[@ID='6'][@LO_AOID='300001'][@QL='100']"))
        Dim head = doc.SelectSingleNode("/CHAR/IMPLANTS/IMPLANT[@ID='1']")
        ' The attributes are joined in the order TYPE, SHINY, BRIGHT, FADED, so the expected
        ' string follows the helper row: shiny Sense, bright Treatment, faded Pistol.
        Assert.Equal("I|Sense|Treatment|Pistol", String.Join("|", {"TYPE", "SHINY", "BRIGHT", "FADED"}.Select(Function(a) head.Attributes(a).Value)))
        Assert.Equal("Right Hand Symbiant, Artillery Unit Alpha (QL150)", doc.SelectSingleNode("/CHAR/IMPLANTS/IMPLANT[@ID='9']/@SYMB").Value)
        ' The city's benefit comes before the tower's.
        Assert.Equal({"Swimming Pool @ QL100", "Guardian Conductor of Will @ QL150"}, doc.SelectNodes("/CHAR/BENEFITS/BENEFITNAME").Cast(Of XmlNode)().Select(Function(n) n.InnerText).ToArray())

        Dim layout = File.ReadAllText(Path.Combine(home, "implant_layouts", "implant_layout_Ann.ih"))
        Assert.Contains("<SHINY>Sense</SHINY>", layout)
        Assert.Contains("<NAME>Right Hand Symbiant, Artillery Unit Alpha (QL150)</NAME>", layout)
        Dim perks = File.ReadAllText(Path.Combine(home, "perks", "perks_Ann.perk"))
        Assert.Contains("<PERK NAME=""Sample Gunslinger"">2</PERK>", perks)
        Assert.Contains("NAME=""Swimming Pool""", File.ReadAllText(Path.Combine(home, "org", "orginfo_Ann.org")))
        Assert.Contains("Sample Pistol", File.ReadAllText(Path.Combine(home, "rawdata", "data_Ann.xml")))
        Assert.Contains("<title>Ann</title>", File.ReadAllText(Path.Combine(home, "rawdata", "equipment_map_Ann.html")))
        Assert.True(File.Exists(Path.Combine(home, "rawdata", "debug_Ann.txt")))
        Assert.True(File.Exists(Path.Combine(home, "rawdata", "hex_Ann.txt")))
        ' The select button is enabled again once the conversion ends.
        Assert.True(objFrmMain.cmdSelect.Enabled)
    End Sub

    <Fact>
    Public Sub ProcessFile_SecondDumpStartsFromEmptySlotsAndNeedsNoPrefix()
        ' The first conversion fills the module's slots, so the second one shows that they were
        ' emptied.
        WriteDump("fullsync_Ann.bin", 100)
        Convert("fullsync_Ann.bin")
        Dim d As New Dump
        ' The same layout as WriteDump with every list empty, including zero counts where Ann's
        ' dump had one entry each.
        d.Skip(33).Count(0).Count(0).Count(0).I(0, 0, 0, 0, 0, 0).Count(0)
        ' Ten stat pairs. Among them is 54=5, which comes back as LEVEL 5, just as 54=100 gave Ann
        ' LEVEL 100.
        d.Count(10).I(16, 46, 17, 26, 18, 20, 19, 36, 20, 16, 21, 26, 4, 2, 54, 5, 60, 1, 169, 0)
        d.Count(0).Count(0).I(0).I(0).Count(0).Count(0).Count(0)
        d.Save(Path.Combine(home, "binfiles", "Bo.bin"))

        ' Without the fullsync_ prefix, the output file is chars/Bo.xml.
        Dim doc = Convert("Bo.bin")

        Assert.Equal("5", doc.SelectSingleNode("/CHAR/LEVEL").InnerText)
        ' A shiny cluster left over from Ann's head implant would match here.
        Assert.Null(doc.SelectSingleNode("/CHAR/IMPLANTS/IMPLANT[@TYPE='I'][@SHINY!='']"))
        Assert.Empty(doc.SelectNodes("/CHAR/PERKS/PERK").Cast(Of XmlNode)())
        Assert.NotNull(doc.SelectSingleNode("/CHAR/EQUIPMENT/SLOT[@ID='6'][@LO_AOID='0']"))
    End Sub

    <Fact>
    Public Sub ProcessFile_OrgContractsTakeOnlyContractsWithoutFlag40()
        ' A dump picked from another folder, with its org file beside it.
        Directory.CreateDirectory(Path.Combine(home, "elsewhere"))
        ' The dump sits outside binfiles, and org_contracts_Cy.dat is read from beside it, while
        ' the outputs still go under home.
        WriteDump("fullsync_Cy.bin", 100, "elsewhere")
        Dim contracts As New Dump
        contracts.Skip(29).Bytes.WriteByte(0)
        ' Two contract entries. Each has 4 skipped bytes, two flag bytes, 10 skipped bytes, then
        ' id, 1, QL and 4 skipped bytes.
        contracts.Skip(16).Count(2)
        ' Flag bytes 00 40 mark the first contract, which the expected list leaves out.
        contracts.Skip(4).Bytes.Write({0, &H40}, 0, 2)
        contracts.Skip(10).I(500001, 1, 200).Skip(4)
        contracts.Skip(4).Bytes.Write({0, 0}, 0, 2)
        ' Flag bytes 00 00 and id 500011 at QL 120 give the one expected item, Grid House@120.
        contracts.Skip(10).I(500011, 1, 120).Skip(4)
        contracts.Save(Path.Combine(home, "elsewhere", "org_contracts_Cy.dat"))

        Convert("fullsync_Cy.bin", "elsewhere")

        Dim org As New XmlDocument
        org.Load(Path.Combine(home, "org", "orginfo_Cy.org"))
        Assert.Equal({"Grid House@120"}, org.SelectNodes("/ORGBENEFIT/ITEM").Cast(Of XmlElement)().Select(Function(e) e.GetAttribute("NAME") & "@" & e.GetAttribute("QL")).ToArray())
    End Sub

    <Fact>
    Public Sub ParseAndExtrapolate_PairsStatsByIdAndTakesAMissingEndAsZero()
        ' The sample pistol's rows are QL 1 and QL 200; the item is worn at QL 100.
        Dim db = openDB(home)
        ' Stats are matched by id, not by position. The expected values fit a straight line from
        ' QL 1 to QL 200, with QL 100 at 99/199 of the way: 1→10 gives 5.48, expected as 5, and
        ' 1→20 gives 10.45, expected as 10.
        Assert.Equal("3=5,4=10", parseAndExtrapolate(db, 300001, 300002, "3=1,4=1", "4=20,3=10", 100))
        ' A stat missing from the low row counts as 0. Then 0→20 gives 9.95, expected as 10, which
        ' matches rounding rather than truncation.
        Assert.Equal("7=10", parseAndExtrapolate(db, 300001, 300002, "", "7=20", 100))
        closeDB(db)
    End Sub
End Class
