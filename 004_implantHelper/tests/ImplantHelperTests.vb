Imports System.Xml

' One main window for the whole class, as the program has: the slot panels live in module lists.
Public Class ImplantHelperFixture
    ''' <summary>
    ''' Created once for the whole test class through IClassFixture, so every test shares this
    ''' folder.
    ''' </summary>
    Public ReadOnly Home As String = Path.Combine(Path.GetTempPath(), "ih_" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(Home)
        ' The database and window settings lie beside the program; the working directory is elsewhere.
        File.Delete("ihData.db")
        ' Relative paths still point at the test binaries' folder here. The database there was
        ' just deleted and is rebuilt from ihData.sql, and both steps must come before the ChDir
        ' below.
        Using c As New Data.SQLite.SQLiteConnection("Data Source=ihData.db")
            c.Open()
            Using cmd = c.CreateCommand()
                cmd.CommandText = File.ReadAllText("ihData.sql")
                cmd.ExecuteNonQuery()
            End Using
        End Using
        ' The window is created only after the working directory has moved to the temp folder.
        ChDir(Home)
        objFrmMain = New frmMain
        ' Shown once and kept open for every test of the class.
        objFrmMain.Show()
    End Sub
End Class

Public Class ImplantHelperTests
    Implements IClassFixture(Of ImplantHelperFixture)

    ''' <summary>
    ''' The placeholder that a symbiant box holds when nothing is chosen.
    ''' </summary>
    Private Const Empty As String = SEL_STRING
    Private ReadOnly home As String

    ''' <summary>
    ''' xUnit builds a new instance for each test, so doReset here clears the slots the previous
    ''' test set. Every test starts at profession index 1.
    ''' </summary>
    Public Sub New(fixture As ImplantHelperFixture)
        home = fixture.Home
        doReset()
        objFrmMain.cmbProfession.SelectedIndex = 1
    End Sub

    ''' <summary>
    ''' The lines of the benefits list, as the build and the symbiant choices leave it.
    ''' </summary>
    Private Shared Function Benefits() As String()
        Return objFrmMain.lstBenefits.Items.Cast(Of String)().ToArray()
    End Function

    <Fact>
    Public Sub Build_AddsClusterBonusesAcrossSlotsAndListsRequirements()
        ' impA index 0 is the eye and index 1 the head, as row 1 of lvReqs and the loaded layouts
        ' show.
        impA(1).QL = 200
        impA(1).setElement("Shiny", "Intelligence")
        impA(1).setElement("Bright", "Treatment")
        impA(10).QL = 200
        impA(10).setElement("Bright", "Intelligence")

        doBuild()

        ' Shiny 63 + bright 47 at QL 200 for the same ability.
        Assert.Contains("Intelligence : 110", Benefits())
        Assert.Contains("Treatment : 36", Benefits())
        ' Row 1 of the requirements list is the head slot, and its second column holds 1000 for
        ' this build.
        Dim head = objFrmMain.lvReqs.Items(1)
        Assert.Equal("Head", head.Text)
        Assert.Equal("1000", head.SubItems(1).Text)
    End Sub

    <Fact>
    Public Sub SaveAndOpen_KeepsSlotsAfterAnEmptySymbiantSlot()
        ' Slot 0 gets the placeholder, so it is saved as an empty S_ITEM ahead of the slots that
        ' follow.
        impA(0).setElement("", Empty)
        impA(1).QL = 150
        impA(1).setElement("Shiny", "Sense")
        impA(12).setElement("", "Feet Symbiant, Artillery Unit Alpha (QL150)")
        ' One status string per slot, kept through save and open.
        shopA(12).ShoppingStatus = "YNY"
        Dim f = Path.Combine(home, "layout.ih")
        saveXML(f)
        Assert.Contains("<S_ITEM />", File.ReadAllText(f))

        ' Clearing between save and open shows that the values come from the file.
        doReset()
        loadXML(f)

        ' The empty S_ITEM is read back as a symbiant slot and does not shift the later slots.
        Assert.Equal("S", impA(0).SorI)
        Assert.Equal(150, impA(1).QL)
        Assert.Equal("Sense", impA(1).ShinyCluster)
        Assert.Equal("Feet Symbiant, Artillery Unit Alpha (QL150)", impA(12).SymbiantOrSpirit)
        Assert.Equal("YNY", shopA(12).ShoppingStatus)
    End Sub

    <Fact>
    Public Sub Open_ReadsTheLayoutCharacterParserWrites()
        ' Eleven filler implant items. With the first I_ITEM and the S_ITEM, the file has 13 slot
        ' elements, matching the 13 STATUS lines.
        Dim items = String.Concat(Enumerable.Repeat("    <I_ITEM>" & vbCrLf & "        <QL>1</QL>" & vbCrLf & "    </I_ITEM>" & vbCrLf, 11))
        Dim f = Path.Combine(home, "implant_layout_x.ih")
        ' CRLF line ends and four-space indents, as the character parser writes them. The elements
        ' fill the slots in order, so the S_ITEM lands in slot 1.
        File.WriteAllText(f, "<?xml version=""1.0"" encoding=""utf-8"" standalone=""yes""?>" & vbCrLf & "<IMPLANTS>" & vbCrLf & "    <PROF>4</PROF>" & vbCrLf &
            "    <I_ITEM>" & vbCrLf & "        <QL>200</QL>" & vbCrLf & "        <FADED>Nano Pool</FADED>" & vbCrLf & "        <SHINY>Strength</SHINY>" & vbCrLf & "    </I_ITEM>" & vbCrLf &
            "    <S_ITEM>" & vbCrLf & "        <NAME>Head Symbiant, Artillery Unit Alpha (QL150)</NAME>" & vbCrLf & "    </S_ITEM>" & vbCrLf & items &
            "    <SHOPPING>" & vbCrLf & String.Concat(Enumerable.Repeat("        <STATUS>NNN</STATUS>" & vbCrLf, 13)) & "    </SHOPPING>" & vbCrLf & "</IMPLANTS>" & vbCrLf)

        loadXML(f)

        ' PROF 4 selects profession index 4.
        Assert.Equal(4, objFrmMain.cmbProfession.SelectedIndex)
        Assert.Equal("Strength", impA(0).ShinyCluster)
        Assert.Equal("Nano Pool", impA(0).FadedCluster)
        Assert.Equal("Head Symbiant, Artillery Unit Alpha (QL150)", impA(1).SymbiantOrSpirit)
    End Sub

    <Fact>
    Public Sub ImportMatrix_SetsClustersAndSymbiants()
        Dim f = Path.Combine(home, "layout.mtx")
        ' The test expects ClusterID 7, in the Bright slot of the Eye at QL 120, to become Pistol
        ' in slot 0, and symbiant ID 3 at LocationID 2 to become the head symbiant.
        File.WriteAllText(f, "<Matrix><ProfessionID>2</ProfessionID>" &
            "<ClusterList><ClusterID>7</ClusterID><Implant>Eye</Implant><QL>120</QL><SlotType>Bright</SlotType></ClusterList>" &
            "<SymbiantList><ID>3</ID><QL>150</QL><LocationID>2</LocationID></SymbiantList></Matrix>")

        loadIMatrixXML(f)

        Assert.Equal(2, objFrmMain.cmbProfession.SelectedIndex)
        Assert.Equal(120, impA(0).QL)
        Assert.Equal("Pistol", impA(0).BrightCluster)
        Assert.Equal("Head Symbiant, Artillery Unit Alpha (QL150)", impA(1).SymbiantOrSpirit)
    End Sub

    <Fact>
    Public Sub SetElement_TakesTheEyeSlotOfAnAlienEyeProfessionToTheTypeSet()
        Const eyeSymbiant = "Eye Symbiant, Artillery Unit Alpha (QL150)"
        ' Choosing a cluster on a slot that holds a symbiant makes it an implant slot, as the
        ' asserts below show.
        impA(0).setElement("", eyeSymbiant)
        impA(0).setElement("Shiny", "Agility")
        Assert.Equal("I", impA(0).SorI)
        Assert.Equal("Agility", impA(0).ShinyCluster)

        ' After the EOE choice, picking the symbiant again makes slot 0 a symbiant slot.
        impA(0).setElement("EOE", "")
        impA(0).setElement("", eyeSymbiant)
        Assert.Equal("S", impA(0).SorI)
        Assert.Equal(eyeSymbiant, impA(0).SymbiantOrSpirit)
        ' The symbiant's bonuses are listed without a doBuild call.
        Assert.NotEmpty(Benefits())

        ' Choosing the placeholder again drops the symbiant's bonuses and its tooltip.
        impA(0).cmbSymbSpirit.SelectedIndex = 0
        Assert.Empty(Benefits())
        Assert.Equal("", impA(0).ttHover.GetToolTip(impA(0).cmbSymbSpirit))
    End Sub

    <Fact>
    Public Sub SaveAsAOSkills_WritesTheBuiltBonuses()
        ' Slot 0 at QL 300 with the EOE choice, plus a head bright Max Health at QL 200, lead to
        ' the export's Pistol 80 and HP 360.
        impA(0).QL = 300
        impA(0).setElement("EOE", "")
        impA(1).QL = 200
        impA(1).setElement("Bright", "Max Health")
        doBuild()
        Dim f = Path.Combine(home, "layout.imps")

        ' The test builds before exporting, since the export holds the built bonuses.
        saveAOSkillsXML(f)

        Dim doc As New XmlDocument
        doc.Load(f)
        Assert.Equal("80", doc.SelectSingleNode("/IMP/SKILL[@NAME='Pistol']/IMP").InnerText)
        Assert.Equal("360", doc.SelectSingleNode("/IMP/HP/IMP").InnerText)
    End Sub

    <Fact>
    Public Sub Suggest_ListsClustersThatKeepThePreferredAbility()
        impA(1).setElement("Shiny", "Intelligence")
        ' Button.PerformClick does nothing when the button cannot be selected, so its tab page is
        ' brought to the front first; the same holds for cmdSet below.
        objFrmMain.tcMain.SelectedTab = objFrmMain.tpSuggest
        objFrmMain.chkSuggestSta.Checked = True
        objFrmMain.chkSuggestPsy.Checked = True
        objFrmMain.cmdSuggest.PerformClick()

        ' Only the head's suggestions are checked. Each must give Stamina or Psychic in column 3,
        ' and none may be Shiny, because Intelligence takes the head's shiny slot.
        Dim rows = objFrmMain.lvSuggest.Items.Cast(Of Windows.Forms.ListViewItem)().Where(Function(r) r.Text = "Head").ToList()
        Assert.NotEmpty(rows)
        Assert.All(rows, Sub(r) Assert.Contains(r.SubItems(3).Text, {"Stamina", "Psychic"}))
        Assert.DoesNotContain(rows, Function(r) r.SubItems(1).Text = "Shiny")
    End Sub

    <Fact>
    Public Sub Find_ThenSetAndBuild_KeepsEmptySymbiantSlots()
        impA(1).setElement("", Empty)
        ' Choosing an entry in the find box runs the search, and the placeholder in slot 1 must
        ' survive it.
        objFrmMain.cmbFind.SelectedItem = "Pistol"

        Assert.Equal(Empty, impA(1).SymbiantOrSpirit)
        objFrmMain.tcMain.SelectedTab = objFrmMain.tpImplants
        ' After Set and the build, the eye carries Pistol in its bright slot.
        objFrmMain.cmdSet.PerformClick()
        doBuild()
        Assert.Equal("Pistol", impA(0).BrightCluster)
    End Sub

    <Fact>
    Public Sub ShoppingList_PrintsAndSortsAClusterThatTwoSlotsNeed()
        ' Slots 8 and 3 both need a shiny Max Health at QL 200, so the shopping list has one
        ' cluster needed twice.
        impA(8).QL = 200
        impA(8).setElement("Shiny", "Max Health")
        impA(3).QL = 200
        impA(3).setElement("Shiny", "Max Health")
        ' The print and label handlers are private, so they are called through reflection.
        Dim flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance

        Using page As New Drawing.Bitmap(850, 1100), g = Drawing.Graphics.FromImage(page)
            ' Prints one page onto an 850 by 1100 bitmap with 50-pixel margins, so no printer is
            ' involved.
            GetType(frmMain).GetMethod("sePrintDocument_PrintPage", flags).Invoke(objFrmMain, {Nothing, New Drawing.Printing.PrintPageEventArgs(g, New Drawing.Rectangle(50, 50, 750, 1000), New Drawing.Rectangle(0, 0, 850, 1100), Nothing)})
        End Using
        GetType(frmMain).GetMethod("lblShiny_Click", flags).Invoke(objFrmMain, {Nothing, EventArgs.Empty})

        ' After sorting by shiny, all 13 shopping panels sit at different heights.
        Assert.Equal(13, Enumerable.Range(0, 13).Select(Function(i) shopA(i).Top).Distinct().Count())
    End Sub

    ' Answers the save dialog with the file name already set on it.
    Private Shared Sub PressSave(sender As Object, e As EventArgs)
        ' Looks in every open form but the main window for a button labelled Save, ignoring the &
        ' accelerator marker. It clicks the first one found and stops.
        For Each f In Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form)().ToList()
            If f IsNot objFrmMain Then
                For Each c In f.Controls.OfType(Of Windows.Forms.Button)().ToList()
                    If c.Text.Replace("&", "") = "Save" Then c.PerformClick() : Return
                Next
            End If
        Next
    End Sub

    <Fact>
    Public Sub OpenNewAndSaveAsAOSkills_LeaveNoEarlierStateBehind()
        impA(0).QL = 100
        impA(0).setElement("Shiny", "Agility")
        Dim layout = Path.Combine(home, "eye.ih"), export = Path.Combine(home, "eye.imps")
        ' The saved layout has slot 0 as an Agility implant, and opening it after the change must
        ' bring that back.
        saveXML(layout)
        impA(0).setElement("EOE", "")
        loadXML(layout)
        Assert.Equal("I", impA(0).SorI)
        Assert.Equal("Agility", impA(0).ShinyCluster)

        ' The export leaves Save writing the layout to its own file.
        currentFile = layout
        ' Built first, since the export holds the built bonuses. currentFile, set above, is where
        ' Save writes the layout.
        doBuild()
        objFrmMain.fdSaveAOSkills.FileName = export
        ' The timer answers the save dialog that the menu item opens.
        Using answer As New Windows.Forms.Timer With {.Interval = 200, .Enabled = True}
            AddHandler answer.Tick, AddressOf PressSave
            objFrmMain.miSaveAsAOSkills.PerformClick()
        End Using
        Dim exported = File.ReadAllText(export)
        objFrmMain.miSave.PerformClick()
        ' Had Save written the layout into the export file, its content would differ here.
        Assert.Equal(exported, File.ReadAllText(export))

        ' After New, Save does not write the empty layout over the last file.
        Dim saved = File.ReadAllText(layout)
        ' New clears the layout, and the Save that follows must not write it over the layout file.
        objFrmMain.miNew.PerformClick()
        objFrmMain.miSave.PerformClick()
        Assert.Equal(saved, File.ReadAllText(layout))
    End Sub
End Class
