Option Strict On
Option Explicit On

Imports System.IO
Imports System.Data.SQLite
Imports System.Drawing.Printing

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private Sub SetPaths()
        fdOpen.InitialDirectory = home_dir & Path.DirectorySeparatorChar & "chars"
        fdSave.InitialDirectory = home_dir & Path.DirectorySeparatorChar & "chars"
        fdSaveBuff.InitialDirectory = home_dir & Path.DirectorySeparatorChar & "buffs"
        fdOpenImp.InitialDirectory = home_dir & Path.DirectorySeparatorChar & "implants"
        fdSaveImp.InitialDirectory = home_dir & Path.DirectorySeparatorChar & "implants"
        fdOpenEqu.InitialDirectory = home_dir & Path.DirectorySeparatorChar & "equipment"
        fdSaveEqu.InitialDirectory = home_dir & Path.DirectorySeparatorChar & "equipment"
        fdOpenPerk.InitialDirectory = home_dir & Path.DirectorySeparatorChar & "perks"
        fdSavePerk.InitialDirectory = home_dir & Path.DirectorySeparatorChar & "perks"
        fdOpenMisc.InitialDirectory = home_dir & Path.DirectorySeparatorChar & "org"      'Why is "misc" saved to "org"?
        fdSaveMisc.InitialDirectory = home_dir & Path.DirectorySeparatorChar & "org"      'Because it's organizations, Captain obvious...
        fdOpenRawData.InitialDirectory = home_dir & Path.DirectorySeparatorChar & "rawdata"
    End Sub

    'Property to set or get the selected breed index. Used by some of the "quick" functions to set a new breed.
    'The SeleccIndexChangedEvent handles the rest.
    Public Property BreedIndex As Integer
        Get
            Return cmbBreed.SelectedIndex
        End Get
        Set(ByVal value As Integer)
            cmbBreed.SelectedIndex = value
        End Set
    End Property

    'Property to set or get the selected profession index. Used by some of the "quick" functions to set a new profession.
    'The SeleccIndexChangedEvent handles the rest.
    Public Property ProfIndex As Integer
        Get
            Return cmbProf.SelectedIndex
        End Get
        Set(ByVal value As Integer)
            cmbProf.SelectedIndex = value
        End Set
    End Property

    'Property for the integer value of the level selection control
    Public Property NudLevelValue As Integer
        Get
            Return Convert.ToInt32(nudLevel.Value)
        End Get
        Set(ByVal value As Integer)
            ' NumericUpDown throws ArgumentOutOfRangeException if the value lies outside its
            ' Minimum and Maximum; the same applies to the alien title.
            nudLevel.Value = value
        End Set
    End Property

    'Property for the integer value of the alien title selection control
    Public Property NudAlienTitleValue As Integer
        Get
            Return Convert.ToInt32(nudAlienTitle.Value)
        End Get
        Set(ByVal value As Integer)
            nudAlienTitle.Value = value
        End Set
    End Property

    'Property for the LBlIP control
    Public Property LblIPText As String
        Get
            Return lblIP.Text
        End Get
        Set(ByVal value As String)
            lblIP.Text = value
        End Set
    End Property

    'This is used to set up the control positions and to hook up the name and event handler.
    'All controls are added dynamically to a panel located in a tab.
    'Arguments:     objCtrl     The control object, tho essentially a GroupBox with additional properties and
    '                           events.
    '               top_pos     The number of "slots" the control is pushed down from the top. This corresponds
    '                           to the number of the control (i.e. its top position), just not expressed as pixels.
    Private Sub SetupAOSControl(ByRef objCtrl As aosSkillAttrItem, ByVal top_pos As Integer)
        objCtrl.Height = 30
        ' Height must be set first because Top is counted in control heights. For example, slot 3
        ' lands 3 * 30 = 90 pixels below lblAbilitiesIP and its bottom margin.
        objCtrl.Top = lblAbilitiesIP.Top + lblAbilitiesIP.Height + lblAbilitiesIP.Margin.Bottom + top_pos * objCtrl.Height   'Pixel pos of the control
        objCtrl.Width = 720
        objCtrl.ChangeHandler = AddressOf aosHandler                'This hooks up the aosHandler to this control.
        ' AddHandler adds another subscription on every call, so this must run only once per
        ' control or showStatus fires more than once per click.
        AddHandler objCtrl.doStatus, AddressOf showStatus        'Handles clicking on the (?) button
    End Sub

    'This sets ups the first six controls (the attrs)
    Private Function SetupAttrs(ByRef objAttr As aosSkillAttrItem, ByVal idx As Integer) As Integer
        SetupAOSControl(objAttr, idx)                           'Setup controls
        ' Attributes start from the first breed's row, matching the breed index 0 chosen later in
        ' load.
        objAttr.BaseValue = breedInit(0, idx)  'Get the initial value            
        Return CInt(objAttr.Value)
    End Function

    'This sets ups the other controls (the skills) trickle down comes from an array argument passed
    '  to it, so the function knows which # to push into each control.
    Private Sub SetupSkills(ByRef objSkill As aosSkillAttrItem, ByVal top_pos As Integer, ByVal trickle As Integer)
        SetupAOSControl(objSkill, top_pos)               'Setup controls
        ' Every skill starts at BASE_SKILL whatever the breed or profession.
        objSkill.BaseValue = BASE_SKILL                 'Base value is 5

        objSkill.TrickleDown = trickle
    End Sub

    'This is used to set up the control positions and to hook up the name and event handler.
    Private Sub SetupAOSControl2(ByRef objCtrl2 As aosHPNPItem, ByVal top_pos As Integer, ByVal item_id As Integer)
        objCtrl2.Top = top_pos
        objCtrl2.Left = 4
        objCtrl2.Height = 30
        objCtrl2.Width = 624
        objCtrl2.ItemID = item_id
        objCtrl2.ChangeHandler = AddressOf aosHandler2
    End Sub

    'Handles On load for form
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer                                     'Generic index

        Dim objAttr As aosSkillAttrItem                      'AOS Control object to store the control we're going to add
        Dim tmp(5) As Integer                                'Array to hold the latest attr values.
        ' Both tables are indexed by skill number and must keep exactly 69 entries in the order of
        ' skillNames. This matches the NUM_SKILLS loops here, in the handlers and in printing.
        Dim tabpages() As TabPage = {tabSkills1, tabSkills1, tabSkills2, tabSkills3, tabSkills3, _
                tabSkills3, tabSkills7, tabSkills10, tabSkills2, tabSkills2, _
                tabSkills2, tabSkills2, tabSkills2, tabSkills2, tabSkills1, _
                tabSkills3, tabSkills2, tabSkills3, tabSkills5, tabSkills4, _
                tabSkills4, tabSkills4, tabSkills4, tabSkills4, tabSkills4, _
                tabSkills4, tabSkills4, tabSkills4, tabSkills5, tabSkills5, _
                tabSkills5, tabSkills5, tabSkills5, tabSkills4, tabSkills2, _
                tabSkills4, tabSkills2, tabSkills6, tabSkills1, tabSkills1, _
                tabSkills1, tabSkills1, tabSkills7, tabSkills9, tabSkills9, _
                tabSkills9, tabSkills9, tabSkills9, tabSkills9, tabSkills9, _
                tabSkills8, tabSkills9, tabSkills9, tabSkills6, tabSkills6, _
                tabSkills6, tabSkills6, tabSkills6, tabSkills6, tabSkills8, _
                tabSkills8, tabSkills8, tabSkills9, tabSkills8, tabSkills8, _
                tabSkills7, tabSkills7, tabSkills7, tabSkills10}    'The tabpage a control gets put into, one entry for each control
        Dim skilltrickle() As Integer = {0, 1, 6, 1, 3, 4, 4, 0, 0, 1, _
                2, 3, 4, 5, 6, 0, 7, 2, 5, 7, _
                8, 1, 0, 3, 2, 4, 5, 6, 0, 1, _
                2, 3, 4, 9, 8, 10, 9, 6, 3, 2, _
                4, 5, 3, 0, 1, 2, 4, 9, 5, 8, _
                2, 3, 6, 0, 1, 2, 5, 4, 3, 4, _
                5, 1, 7, 3, 0, 0, 1, 2, 1}          'The slot a control gets put into on its tabpage, one entry for each control

        Dim tmpForm As aosSplashScreen               'The splashscreen to show

        Me.Text = My.Application.Info.Title

        ' The list order must match profNames and breedNames. SelectedIndex is used directly as an
        ' index into those and into the breed tables.
        cmbProf.Items.Clear()
        For i = 0 To NUM_PROFS - 1                                      'Add the professions to the cmbProf dropdown
            cmbProf.Items.Add(profNames(i))
        Next

        cmbBreed.Items.Clear()
        For i = 0 To NUM_BREEDS - 1                                       'Add the breeds to cmbBreed
            cmbBreed.Items.Add(breedNames(i))
        Next

        tmpForm = New aosSplashScreen                        'Show the splash screen and wait while
        tmpForm.Show()                                       '  we work on initial setup
        ' Refresh paints the splash screen now. The setup below runs on the UI thread and would
        ' otherwise leave it blank.
        tmpForm.Refresh()

        'Initializes implants
        fmImplant.initFrmImplants()

        attrCA = New aosSkillAttrItemArray

        For i = 0 To NUM_ATTRS - 1                                       'Initialize the attributes. Same for both classes.
            objAttr = attrCA.AddNewNUD(tabAttr, attrNames(i), i)            'Create a new aosSkillAttrItem and add it to the array.
            tmp(i) = SetupAttrs(objAttr, i)                           'Call the function to setup and return the base value
        Next

        skillsCA = New aosSkillAttrItemArray                 'Initialize the skills and others.

        'Creates a new aosSkillAttrItem and add it to the array.
        For i = 0 To NUM_SKILLS - 1
            ' Skills are numbered 100 to 168, apart from the 0 to 5 used for attributes and the
            ' 200 and 201 given to hit and nano points.
            objAttr = skillsCA.AddNewNUD(tabpages(i), skillNames(i), 100 + i)
            ' skilltrickle(i) fills the top_pos parameter, the slot on the tab page, and
            ' calcTrickleDown supplies the trickle value. So tmp must already hold all six
            ' attribute values from the loop above.
            SetupSkills(objAttr, skilltrickle(i), calcTrickleDown(tmp, i)) 'Calls the function to set everything except the slider base value
        Next

        hpCA = New aosHPNPItem

        tabAttr.Controls.Add(hpCA)                          'Add this to tabAtrr
        hpCA.ControlTabPage = tabAttr
        ' Fixed pixel tops of 246 for hit points and 278 for nano points, 32 apart for the
        ' 30-pixel-high controls.
        SetupAOSControl2(hpCA, 246, 200)                          'Call the function to set everything except the slider base value
        hpCA.ItemName = "Hit Points"                        'Set the name for the item
        hpCA.BaseValue = breedBaseHP(0)                     'Set the basevalue

        npCA = New aosHPNPItem

        tabAttr.Controls.Add(npCA)                          'Add this to tabAtrr
        SetupAOSControl2(npCA, 278, 201)                          'Call the function to set everything except the slider base value
        npCA.ControlTabPage = tabAttr
        npCA.ItemName = "Nano Points"                       'Set the name for the item
        npCA.BaseValue = breedBaseNP(0)                     'Set the basevalue

        ' The two SelectedIndex assignments below raise the profession and breed handlers. Those
        ' handlers save and restore noRecalc, so it stays True through both and is cleared only
        ' once the defaults are in place.
        noRecalc = True                                     'We don't want to recalc yet
        cmbProf.SelectedIndex = 0                   'Make this prof the default
        cmbBreed.SelectedIndex = 0                    'Make this the default breed
        nudAlienTitle.Value = 0                          'This will be set to 0 by default

        noRecalc = False                               'It is now ok to recalculate

        setupOtherStats(tabOthers)                          'Setup the "others" tabs.

        handleDPIScaling()

        ' Initialize perk checkbox arrays.

        perkCA = New aosPerkCheckboxArray("SL", tabPerks)
        aiperkCA = New aosPerkCheckboxArray("AI", tabAIPerks)
        leperkCA = New aosPerkCheckboxArray("LE", tabResearch)

        ' Resetting equipment and buffs can change many values, so recalculation is held off and
        ' done once below.
        noRecalc = True

        ResetEquipment()

        fmBuff.Reset()

        noRecalc = False

        initApp = False                                   'We've completed the init phase

        ' The single full recalculation after all the held-off updates.
        recalcIP()                                          'Recalc the IP
        ' The column order of form_positions(0, ...) is top, left, width, height.
        Me.Top = form_positions(FORM_MAIN, FORM_TOP)                        'Set form's position and size.
        Me.Left = form_positions(FORM_MAIN, FORM_LEFT)
        Me.Height = form_positions(FORM_MAIN, FORM_HEIGHT)
        Me.Width = form_positions(FORM_MAIN, FORM_WIDTH)

        tmpForm.Hide()                                      'Hide the splash screen

        ' The handlers run during setup set hasChanges, so it is cleared last to start with an
        ' unmodified character.
        hasChanges = False
    End Sub

    'Handles value changes to the nudLevel
    Private Sub nudLevel_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudLevel.ValueChanged
        Dim tmp As Integer
        Dim tmp_nr As Boolean
        Dim frmNow As frmMain
        Dim lb As ListBox

        'Drop the perks that are above a lower level
        If lastLevel > Convert.ToInt32(nudLevel.Value) Then
            ' Runs only when the level went down since lastLevel. Selected perks whose level is
            ' above the new level are dropped.
            If Not fmMain Is Nothing Then
                For tmp = 0 To SLPerks.Count - 1
                    If SLPerks(tmp).Selected Then
                        If SLPerks(tmp).Level > nudLevel.Value Then
                            RemPerk(SLPerks, tmp)
                        End If
                    End If
                Next
                For tmp = 0 To AIPerks.Count - 1
                    If AIPerks(tmp).Selected Then
                        If AIPerks(tmp).Level > nudLevel.Value Then
                            RemPerk(AIPerks, tmp)
                        End If
                    End If
                Next
                For tmp = 0 To LEPerks.Count - 1
                    If LEPerks(tmp).Selected Then
                        If LEPerks(tmp).Level > nudLevel.Value Then
                            RemPerk(LEPerks, tmp)
                        End If
                    End If
                Next
            End If
        End If

        If Not fmMain Is Nothing Then

            ' The perk and benefit updates below run with recalculation held off. The caller's
            ' noRecalc is then restored before the one recalcIP.
            tmp_nr = noRecalc
            noRecalc = True

            frmNow = fmMain
            lb = frmNow.lstPerks
            UpdateCheckboxes(lb, perkCA, SLPerks)
            frmNow.lstPerks = lb
            frmNow = fmMain
            lb = frmNow.lstAIPerks
            UpdateCheckboxes(lb, aiperkCA, AIPerks)
            frmNow.lstAIPerks = lb
            frmNow = fmMain
            lb = frmNow.lstResearch
            UpdateCheckboxes(lb, leperkCA, LEPerks)
            frmNow.lstResearch = lb

            ' The highest allowed alien title follows the level.
            setMaxAlienTitle(Convert.ToInt32(nudLevel.Value))

            updatePerks()

            fmBene.UpdateMisc()

            noRecalc = tmp_nr
            recalcIP()

            If Not IsNothing(LoggingHandle) And lastLevel <> Convert.ToInt32(nudLevel.Value) Then LoggingHandle.LogLevel(lastLevel, Convert.ToInt32(nudLevel.Value))
        End If

        ' Record the level just handled so the next change compares against it. Enter also
        ' refreshes it when the control gets focus.
        lastLevel = Convert.ToInt32(nudLevel.Value)
        hasChanges = True
    End Sub

    Private Sub nudLevel_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudLevel.Enter
        lastLevel = Convert.ToInt32(nudLevel.Value)
    End Sub

    Private Sub nudLevel_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudLevel.Leave
        ' ValueChanged leaves lastLevel equal to the value. A difference here means a change was
        ' not handled, so the full level update runs now.
        If lastLevel <> Convert.ToInt32(nudLevel.Value) Then
            nudLevel_ValueChanged(sender, e)
        End If
    End Sub

    Private Sub cmbProf_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProf.SelectedIndexChanged
        Dim i As Integer
        Dim tmp_nr As Boolean
        Dim perklist() As String
        Dim frmNow As frmMain
        Dim lb As ListBox
        Dim tmpLS As Integer

        ' Save the caller's noRecalc instead of setting it to False at the end. Otherwise a change
        ' made during load or another batch update would switch recalculation back on early.
        tmp_nr = noRecalc
        noRecalc = True

        For i = 0 To NUM_ATTRS - 1
            attrCA(i).ProfID = cmbProf.SelectedIndex
        Next

        For i = 0 To NUM_SKILLS - 1
            skillsCA(i).ProfID = cmbProf.SelectedIndex
        Next

        ' While a file is loading the chosen perks are kept. Otherwise a profession change clears
        ' them.
        If Not loadingData Then
            ClearPerks()
        End If

        lstPerks.Items.Clear()
        lstAIPerks.Items.Clear()
        lstResearch.Items.Clear()

        ' The perk lists depend on both profession and breed, so the breed handler rebuilds them
        ' the same way. Each list is sorted by name before display.
        perklist = GetPerksByProfAndBreed(SLPerks, cmbProf.SelectedIndex, cmbBreed.SelectedIndex)
        Array.Sort(Of String)(perklist)

        For i = 0 To UBound(perklist)
            lstPerks.Items.Add(perklist(i))
        Next

        frmNow = fmMain
        lb = frmNow.lstPerks
        UpdateCheckboxes(lb, perkCA, SLPerks)
        frmNow.lstPerks = lb

        perklist = GetPerksByProfAndBreed(AIPerks, cmbProf.SelectedIndex, cmbBreed.SelectedIndex)
        Array.Sort(Of String)(perklist)

        For i = 0 To UBound(perklist)
            lstAIPerks.Items.Add(perklist(i))
        Next

        frmNow = fmMain
        lb = frmNow.lstAIPerks
        UpdateCheckboxes(lb, aiperkCA, AIPerks)
        frmNow.lstAIPerks = lb

        perklist = GetPerksByProfAndBreed(LEPerks, cmbProf.SelectedIndex, cmbBreed.SelectedIndex)
        Array.Sort(Of String)(perklist)

        For i = 0 To UBound(perklist)
            lstResearch.Items.Add(perklist(i))
        Next

        frmNow = fmMain
        lb = frmNow.lstResearch
        UpdateCheckboxes(lb, leperkCA, LEPerks)
        frmNow.lstResearch = lb

        Me.Cursor = Cursors.WaitCursor

        '' Now setup the attributes, etc
        '' We only setup the attributes and abilities for the implants (levels will be set later)
        If impA.Count > 0 Then
            ' Once any implant entries exist, all 13 (0 To 12) are assumed present.
            For tmpLS = 0 To MAX_IMPS
                impA(tmpLS).Reset()
                impA(tmpLS).ProfessionID = cmbProf.SelectedIndex
            Next
        End If

        If initAppMain = False Then
            fmBuff.Reset()

            fmPDoll.Reset()
        End If

        Me.Cursor = Cursors.Arrow

        noRecalc = tmp_nr

        ' Nothing is recalculated while fmMain is still Nothing.
        If Not fmMain Is Nothing Then recalcIP()

        hasChanges = True
    End Sub

    Private Sub cmbBreed_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBreed.SelectedIndexChanged
        Dim i As Integer
        Dim tmp_nr As Boolean
        Dim perklist() As String
        Dim frmNow As frmMain
        Dim lb As ListBox
        Dim tmpLS As Integer

        ' Same save-and-restore of noRecalc as the profession handler.
        tmp_nr = noRecalc
        noRecalc = True

        For i = 0 To NUM_ATTRS - 1
            ' Only attributes take a breed-dependent base; skills keep the fixed base of 5.
            attrCA(i).BaseValue = breedInit(cmbBreed.SelectedIndex, i)
            attrCA(i).BreedID = cmbBreed.SelectedIndex
        Next

        For i = 0 To NUM_SKILLS - 1
            skillsCA(i).BreedID = cmbBreed.SelectedIndex
        Next

        If Not loadingData Then
            ClearPerks()
        End If

        lstPerks.Items.Clear()
        lstAIPerks.Items.Clear()
        lstResearch.Items.Clear()

        perklist = GetPerksByProfAndBreed(SLPerks, cmbProf.SelectedIndex, cmbBreed.SelectedIndex)
        Array.Sort(Of String)(perklist)

        For i = 0 To UBound(perklist)
            lstPerks.Items.Add(perklist(i))
        Next

        frmNow = fmMain
        lb = frmNow.lstPerks
        UpdateCheckboxes(lb, perkCA, SLPerks)
        frmNow.lstPerks = lb

        perklist = GetPerksByProfAndBreed(AIPerks, cmbProf.SelectedIndex, cmbBreed.SelectedIndex)
        Array.Sort(Of String)(perklist)

        For i = 0 To UBound(perklist)
            lstAIPerks.Items.Add(perklist(i))
        Next

        frmNow = fmMain
        lb = frmNow.lstAIPerks
        UpdateCheckboxes(lb, aiperkCA, AIPerks)
        frmNow.lstAIPerks = lb

        perklist = GetPerksByProfAndBreed(LEPerks, cmbProf.SelectedIndex, cmbBreed.SelectedIndex)
        Array.Sort(Of String)(perklist)

        For i = 0 To UBound(perklist)
            lstResearch.Items.Add(perklist(i))
        Next

        frmNow = fmMain
        lb = frmNow.lstResearch
        UpdateCheckboxes(lb, leperkCA, LEPerks)
        frmNow.lstResearch = lb

        Me.Cursor = Cursors.WaitCursor

        '' Now setup the attributes, etc
        '' We only setup the attributes and abilities for the implants (levels will be set later)
        If impA.Count > 0 Then
            For tmpLS = 0 To MAX_IMPS
                impA(tmpLS).BreedID = cmbBreed.SelectedIndex
            Next
        End If

        Me.Cursor = Cursors.Arrow

        noRecalc = tmp_nr

        If Not fmMain Is Nothing Then recalcIP()

        hasChanges = True
    End Sub

    'This handles when a value changed in an AOS control
    Private Sub aosHandler(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not fmMain Is Nothing Then recalcIP()
    End Sub

    'This handles when a value changed in an AOS control
    Private Sub aosHandler2(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub meOpen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles meOpen.Click
        Dim ret As DialogResult

        ' A True result from CheckAbortExit cancels the open and keeps the current character.
        If CheckAbortExit() Then Exit Sub

        ret = fdOpen.ShowDialog(Me)                               'Call Open File Dialog Box

        If ret = Windows.Forms.DialogResult.OK Then                'Got one
            ' An active log is closed and its menu check cleared before switching files, so it
            ' does not carry over to another character.
            If Not IsNothing(fmMain.LoggingHandle) Then
                meLoggingToggle.Checked = False
                LoggingHandle.Close()
                LoggingHandle = Nothing
            End If
            currentFile = fdOpen.FileName
            loadDataNew(currentFile)
            Me.Text = My.Application.Info.Title + " : " + currentFile
            hasChanges = False
        End If
    End Sub

    Private Sub meSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles meSave.Click
        ' Len of Nothing is 0, so both an unset and an empty currentFile go through Save As. Save
        ' As clears hasChanges only when its dialog returns OK.
        If Len(currentFile) = 0 Then
            meSaveAs_Click(sender, e)                               'Call Save File Dialog Box
        Else
            saveDataNew(currentFile)
            hasChanges = False
        End If
    End Sub

    Private Sub meSaveAs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles meSaveAs.Click
        Dim ret As DialogResult

        ret = fdSave.ShowDialog(Me)                                'Call Save File Dialog Box

        If ret = Windows.Forms.DialogResult.OK Then
            If Not IsNothing(fmMain.LoggingHandle) Then
                meLoggingToggle.Checked = False
                LoggingHandle.Close()
                LoggingHandle = Nothing
            End If
            currentFile = fdSave.FileName
            saveDataNew(currentFile)
            Me.Text = My.Application.Info.Title + " : " + currentFile
            hasChanges = False
        End If
    End Sub

    Private Sub mePrintPreview_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mePrintPreview.Click
        Dim tmp As PrintPreviewDialog = New PrintPreviewDialog
        Dim tmp_ps As New PageSettings

        ' PageSettings margins are in hundredths of an inch, so 50 gives half an inch on each
        ' side.
        tmp_ps.Margins.Top = 50
        tmp_ps.Margins.Bottom = 50
        tmp_ps.Margins.Left = 50
        tmp_ps.Margins.Right = 50

        sePrintDocument.DefaultPageSettings = tmp_ps

        tmp.Document = sePrintDocument
        tmp.ShowDialog()
        sePrintDocument.PrintController = New StandardPrintController

    End Sub

    Private Sub mePrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mePrint.Click
        Dim tmp As PrintDialog = New PrintDialog
        Dim ret As DialogResult
        Dim tmp_ps As New PageSettings

        tmp_ps.Margins.Top = 50
        tmp_ps.Margins.Bottom = 50
        tmp_ps.Margins.Left = 50
        tmp_ps.Margins.Right = 50

        sePrintDocument.DefaultPageSettings = tmp_ps

        tmp.Document = sePrintDocument
        ret = tmp.ShowDialog()

        ' Printing starts only if the dialog returns OK.
        If ret = Windows.Forms.DialogResult.OK Then sePrintDocument.Print()
        sePrintDocument.PrintController = New StandardPrintController
    End Sub

    Private Sub meExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles meExit.Click
        If CheckAbortExit() Then Exit Sub

        ' End stops the process at once without the usual form closing, so window data is saved
        ' first.
        SaveWindowData()
        End
    End Sub

    Private Sub meReset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles meReset.Click
        If CheckAbortExit() Then Exit Sub

        ResetChar()
    End Sub

    Private Sub meMaxAttr_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles meMaxAttr.Click
        Dim i As Integer

        ' Holding recalculation for the six changes gives one recalcIP instead of six.
        noRecalc = True

        For i = 0 To NUM_ATTRS - 1
            attrCA(i).Improvement = attrCA(i).MaxImprove
        Next i

        noRecalc = False

        recalcIP()
    End Sub

    Private Sub meClearBuff_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles meClearBuff.Click
        fmBuff.Reset()
    End Sub

    Private Sub meClearPerks_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles meClearPerks.Click
        Dim frmNow As frmMain
        Dim lb As ListBox

        ClearPerks()

        frmNow = fmMain
        lb = frmNow.lstPerks
        UpdateCheckboxes(lb, perkCA, SLPerks)
        frmNow.lstPerks = lb
        frmNow = fmMain
        lb = frmNow.lstAIPerks
        UpdateCheckboxes(lb, aiperkCA, AIPerks)
        frmNow.lstAIPerks = lb
        frmNow = fmMain
        lb = frmNow.lstResearch
        UpdateCheckboxes(lb, leperkCA, LEPerks)
        frmNow.lstResearch = lb

    End Sub

    Private Sub meClearMisc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles meClearMisc.Click
        fmBene.Reset()
    End Sub

    Private Sub meAbout_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles meAbout.Click
        MsgBox(My.Application.Info.Title + vbCr + My.Application.Info.Copyright,
        MsgBoxStyle.Information, "About...")
    End Sub

    ''' <summary>
    ''' The whole sheet goes on one page. HasMorePages is never set, so lines past the bottom of the
    ''' page are not continued.
    ''' </summary>
    Private Sub sePrintDocument_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles sePrintDocument.PrintPage
        ' This will take place whenever a page is going to be printed
        Dim current_y As Double = 0
        Dim normalfont As Font = New Font("Arial", 10)
        Dim specialfont As Font = New Font("Courier New", 8)
        Dim i As Integer

        current_y = e.MarginBounds.Top

        ' Headder

        printLine("Character Sheet", normalfont, current_y, e)
        printLine("", specialfont, current_y, e)
        printLine("Breed: " & breedNames(cmbBreed.SelectedIndex), specialfont, current_y, e)
        printLine("Profession: " & profNames(cmbProf.SelectedIndex) & " (Level " & nudLevel.Value & ")", specialfont, current_y, e)
        printLine("", specialfont, current_y, e)

        For i = 0 To NUM_ATTRS - 1
            ' fixWidth pads names to 16 characters. With the monospaced Courier New font, the
            ' colons line up with the 16-character Hit Points and Nano Points labels below.
            printLine(fixWidth((attrNames(CInt(i))), 16, True) + ": " + formatItem(attrCA(i)), specialfont, current_y, e)
        Next

        printLine("", specialfont, current_y, e)

        For i = 0 To NUM_SKILLS - 1
            printLine(fixWidth((skillNames(i)), 16, True) + ": " + formatItem(skillsCA(i)), specialfont, current_y, e)
        Next

        printLine("", specialfont, current_y, e)

        printLine("Hit Points      : " + formatItem2(hpCA), specialfont, current_y, e)
        printLine("Nano Points     : " + formatItem2(npCA), specialfont, current_y, e)

    End Sub

    Private Sub printLine(ByRef line As String, ByRef fnt As Font, ByRef yPos As Double, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        e.Graphics.DrawString(line, fnt, Brushes.Black, e.MarginBounds.Left, CSng(yPos), New StringFormat)
        ' yPos is passed ByRef and moved down by one line height of the given font. Each call
        ' therefore prints below the previous one, and blank lines take the height of their font.
        yPos = yPos + fnt.GetHeight(e.Graphics)
    End Sub

End Class
