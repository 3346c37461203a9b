Imports System.Threading
Imports System.Xml

' Starts the program through modMain.Main on its own window thread, in a home folder holding the
' item database made from the same SQL text and the program's data files. Tests run their steps on
' that thread.
Public Class AOSkillsFixture
    Implements IDisposable
    ''' <summary>
    ''' A fresh temp folder for each fixture; the N format writes the GUID as 32 hex digits with no
    ''' hyphens, so it makes a plain folder name.
    ''' </summary>
    Public ReadOnly Home As String = Path.Combine(Path.GetTempPath(), "aos_" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' Main runs on this thread for the fixture's whole lifetime; as a background thread it cannot
    ''' keep the test process alive if Main has not returned when Join gives up.
    ''' </summary>
    Private ReadOnly ui As New Thread(AddressOf Main) With {.IsBackground = True}

    Public Sub New()
        Directory.CreateDirectory(Home)
        ' Opening the connection creates aoitems.db in Home, the folder the program is moved into
        ' below.
        Using c As New Data.SQLite.SQLiteConnection("Data Source=" & Path.Combine(Home, "aoitems.db"))
            c.Open()
            Using cmd = c.CreateCommand()
                ' Beside the sample rows: a benefit and a buff that add Heal Delta, and an implant
                ' with a QL the helper table has no column for.
                Dim desc = "'This Head Implant: Stamina, Empty, Empty contains 3 augmentation(s).'||char(13)||char(10)||'Faded NanoCluster: Empty'||char(13)||char(10)||'Bright NanoCluster: Empty'||char(13)||char(10)||'Shining NanoCluster: Stamina'"
                ' The script is read from the test run's folder, since ChDir has not run yet, and
                ' runs with the extra rows in one batch. The 7 on item 400001 matches the rise in
                ' Heal Delta that StatBonuses_OfBenefitsAndBuffsAreCountedOnce expects from the
                ' sample buff. The two implants share a name and a description and differ in the
                ' third column, 1 and 150.
                cmd.CommandText = File.ReadAllText("aoitems.sql") &
                    "INSERT INTO tblItemEffects VALUES (500101,0,53,2,1,343,3),(500102,0,53,2,1,343,30),(400001,0,53,2,1,343,7);" &
                    "INSERT INTO tblAO VALUES (299001,'Head Implant: Stamina, Empty, Empty',1,'Implant',1201,1,515,4," & desc & "),(299002,'Head Implant: Stamina, Empty, Empty',150,'Implant',1201,1,515,4," & desc & ");" &
                    "INSERT INTO tblItemReqs VALUES (299001,0,6,124,11,0,0),(299002,0,6,124,700,0,0);"
                cmd.ExecuteNonQuery()
            End Using
        End Using
        ' File.Copy creates no folders, so icons must exist before the icon files, which are
        ' listed with their relative icons path, are copied under Home.
        Directory.CreateDirectory(Path.Combine(Home, "icons"))
        For Each f In {"perks_with_actions.csv", "aoskills_prefs.xml", "default.png"}.Concat(Directory.GetFiles("icons"))
            File.Copy(f, Path.Combine(Home, f))
        Next
        ' Moved only after the copies, whose source paths are relative to the test run's folder;
        ' from here on the program, and every relative path in the tests, resolves in Home.
        ChDir(Home)
        ' Windows Forms needs a single-threaded apartment on the thread that runs its message
        ' loop.
        ui.SetApartmentState(ApartmentState.STA)
        ui.Start()
        Dim waited = 0
        ' Polls every 100 ms for at most 600 rounds, about a minute, until the main form exists,
        ' has a window handle so Invoke can reach it, and initApp has gone false. On a timeout the
        ' constructor returns anyway.
        While (fmMain Is Nothing OrElse Not fmMain.IsHandleCreated OrElse initApp) And waited < 600
            Thread.Sleep(100)
            waited += 1
        End While
    End Sub

    ' Closes the main window as a user would after saving, so Main returns.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Invoke runs the close on the window thread, which is the thread that owns the form.
        fmMain.Invoke(Sub()
                          hasChanges = False
                          fmMain.Close()
                      End Sub)
        ' Waits up to 30 seconds for Main to return; Dispose finishes either way.
        ui.Join(30000)
    End Sub
End Class

''' <summary>
''' xUnit builds one fixture, and so one running program, for all tests in this class, and a new
''' instance of this class for each test. State left by one test is therefore seen by the next
''' unless it is reset.
''' </summary>
Public Class AOSkillsTests
    Implements IClassFixture(Of AOSkillsFixture)

    Private ReadOnly home As String

    Public Sub New(fixture As AOSkillsFixture)
        home = fixture.Home
        ' Clears the character before each test, since the program and its globals outlive every
        ' single test.
        Run(Sub() ResetChar())
    End Sub

    ''' <summary>
    ''' Control.Invoke blocks until the action has run on the window thread and rethrows any
    ''' exception it raised, so an assertion that fails inside Run fails the calling test.
    ''' </summary>
    Private Shared Sub Run(action As Action)
        fmMain.Invoke(action)
    End Sub

    ''' <summary>
    ''' Puts a test file in Home and returns its full path for the load routines.
    ''' </summary>
    Private Function Write(name As String, text As String) As String
        Dim f = Path.Combine(home, name)
        File.WriteAllText(f, text)
        Return f
    End Function

    ' A character with something in every part the character file holds.
    Private Shared Sub BuildCharacter()
        fmMain.NudLevelValue = 60
        fmMain.ProfIndex = 0
        fmMain.BreedIndex = 1
        attrCA(0).Improvement = 20
        skillsCA(22).Improvement = 100
        AddPerk(SLPerks, GetPerkIndex(SLPerks, "Sample Gunslinger", 1))
        AddPerk(SLPerks, GetPerkIndex(SLPerks, "Sample Gunslinger", 2))
        ConfigurePerks()
        fmBuff.SetBuffs(New ArrayList From {"Sample Composite Attribute Boost"})
        fmBene.SetBenefits(New ArrayList From {"Swimming Pool @ QL100"})
        ' Slot 6 gets the sample pistol at QL 50, given by its low and high item IDs, and
        ' UpdateStats takes it in before the implants are filled.
        fmPDoll.Equipment(6).SetItem(300001, 300002, 50)
        UpdateStats(0)
        impA(1).setElement("Shiny", "Sense")
        impA(1).setElement("Bright", "Treatment")
        impA(1).setElement("Faded", "Pistol")
        ' QL is set only after the three clusters are chosen, to the highest QL the implant then
        ' allows.
        impA(1).QL = impA(1).MaxQL
        ' An empty element name with a symbiant string fills slot 9 with that symbiant.
        impA(9).setElement("", "Right Hand Symbiant, Control Unit Alpha (QL150)")
    End Sub

    <Fact>
    Public Sub SaveAndOpen_CharacterComesBackUnchanged()
        ' first holds the built character; second holds the same character after a reset and a
        ' reload.
        Dim first = Path.Combine(home, "first.xml"), second = Path.Combine(home, "second.xml")
        Dim pistol = 0
        Run(Sub()
                BuildCharacter()
                ' Kept so the reloaded skill 22 can be compared on the window thread at the end.
                pistol = CInt(skillsCA(22).Value)
                saveDataNew(first)
                ResetChar()
                loadDataNew(first)
                saveDataNew(second)
            End Sub)

        ' Byte-for-byte equal files mean a load followed by a save loses nothing and adds nothing.
        Assert.Equal(File.ReadAllText(first), File.ReadAllText(second))
        Dim doc As New XmlDocument
        doc.Load(second)
        Assert.Equal("Sense", doc.SelectSingleNode("/CHAR/IMPLANTS/IMPLANT[@ID='1']/@SHINY").Value)
        Assert.Equal(2, doc.SelectNodes("/CHAR/PERKS/PERK").Count)
        ' The benefit was set by its short name but is written under its longer name.
        Assert.Equal("Swimming Pool Body Dev @ QL100", doc.SelectSingleNode("/CHAR/BENEFITS/BENEFITNAME").InnerText)
        Run(Sub() Assert.Equal(pistol, CInt(skillsCA(22).Value)))
    End Sub

    <Fact>
    Public Sub SaveAndOpen_KeepsAProfessionsSymbiantWhenThatProfessionIsAlreadySelected()
        Dim soldier = "Eye Symbiant, Artillery Unit Alpha (QL150)"
        Dim f = Write("soldier.xml", "<CHAR><LEVEL>60</LEVEL><ALIENTITLE>0</ALIENTITLE><PROF>12</PROF><BREED>0</BREED>" &
            "<IMPLANTS><IMPLANT ID=""0"" QL=""150"" TYPE=""S"" SYMB=""" & soldier & """ /></IMPLANTS></CHAR>")
        Run(Sub()
                ' The profession is selected before loading a file with that same profession and
                ' its eye symbiant in slot 0; the symbiant must survive the load.
                fmMain.ProfIndex = 12
                loadDataNew(f)
                Assert.Equal(soldier, impA(0).SymbiantOrSpirit)
            End Sub)
    End Sub

    <Fact>
    Public Sub Open_ReadsTheCharacterFileCharacterParserWrites()
        ' Beside the filled parts, the file carries an XML declaration, an ALIENTITLE, an empty
        ' BUFFS element, an equipment slot with zero IDs and an EMPTY symbiant; the asserts check
        ' that each filled part arrives.
        Dim f = Write("character_x.xml", "<?xml version=""1.0"" encoding=""utf-8"" standalone=""yes""?><CHAR><LEVEL>100</LEVEL><ALIENTITLE>2</ALIENTITLE><PROF>0</PROF><BREED>0</BREED>" &
            "<ATTR ID=""0"" NAME=""Strength""><IP>40</IP></ATTR><SKILL ID=""22"" NAME=""Pistol""><IP>5</IP></SKILL>" &
            "<PERKS><PERK NAME=""Sample Gunslinger"" NUM=""1"" /><PERK NAME=""Sample Gunslinger"" NUM=""2"" /></PERKS><AIPERKS><AIPERK NAME=""Alien Technology Expertise"" NUM=""1"" /></AIPERKS>" &
            "<RESEARCH><LEPERK NAME=""Sample Research Pistol"" NUM=""1"" /></RESEARCH><BUFFS /><BENEFITS><BENEFITNAME>Swimming Pool @ QL100</BENEFITNAME></BENEFITS>" &
            "<EQUIPMENT><SLOT ID=""6"" LO_AOID=""300001"" HI_AOID=""300002"" QL=""100"" /><SLOT ID=""7"" LO_AOID=""0"" HI_AOID=""0"" QL=""0"" /></EQUIPMENT>" &
            "<IMPLANTS><IMPLANT ID=""0"" QL=""0"" TYPE=""S"" SYMB=""EMPTY (QL0)"" /><IMPLANT ID=""1"" QL=""100"" TYPE=""I"" SHINY=""Sense"" BRIGHT=""Treatment"" FADED=""Pistol"" />" &
            "<IMPLANT ID=""9"" QL=""150"" TYPE=""S"" SYMB=""Right Hand Symbiant, Control Unit Alpha (QL150)"" /></IMPLANTS></CHAR>")

        Run(Sub()
                loadDataNew(f)
                Assert.Equal(100, fmMain.NudLevelValue)
                Assert.Equal(40, attrCA(0).Improvement)
                Assert.Equal(5, skillsCA(22).Improvement)
                Assert.Equal(2, CountSelectedPerks(SLPerks, "Sample Gunslinger"))
                Assert.Equal(1, CountAllSelectedPerks(AIPerks))
                Assert.Equal(1, CountAllSelectedPerks(LEPerks))
                Assert.Equal(300001, fmPDoll.Equipment(6).LO_AOID)
                Assert.Equal("Sense", impA(1).ShinyCluster)
                Assert.Equal("Right Hand Symbiant, Control Unit Alpha (QL150)", impA(9).SymbiantOrSpirit)
                ' The perks, the pistol and the pool all add to the skills.
                Assert.True(skillsCA(22).Perk > 0)
                Assert.True(skillsCA(22).Other > 0)
                Assert.True(skillsCA(0).Misc > 0)
            End Sub)
    End Sub

    <Fact>
    Public Sub OpenRawData_TakesTheTrainedPartOfAbsoluteValues()
        ' Raw data uses AILEVEL, and each SLOT also carries the item's name as text; the IP values
        ' 100 and 10 are expected back as the Unbuffed totals.
        Dim f = Write("data_x.xml", "<CHAR><LEVEL>50</LEVEL><AILEVEL>0</AILEVEL><PROF>12</PROF><BREED>3</BREED>" &
            "<ATTR ID=""0"" NAME=""Strength""><IP>100</IP></ATTR><SKILL ID=""22"" NAME=""Pistol""><IP>10</IP></SKILL>" &
            "<EQUIPMENT><SLOT ID=""6"" QL=""80"" LO_AOID=""300001"" HI_AOID=""300002"">Sample Pistol</SLOT><SLOT ID=""18"" QL=""0"" LO_AOID=""0"" HI_AOID=""0"">EMPTY</SLOT></EQUIPMENT><IMPLANTS /></CHAR>")

        Run(Sub()
                loadRawData(f)
                Assert.Equal(80, fmPDoll.Equipment(6).QL)
                Assert.Equal(12, fmMain.ProfIndex)
                Assert.Equal(100, attrCA(0).Unbuffed)
                Assert.Equal(10, skillsCA(22).Unbuffed)
            End Sub)

        ' Save after the import goes through Save As (cancelled here), not over the raw data
        ' or the character file opened before it.
        Dim character = Path.Combine(home, "opened.xml")
        Run(Sub()
                saveDataNew(character)
                ' Cleared so the opens below run with no pending edits from the save above.
                hasChanges = False
                fmMain.fdOpen.FileName = character
                ' The character file is opened first, then the raw data, so either file could
                ' become Save's target.
                Answer(AddressOf fmMain.meOpen.PerformClick, "Open")
                fmMain.fdOpenRawData.FileName = f
                Answer(AddressOf fmMain.meOpenRawData.PerformClick, "Open")
            End Sub)
        ' Both files are read before Save, so a write to either one shows up as a difference.
        Dim raw = File.ReadAllText(f), opened = File.ReadAllText(character)
        Run(Sub() Answer(AddressOf fmMain.meSave.PerformClick, "Cancel"))
        Assert.Equal(raw, File.ReadAllText(f))
        Assert.Equal(opened, File.ReadAllText(character))
    End Sub

    ' Clicks the menu item and presses the named button of the dialog it opens.
    Private Shared Sub Answer(click As Action, button As String)
        ' The timer ticks on the window thread. click() opens a modal dialog whose message loop
        ' keeps the ticks coming, so the handler runs while the dialog waits for input.
        Using timer As New Windows.Forms.Timer With {.Interval = 200, .Enabled = True}
            AddHandler timer.Tick, Sub()
                                       ' Looks only at buttons placed directly on each open form
                                       ' other than the main one.
                                       For Each c In Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form)().Except({fmMain}).SelectMany(Function(d) d.Controls.OfType(Of Windows.Forms.Button)()).ToList()
                                           ' Accelerator ampersands are dropped before comparing,
                                           ' so &Open matches Open; the first match is pressed and
                                           ' the handler stops.
                                           If c.Text.Replace("&", "") = button Then c.PerformClick() : Return
                                       Next
                                   End Sub
            ' Using disposes the timer once click returns after the dialog closes, so it stops
            ' ticking.
            click()
        End Using
    End Sub

    <Fact>
    Public Sub PerksSaveAndLoad_RestoreTheSelection()
        Dim f = Path.Combine(home, "x.perk")
        Run(Sub()
                fmMain.NudLevelValue = 60
                AddPerk(SLPerks, GetPerkIndex(SLPerks, "Sample Gunslinger", 1))
                AddPerk(LEPerks, GetPerkIndex(LEPerks, "Sample Research Pistol", 1))
                ' The selection is saved, cleared, then read back from the file alone.
                saveData_Perk(f)
                ClearPerks()
                loadData_Perk(f)
                Assert.Equal(1, CountSelectedPerks(SLPerks, "Sample Gunslinger"))
                Assert.Equal(1, CountAllSelectedPerks(LEPerks))
                Assert.Equal(60, fmMain.NudLevelValue)
            End Sub)
        ' Research perks are written as RESEARCH elements with the rank as text.
        Assert.Contains("<RESEARCH NAME=""Sample Research Pistol"">1</RESEARCH>", File.ReadAllText(f))
    End Sub

    <Fact>
    Public Sub OrgBenefits_LoadShortNamesAndSaveThemBack()
        ' Org files name benefits by their short names, with QL and ID attributes.
        Dim f = Write("orginfo_x.org", "<ORGBENEFIT><ITEM QL=""100"" NAME=""Swimming Pool"" ID=""5"" /><ITEM QL=""150"" NAME=""Guardian Conductor of Will"" ID=""52"" /></ORGBENEFIT>")
        Dim saved = Path.Combine(home, "saved.org")
        Run(Sub()
                loadData_Misc(f)
                Assert.Equal(2, fmBene.lstSelected.Items.Count)
                ' A rise in attribute 5's Misc shows that a loaded benefit took effect.
                Assert.True(attrCA(5).Misc > 0)
                saveData_Misc(saved)
            End Sub)
        ' Swimming Pool is written back under its long name; Guardian Conductor of Will keeps its
        ' name and its QL of 150.
        Assert.Contains("NAME=""Swimming Pool Body Dev""", File.ReadAllText(saved))
        Assert.Contains("QL=""150"" NAME=""Guardian Conductor of Will""", File.ReadAllText(saved))
    End Sub

    <Fact>
    Public Sub LevelChanges_DoNotPileUpOrgBenefits()
        Run(Sub()
                fmBene.SetBenefits(New ArrayList From {"Swimming Pool @ QL100"})
                Dim bodyDev = skillsCA(0).Misc
                ' Two level changes in a row must leave skill 0's benefit bonus where it was, not
                ' add it again.
                fmMain.NudLevelValue = 20
                fmMain.NudLevelValue = 30
                Assert.True(bodyDev > 0)
                Assert.Equal(bodyDev, skillsCA(0).Misc)
            End Sub)
    End Sub

    <Fact>
    Public Sub PaperDoll_LeavesTheSelectedSlotsItemOutOfItsRequirements()
        Run(Sub()
                fmPDoll.Equipment(6).SetItem(300001, 300002, 200)
                fmPDoll.Equipment(1).SetItem(300011, 300012, 200)
                UpdateStats(0)
                ' pbSlot_Click is private, so it is called through reflection with no sender and
                ' empty event data, as a click on slot 6 would call it.
                Dim click = GetType(frmPaperDoll).Assembly.GetType("AOSkills.aosEquipSlot").GetMethod("pbSlot_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                click.Invoke(fmPDoll.Equipment(6), {Nothing, EventArgs.Empty})
                ' The pistol in WEAPON_R is left out; the HUD in HUD2 still counts.
                Assert.Equal(0, combinedSkillMods(22, 0))
                Assert.True(combinedSkillMods(64, 0) > 0)
            End Sub)
    End Sub

    <Fact>
    Public Sub CyborgImplants_OnlyOnSlotsThatHaveOne()
        ' For each of the 13 slots, a slot is accepted exactly when its first ID row is nonzero.
        For slot = 0 To 12
            Assert.Equal(CyborgImplantAOID(0, slot) <> 0, checkSlotCyborgImplant(slot))
        Next
        Run(Sub()
                ' Slot 12 is refused by checkSlotCyborgImplant, so asking for the cyborg type
                ' there must leave the implant's type unchanged even with breed 3 selected.
                fmMain.BreedIndex = 3
                impA(12).setElement("", SEL_STRING)
                impA(12).setType("C")
                Assert.NotEqual("C", impA(12).SorI)
            End Sub)
    End Sub

    <Fact>
    Public Sub Rules_IPCostPerkPointsAndRequirements()
        ' Worked values for the arguments 47 and 205: 4 and 25.
        Assert.Equal(4, GetNumberOfSLPerks(47))
        Assert.Equal(25, GetNumberOfSLPerks(205))
        Run(Sub()
                ' Trained points are charged against the level's pool; above the cap they are cut back.
                fmMain.BreedIndex = 0
                attrCA(0).Improvement = 2
                recalcIP()
                ' With breed 0, raising attribute 0 by 2 leaves the label showing the level-1 pool
                ' minus the cost of those 2 points.
                Assert.Equal(CStr(calcIP(1) - calcTotalAttrCost(2, 0, 0)), fmMain.LblIPText)
                attrCA(0).Improvement = 50
                recalcIP()
                Assert.Equal(attrCap(1, 0, 0), attrCA(0).Improvement)

                fmMain.ProfIndex = 12
                fmMain.NudLevelValue = 10
                ' Level must be above the value; a profession entry passes when any one matches.
                Assert.True(compareReqToChar(New Integer(,) {{54, 60, 60}, {9, 1, 6}, {0, 0, 0}}))
                Assert.False(compareReqToChar(New Integer(,) {{54}, {10}, {0}}))
                Assert.False(compareReqToChar(New Integer(,) {{60}, {6}, {0}}))
                ' Pistol (112) must exceed the value, counting the trained part.
                skillsCA(22).Improvement = 10
                Dim pistol = CInt(skillsCA(22).NakedValue)
                ' NakedValue minus one passes and NakedValue itself fails, the same strict
                ' comparison.
                Assert.True(compareReqToChar(New Integer(,) {{112}, {pistol - 1}, {0}}))
                Assert.False(compareReqToChar(New Integer(,) {{112}, {pistol}, {0}}))
            End Sub)
    End Sub
    <Fact>
    Public Sub Preferences_KeepTheCheckReqsOfConfiguratorsNotShownThisSession()
        ' Rewrites the copy in Home, now the working folder, with every True turned to False, so
        ' the stored check_reqs read False.
        File.WriteAllText("aoskills_prefs.xml", File.ReadAllText("aoskills_prefs.xml").Replace("True", "False"))
        Run(Sub()
                LoadWindowsData()
                fmPDollShown = False
                fmImplantShown = False
                ' With both configurator windows marked not shown, the save must keep the stored
                ' False values rather than write the in-memory ones.
                SaveWindowData()
                check_reqs = {True, True}
                LoadWindowsData()
                Assert.Equal({False, False}, check_reqs)
                ' Restored because later tests share this program.
                check_reqs = {True, True}
            End Sub)
    End Sub

    <Fact>
    Public Sub Logging_WritesToTheLogsFolderBesideTheProgram()
        ' The log goes to a logs folder beside the program's assembly, not to Home, so that folder
        ' is created there first.
        Dim logs = Path.Combine(Path.GetDirectoryName(GetType(frmMain).Assembly.Location), "logs")
        Directory.CreateDirectory(logs)
        Run(Sub()
                fmMain.meLoggingToggle.PerformClick()
                fmPDoll.Reset()
                fmMain.meLoggingToggle.PerformClick()
            End Sub)
        Dim text = File.ReadAllText(Path.Combine(logs, "unknown.log"))
        ' unknown is the character name shown in the header line when none is set.
        Assert.Contains("| Character : unknown at 1", text)
        Assert.Contains("ALL RESET", text)
    End Sub

    <Fact>
    Public Sub Logging_RecordsLevelPerkAndSkillChangesAsTheyHappen()
        Dim log = Path.Combine(Path.GetDirectoryName(GetType(frmMain).Assembly.Location), "logs", "unknown.log")
        Directory.CreateDirectory(Path.GetDirectoryName(log))
        ' Only text added after this offset belongs to this test, since the file may already hold
        ' earlier entries.
        Dim start = If(File.Exists(log), New FileInfo(log).Length, 0)
        Run(Sub()
                fmMain.meLoggingToggle.PerformClick()
                ' At level 1 there is no perk point, so the perk is refused and nothing is logged.
                fmMain.lstPerks.SelectedIndex = fmMain.lstPerks.FindString("Sample Gunslinger")
                ' The refusal shows a message box, and Answer presses its OK.
                Answer(Sub() perkCA.Item(0).chkControl.Checked = True, "OK")
                Assert.Equal(0, CountAllSelectedPerks(SLPerks))
                fmMain.NudLevelValue = 50
                fmMain.lstPerks.SelectedIndex = fmMain.lstPerks.FindString("Sample Gunslinger")
                ' Checking the fourth box at level 50 must log ranks 1 and 4 turning on, and no
                ' rank turning off.
                perkCA.Item(3).chkControl.Checked = True
                ' Raising attribute 0 through its control must log a CHANGED SKILL line.
                attrCA(0).nudBasicSkill.Value += 3
            End Sub)
        ' Read while logging is still on, as after File > Exit, which ends without closing it.
        Dim text As String
        ' FileShare.ReadWrite lets the file open while the program still holds it for writing.
        Using r As New StreamReader(New FileStream(log, FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
            r.BaseStream.Position = start
            text = r.ReadToEnd()
        End Using
        Run(Sub() fmMain.meLoggingToggle.PerformClick())
        Assert.Contains("Changed Level from 1 to 50", text)
        Assert.Contains("CHANGED PERK Sample Gunslinger 1 from False to True", text)
        Assert.Contains("CHANGED PERK Sample Gunslinger 4 from False to True", text)
        Assert.DoesNotContain("aosPerkCheckbox", text)
        Assert.DoesNotContain("from True to False", text)
        Assert.Contains("CHANGED SKILL", text)
    End Sub

    <Fact>
    Public Sub ManageBuffs_AddingAndRemovingRecalculatesTrickleDownAndHealth()
        Run(Sub()
                Dim health = hpCA.Value, trickle = skillsCA(0).TrickleDown
                fmMain.meManageBuffs.PerformClick()
                ' The buff is listed under only some selector entries, so each entry is tried
                ' until the buff shows up.
                For p = 0 To fmBuff.cmbProfSelector.Items.Count - 1
                    fmBuff.cmbProfSelector.SelectedIndex = p
                    If fmBuff.lstAvailable.FindStringExact("Sample Composite Attribute Boost") >= 0 Then Exit For
                Next
                fmBuff.lstAvailable.SelectedIndex = fmBuff.lstAvailable.FindStringExact("Sample Composite Attribute Boost")
                fmBuff.cmdLoadBuff.PerformClick()
                Assert.True(skillsCA(0).TrickleDown > trickle)
                Assert.True(hpCA.Value > health)
                fmBuff.lstSelected.SelectedIndex = 0
                fmBuff.cmdUnloadBuff.PerformClick()
                ' Unloading must bring trickle-down and health back to exactly their starting
                ' values.
                Assert.Equal(trickle, skillsCA(0).TrickleDown)
                Assert.Equal(health, hpCA.Value)
            End Sub)
    End Sub

    <Fact>
    Public Sub StatBonuses_OfBenefitsAndBuffsAreCountedOnce()
        Run(Sub()
                ' Heal Delta is the tenth of the other stats.
                fmBene.SetBenefits(New ArrayList From {"Guardian Conductor of Will @ QL100"})
                Dim healDelta = CInt(statDSP(9).StatValue)
                fmMain.NudLevelValue = 20
                fmMain.NudLevelValue = 30
                Assert.True(healDelta > 0)
                Assert.Equal(healDelta, CInt(statDSP(9).StatValue))
                ' Rebuilt from the equipment, the stats take the benefits back on the next update.
                UpdateStats(0)
                fmMain.NudLevelValue = 40
                Assert.Equal(healDelta, CInt(statDSP(9).StatValue))

                ' The same buff set twice must add its 7 only once.
                fmBuff.SetBuffs(New ArrayList From {"Sample Composite Attribute Boost"})
                fmBuff.SetBuffs(New ArrayList From {"Sample Composite Attribute Boost"})
                Assert.Equal(healDelta + 7, CInt(statDSP(9).StatValue))
            End Sub)
    End Sub

    <Fact>
    Public Sub Perks_AlienTitleDropsPerksAboveItAndNamesAreListedWhole()
        Run(Sub()
                fmMain.NudLevelValue = 100
                fmMain.NudAlienTitleValue = 3
                AddPerk(AIPerks, GetPerkIndex(AIPerks, "Alien Technology Expertise", 1))
                AddPerk(AIPerks, GetPerkIndex(AIPerks, "Alien Technology Expertise", 2))
                ' Lowering the alien title from 3 to 1 must drop rank 2 and keep rank 1.
                fmMain.NudAlienTitleValue = 1
                Assert.Equal(1, CountSelectedPerks(AIPerks, "Alien Technology Expertise"))
            End Sub)
        Dim perks As New PerkArray
        ' One name starts with the other, and both must come back whole and in order.
        For Each name In {"Sample Gunslinger", "Sample Gun"}
            Dim p = perks.AddNewPerk(1, name, 1)
            ' Both perks get the same Prof and Breed strings, so they differ only in their names.
            p.Prof = "YYYYYYYYYYYYYY"
            p.Breed = "YYYY"
        Next
        Assert.Equal({"Sample Gunslinger", "Sample Gun"}, GetPerksByProfAndBreed(perks, 0, 0))
    End Sub

    <Fact>
    Public Sub Implants_LimitsFollowTheQLAndTheHelperTableKeepsEachRowsOwnIds()
        Run(Sub()
                impA(1).setElement("Shiny", "Sense")
                impA(1).MaxQL = 300
                impA(1).QL = 200
                ' Lowering MaxQL from 300 to 120, below the QL of 200, pulls the QL down to 120.
                impA(1).MaxQL = 120
                Assert.Equal(120, impA(1).QL)
            End Sub)
        Using c As New Data.SQLite.SQLiteConnection("Data Source=" & Path.Combine(home, "aoitems.db")), cmd = c.CreateCommand()
            c.Open()
            ' Sums three QL columns of the helper row whose first QL column holds implant 299001;
            ' SQLite returns the integer as a Long, hence 0L.
            cmd.CommandText = "SELECT aoid_ql200 + aoid_ql201 + aoid_ql300 FROM tblImplantHelper WHERE aoid_ql001 = 299001"
            Assert.Equal(0L, cmd.ExecuteScalar())
        End Using
    End Sub
End Class
