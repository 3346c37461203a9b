' Builds a two-page grid of equipment slots, fills a filtered item list for whichever slot is
' selected from SQLite query results, and writes the chosen item and QL back into that slot. The
' path is as follows. populateListBox fills six index-aligned list boxes, and findInList reselects
' the slot's current item with its QL capped by FindLimit. Selecting a row sets the QL range and
' previews the row's modifiers, and OK stores the item and calls UpdateStats. Clear and Reset
' rebuild the combined modifier arrays and push them into the attribute, skill, HP/NP and
' other-stat displays. Every change goes through aosEquipSlot.SelectedEquipSlot and sets
' hasChanges, with logging paused so one before/after entry is written.
Imports System.Data.SQLite

Public Class frmPaperDoll

    ''' <summary>
    ''' Holds the QL box value captured on GotFocus, so that LostFocus refreshes the modifier list
    ''' only when the value really changed.
    ''' </summary>
    Private nud_ql As Integer

    ''' <summary>
    ''' Filled by InitForm with 2 pages of 15 slots each, 30 in total; Reset clears entries 0 to
    ''' NUM_EQUIP_SLOTS - 1.
    ''' </summary>
    Friend Equipment As New aosEquipSlotArray

    Public Sub New()
        Me.InitializeComponent()
        Me.InitForm()
    End Sub

    ''' <summary>
    ''' Returns the negation of MatchAny over the fixed ID list, so True means the row is kept and
    ''' False means it is dropped.
    ''' </summary>
    Private Function filterOutItems(ByVal aoid As Integer) As Boolean
        Dim lng_item = aoid
        Dim match_int = New Integer() {270362, 270363, 270364, 273057, 273229, 269828, 273041, 274218, 246788, 275600, 281718, 162351, 154845, 154846, 154848, 269426, 269433, 228369, 236138}
        Dim matched As Boolean

        matched = MatchAny(lng_item, match_int)

        filterOutItems = Not matched

    End Function

    ''' <summary>
    ''' Rebuilds the item list for a slot page. Each surviving row appends one value to each of
    ''' lstItems, lstMinID, lstMinQL, lstMaxID, lstMaxQL and lstIcons, so a single index addresses
    ''' one item across all six boxes; later handlers rely on that alignment. An empty page name or
    ''' slot 0 returns before anything is cleared.
    ''' </summary>
    Public Sub populateListBox(l_page_name As String, l_slot_number As Integer)
        Dim keep As Boolean
        Dim rs As SQLiteDataReader
        Dim reqRs As SQLiteDataReader
        Dim name_lo As String
        Dim id_lo As Integer
        Dim id_hi As Integer
        Dim ql_lo As Integer
        Dim ql_hi As Integer
        Dim icon As Integer
        Dim tempstring As String
        Dim modifier As Integer
        Dim AOSID As Integer
        Dim ValSwap As Integer

        If l_page_name = "" Or l_slot_number = 0 Then
            Exit Sub
        End If

        lstModifiers.Items.Clear()

        lblWorking.Text = "Working..."
        ' Refresh forces the label to paint before the query loop blocks the UI thread.
        Refresh()

        lstItems.Items.Clear()
        lstMinID.Items.Clear()
        lstMinQL.Items.Clear()
        lstMaxID.Items.Clear()
        lstMaxQL.Items.Clear()
        lstIcons.Items.Clear()

        ' Requirement checks further down compare against these totals, so they must be recomputed
        ' before the loop.
        resetCombinedModArrays()
        ' The selected slot's own item is left out of the totals its requirements are checked against.
        calculateTotalModifiers(combinedSkillMods, combinedAttributeMods, combinedHPNPMods, combinedOtherStats, aosEquipSlot.SelectedEquipSlot.SelectedSlot - 1)

        rs = getPageBySlot(l_page_name, l_slot_number)
        If IsNothing(rs) Then
            Exit Sub
        End If

        Do While rs.Read

            keep = True

            name_lo = rs.GetString(0)
            icon = rs.GetInt32(1)
            id_lo = rs.GetInt32(2)
            ql_lo = rs.GetInt32(3)
            id_hi = rs.GetInt32(4)
            ql_hi = rs.GetInt32(5)


            ' This assignment replaces the earlier True, so the ID list check is the first filter
            ' and later checks can only turn keep off.
            keep = filterOutItems(id_lo)

            If id_hi = 266993 Or id_hi = 267313 Or id_hi = 273581 Then
                keep = False
            End If

            ' The row's two IDs are ordered by what getQL returns for each, so id_lo always ends
            ' up as the lower-QL variant. Only the IDs are swapped; ql_lo and ql_hi stay as read.
            If id_lo <> id_hi Then
                Dim lo_ql As Integer = getQL(id_lo)
                Dim hi_ql As Integer = getQL(id_hi)

                If lo_ql > hi_ql Then
                    'swap the AOIDs if lo_id is higher than hi_id
                    ValSwap = id_lo
                    id_lo = id_hi
                    id_hi = ValSwap
                End If
            End If

            'Spirit of the *Directionless* Ocean Silver

            If id_lo = 36783 Then
                id_hi = 36782
                ql_hi = 20
            ElseIf id_lo = 36782 Then
                id_hi = 36777
                ql_hi = 40
            ElseIf id_lo = 36777 Then
                id_hi = 36785
                ql_hi = 80
            ElseIf id_lo = 36785 Then
                id_hi = 36784
                ql_hi = 120
            ElseIf id_lo = 36784 Then
                id_hi = 36787
                ql_hi = 200
            End If

            'Spirit of the *Disconsolate* Ocean Silver Belt
            If id_lo = 202733 Then
                id_hi = 202734
                ql_hi = 20
            ElseIf id_lo = 202734 Then
                id_hi = 202735
                ql_hi = 40
            ElseIf id_lo = 202735 Then
                id_hi = 202736
                ql_hi = 80
            ElseIf id_lo = 202736 Then
                id_hi = 202737
                ql_hi = 120
            ElseIf id_lo = 202737 Then
                id_hi = 202738
                ql_hi = 200
            End If

            'FAQ AOID 151699 -> 151694 Mark of F.A.Q. Quality
            If id_lo = 151694 Then
                id_hi = 151695
                ql_hi = 20
            ElseIf id_lo = 151695 Then
                id_hi = 151696
                ql_hi = 40
            ElseIf id_lo = 151696 Then
                id_hi = 151697
                ql_hi = 80
            ElseIf id_lo = 151697 Then
                id_hi = 151698
                ql_hi = 120
            ElseIf id_lo = 151698 Then
                id_hi = 151699
                ql_hi = 200
            End If

            'Profession Enhancer -> 36781 The Professional Enhancer
            If id_lo = 36779 Then
                id_hi = 36778
                ql_hi = 20
            ElseIf id_lo = 36778 Then
                id_hi = 36786
                ql_hi = 40
            ElseIf id_lo = 36786 Then
                id_hi = 36780
                ql_hi = 50
            ElseIf id_lo = 36780 Then
                id_hi = 36781
                ql_hi = 120
            ElseIf id_lo = 36781 Then
                id_hi = 95520
                ql_hi = 200
            End If

            ' No other chain in this method sends id_lo 290619 here, so this chain starts from
            ' that ID.
            If id_lo = 290619 Then
                id_hi = 202727
                ql_hi = 20
            ElseIf id_lo = 202727 Then
                id_hi = 202728
                ql_hi = 40
            ElseIf id_lo = 202728 Then
                id_hi = 202729
                ql_hi = 50
            ElseIf id_lo = 202729 Then
                id_hi = 202730
                ql_hi = 120
            ElseIf id_lo = 202730 Then
                id_hi = 202731
                ql_hi = 200
            ElseIf id_lo = 202731 Then
                keep = False
            End If

            If id_lo = 151906 Then
                id_hi = 152219
                ql_hi = 20
            ElseIf id_lo = 152219 Then
                id_hi = 151908
                ql_hi = 40
            ElseIf id_lo = 151908 Then
                id_hi = 151909
                ql_hi = 50
            ElseIf id_lo = 151909 Then
                id_hi = 151910
                ql_hi = 120
            ElseIf id_lo = 151910 Then
                id_hi = 151911
                ql_hi = 200
            ElseIf id_lo = 151911 Then
                keep = False
            End If

            'Implant: Agility Enhancer Implant
            If name_lo.IndexOf("Implant:", StringComparison.Ordinal) >= 0 Or name_lo.IndexOf("Basic ", StringComparison.Ordinal) = 0 And name_lo.IndexOf(" Implant", StringComparison.Ordinal) > 0 Then
                keep = False
            End If

            'does it pass the name filter?
            If (chkFilterOnOff.Checked = True) And (txtFilter.Text <> "") Then
                ' The comparison is case-insensitive because both sides are upper-cased before the
                ' ordinal search.
                If name_lo.ToUpper.IndexOf(txtFilter.Text.ToUpper, StringComparison.Ordinal) = -1 Then keep = False
            End If

            'modifier filtering
            If keep = True And chkFilterOnOff.Checked = True And cmbModifies.SelectedIndex > 0 Then
                tempstring = listModifies.Items(cmbModifies.SelectedIndex).ToString
                AOSID = CInt(tempstring.Substring(2))
                AOSID = objSkillDict.Find_AOInternalID_From_AOSID(AOSID)

                modifier = getSpecificModifier(id_lo, AOSID)
                ' getSpecificModifier returning -1 is treated as the item having no modifier for
                ' the chosen stat.
                If modifier = -1 Then
                    keep = False
                End If
            End If

            If keep = True And chkReqs.Checked = True Then
                'does it pass the Reqs check?
                reqRs = getReqs(id_lo)
                ' The item's requirement rows are turned into an array and checked by
                ' compareReqToChar against the totals computed above, which leave out the slot
                ' being replaced.
                Dim req As Integer(,) = reqsToArray(reqRs)
                If compareReqToChar(req) = False Then
                    keep = False
                End If
            End If


            If keep = True Then

                lstItems.Items.Add(name_lo)
                lstMinID.Items.Add(id_lo)
                lstMinQL.Items.Add(ql_lo)
                lstMaxID.Items.Add(id_hi)
                lstMaxQL.Items.Add(ql_hi)
                lstIcons.Items.Add(icon)
            End If
        Loop
        rs.Close()

        ' The page and slot are recorded as "page|slot", e.g. slot 3 gives "<page>|3", after any
        ' Trim of the slot text.
        lstItems.Tag = l_page_name & "|" & l_slot_number.ToString.Trim

        lblWorking.Text = ""
    End Sub

    ''' <summary>
    ''' Reselects the selected slot's current item in the rebuilt list. It first looks for the exact
    ''' low ID, then for the ID that findMatchingAOID gives back. If the slot's QL exceeds the
    ''' FindLimit cap, it is lowered to the cap and the QL label turns red. If neither ID is listed,
    ''' the selection and QL are left alone.
    ''' </summary>
    Public Sub findInList()
        Dim l_loAOID As Integer
        Dim index As Integer

        If Not aosEquipSlot.SelectedEquipSlot Is Nothing Then
            l_loAOID = aosEquipSlot.SelectedEquipSlot.LO_AOID

            Dim lowql As Integer

            Dim ql As Integer = aosEquipSlot.SelectedEquipSlot.QL

            ' FindStringExact matches on text, so the integer ID is compared as its string form
            ' against the added values.
            index = lstMinID.FindStringExact(l_loAOID)
            If Not index = -1 Then
                lowql = FindLimit(fmPDoll.lstMinID.Items(index), fmPDoll.lstMaxID.Items(index), fmPDoll.lstMinQL.Items(index), fmPDoll.lstMaxQL.Items(index), chkReqs.Checked)
                lstItems.SelectedIndex = index

                If ql > lowql Then
                    ql = lowql
                    lblQL.ForeColor = Color.Red
                Else
                    lblQL.ForeColor = Color.Black
                End If

                ' The QL is assigned after SelectedIndex because the selection handler resets
                ' nudQL to the row's lowest QL.
                nudQL.Value = ql
                Return
            End If

            Dim hexAOID As Integer
            hexAOID = findMatchingAOID(l_loAOID)

            index = lstMinID.FindStringExact(Trim(hexAOID))

            If Not index = -1 Then
                lowql = FindLimit(fmPDoll.lstMinID.Items(index), fmPDoll.lstMaxID.Items(index), fmPDoll.lstMinQL.Items(index), fmPDoll.lstMaxQL.Items(index), chkReqs.Checked)
                lstItems.SelectedIndex = index

                If ql > lowql Then
                    ql = lowql
                    lblQL.ForeColor = Color.Red
                Else
                    lblQL.ForeColor = Color.Black
                End If

                nudQL.Value = ql
            End If

        End If
    End Sub

    ''' <summary>
    ''' Records the slot's item name and QL before the change, disables logging while SetItem and
    ''' UpdateStats run, then logs one entry only if the name or QL differs afterwards.
    ''' </summary>
    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        If aosEquipSlot.SelectedEquipSlot Is Nothing Then
            Exit Sub
        End If

        If Not IsNothing(fmMain.LoggingHandle) Then fmMain.LoggingHandle.DisableLogging()

        Dim index As Integer
        Dim oldNewItem As String
        Dim oldNewQL As Integer
        Dim selName As String
        Dim selQL As Integer

        If Not aosEquipSlot.SelectedEquipSlot.LO_AOID = 0 Then
            selName = getName(aosEquipSlot.SelectedEquipSlot.LO_AOID)
            selQL = aosEquipSlot.SelectedEquipSlot.QL
        Else
            selName = "Empty"
            selQL = 0
        End If

        index = lstItems.SelectedIndex
        ' With no row selected, logging is turned back on before leaving so it is not left
        ' disabled.
        If index = -1 Then
            If Not IsNothing(fmMain.LoggingHandle) Then fmMain.LoggingHandle.EnableLogging()
            Exit Sub
        End If

        ' The slot receives the aligned low and high IDs of the selected row together with the
        ' current QL box value.
        aosEquipSlot.SelectedEquipSlot.SetItem(lstMinID.Items(index).ToString, lstMaxID.Items(index).ToString, CType(nudQL.Value, Integer))

        UpdateStats(index)

        If Not aosEquipSlot.SelectedEquipSlot.LO_AOID = 0 Then
            oldNewItem = getName(aosEquipSlot.SelectedEquipSlot.LO_AOID)
            oldNewQL = aosEquipSlot.SelectedEquipSlot.QL
        Else
            oldNewItem = "Empty"
            oldNewQL = 0
        End If

        If Not IsNothing(fmMain.LoggingHandle) Then fmMain.LoggingHandle.EnableLogging()

        If Not IsNothing(fmMain.LoggingHandle) And (selName <> oldNewItem Or selQL <> oldNewQL) Then
            fmMain.LoggingHandle.LogEquipment(aosEquipSlot.SelectedEquipSlot.SlotName, selName, selQL, oldNewItem, oldNewQL)
        End If

        hasChanges = True

    End Sub

    ''' <summary>
    ''' Empties the selected slot and recomputes all equipment totals with -1, so no slot is
    ''' excluded. It then copies the EQUIP_MODS column into the attribute, skill, HP and NP displays
    ''' and refreshes the other stats. Before/after logging follows the same pattern as cmdOK.
    ''' </summary>
    Private Sub cmdClear_Click(sender As Object, e As EventArgs) Handles cmdClear.Click
        If aosEquipSlot.SelectedEquipSlot Is Nothing Then
            Exit Sub
        End If

        Dim oldNewItem As String
        Dim oldNewQL As Integer
        Dim selName As String
        Dim selQL As Integer

        If fmMain.LoggingHandle IsNot Nothing Then fmMain.LoggingHandle.DisableLogging()

        If Not aosEquipSlot.SelectedEquipSlot.LO_AOID = 0 Then
            selName = getName(aosEquipSlot.SelectedEquipSlot.LO_AOID)
            selQL = aosEquipSlot.SelectedEquipSlot.QL
        Else
            selName = "Empty"
            selQL = 0
        End If

        aosEquipSlot.SelectedEquipSlot.ClearItem()
        ttECForm.SetToolTip(aosEquipSlot.SelectedEquipSlot.PB, "")

        resetCombinedModArrays()
        calculateTotalModifiers(combinedSkillMods, combinedAttributeMods, combinedHPNPMods, combinedOtherStats, -1)

        Dim ctrlCA As Integer

        'set the attributes other field for each attribute
        For ctrlCA = 0 To NUM_ATTRS - 1
            attrCA(ctrlCA).Other = combinedAttributeMods(ctrlCA, EQUIP_MODS)
        Next

        'recalculate Improved Points
        recalcIP()

        'set the skill other field for each skill
        For ctrlCA = 0 To NUM_SKILLS - 1
            skillsCA(ctrlCA).Other = combinedSkillMods(ctrlCA, EQUIP_MODS)
        Next
        'recalculate Improved Points
        recalcIP()

        'now do additional stats like HP, NP, etc.
        hpCA.Other = combinedHPNPMods(0, EQUIP_MODS)
        npCA.Other = combinedHPNPMods(1, EQUIP_MODS)

        'now update the non-CA stats (like attack rating, additional damage, etc
        PopulateOtherStats()

        'clear the filter text box
        txtFilter.Text = ""

        If Not aosEquipSlot.SelectedEquipSlot.LO_AOID = 0 Then
            oldNewItem = getName(aosEquipSlot.SelectedEquipSlot.LO_AOID)
            oldNewQL = aosEquipSlot.SelectedEquipSlot.QL
        Else
            oldNewItem = "Empty"
            oldNewQL = 0
        End If

        If Not IsNothing(fmMain.LoggingHandle) Then fmMain.LoggingHandle.EnableLogging()

        If Not IsNothing(fmMain.LoggingHandle) And (selName <> oldNewItem Or selQL <> oldNewQL) Then
            fmMain.LoggingHandle.LogEquipment(aosEquipSlot.SelectedEquipSlot.SlotName, selName, selQL, oldNewItem, oldNewQL)
        End If

        hasChanges = True

    End Sub

    Private Sub lstItems_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstItems.SelectedIndexChanged
        Dim index As Integer

        index = lstItems.SelectedIndex
        ' Clearing or rebuilding the list leaves no selection.
        If index = -1 Then Exit Sub

        ' The QL label shows the row's stored low QL up to the FindLimit cap, which also depends
        ' on whether requirement checking is on.
        Dim staticLow As Integer = lstMinQL.Items(index)
        Dim staticHigh As Integer = FindLimit(fmPDoll.lstMinID.Items(index), fmPDoll.lstMaxID.Items(index), fmPDoll.lstMinQL.Items(index), fmPDoll.lstMaxQL.Items(index), chkReqs.Checked)

        lblQL.Text = staticLow.ToString & " to " & staticHigh.ToString

        lblQL.ForeColor = Color.Black

        ' The order in which Minimum and Maximum are assigned keeps the old and new bounds from
        ' crossing while the range moves. For example, from 1–50 to 100–200 the maximum is raised
        ' to 200 before the minimum goes to 100. Every branch leaves Value at staticLow.
        If New Decimal(staticLow) >= nudQL.Maximum Then
            nudQL.Maximum = staticHigh
            nudQL.Value = staticHigh
            nudQL.Minimum = staticLow
            nudQL.Value = staticLow
        ElseIf New Decimal(staticHigh) <= nudQL.Minimum Then
            nudQL.Minimum = staticLow
            nudQL.Value = staticLow
            nudQL.Maximum = staticHigh
        ElseIf New Decimal(staticLow) <= nudQL.Minimum Then
            nudQL.Minimum = staticLow
            nudQL.Value = staticLow
            nudQL.Maximum = staticHigh
        Else
            nudQL.Maximum = staticHigh
            nudQL.Value = staticHigh
            nudQL.Minimum = staticLow
            nudQL.Value = staticLow
        End If


        ' The modifier preview is rebuilt for the new row at its lowest QL.
        populateUserModifierList()
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Hide()
    End Sub

    Private Sub cmdQL_Click(sender As Object, e As EventArgs) Handles cmdQL.Click
        ' Maximum is the FindLimit cap set when the row was selected, so this jumps to the highest
        ' allowed QL.
        nudQL.Value = nudQL.Maximum
        populateUserModifierList()
    End Sub


    Private Sub frmPaperDoll_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        populateModifierList()

        ' The size and position come from form_positions. Setting chkReqs below raises its
        ' CheckedChanged handler, which rebuilds the list if a slot is already selected.
        Me.Top = form_positions(FORM_EQUP, FORM_TOP)
        Me.Left = form_positions(FORM_EQUP, FORM_LEFT)
        Me.Height = form_positions(FORM_EQUP, FORM_HEIGHT)
        Me.Width = form_positions(FORM_EQUP, FORM_WIDTH)

        chkReqs.Checked = check_reqs(CHECK_EQUIP)

        fmPDollShown = True
    End Sub

    Private Sub txtFilter_TextChanged(sender As Object, e As EventArgs) Handles txtFilter.TextChanged
        If (chkFilterOnOff.Checked = True) And (Not aosEquipSlot.SelectedEquipSlot Is Nothing) Then
            populateListBox(aosEquipSlot.SelectedEquipSlot.PageName, aosEquipSlot.SelectedEquipSlot.SlotID)
            findInList()
        End If
    End Sub

    Private Sub chkReqs_CheckedChanged(sender As Object, e As EventArgs) Handles chkReqs.CheckedChanged
        If (Not aosEquipSlot.SelectedEquipSlot Is Nothing) Then
            populateListBox(aosEquipSlot.SelectedEquipSlot.PageName, aosEquipSlot.SelectedEquipSlot.SlotID)
            findInList()
        End If
    End Sub

    ''' <summary>
    ''' Fills cmbModifies and listModifies in lockstep: a blank entry first, then sorted attributes,
    ''' then sorted skills. The combo shows names, and the hidden list holds the prefixed ID that
    ''' populateListBox reads at the same index.
    ''' </summary>
    Private Sub populateModifierList()
        Dim index As Integer
        ' Sorting clones leaves the order of the global skillNames and attrNames arrays untouched.
        Dim sArr() As String = skillNames.Clone
        Dim aArr() As String = attrNames.Clone

        Array.Sort(sArr)
        Array.Sort(aArr)

        cmbModifies.Items.Clear()
        listModifies.Items.Clear()

        cmbModifies.Items.Add("")
        listModifies.Items.Add("")


        For index = 0 To aArr.Length - 1
            cmbModifies.Items.Add(aArr(index))
            listModifies.Items.Add("A:" & objSkillDict.Find_AOSID_From_AOSName(aArr(index)))
        Next

        For index = 0 To sArr.Length - 1
            cmbModifies.Items.Add(sArr(index))
            listModifies.Items.Add("S:" & objSkillDict.Find_AOSID_From_AOSName(sArr(index)))
        Next

        cmbModifies.SelectedIndex = 0
    End Sub

    Private Sub cmbModifies_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbModifies.SelectedIndexChanged
        If (chkFilterOnOff.Checked = True) And (Not aosEquipSlot.SelectedEquipSlot Is Nothing) Then
            populateListBox(aosEquipSlot.SelectedEquipSlot.PageName, aosEquipSlot.SelectedEquipSlot.SlotID)
            findInList()
        End If
    End Sub

    ''' <summary>
    ''' Toggling the filter rebuilds the list, reselects the slot's item and refreshes the modifier
    ''' preview.
    ''' </summary>
    Private Sub chkFilterOnOff_CheckedChanged(sender As Object, e As EventArgs) Handles chkFilterOnOff.CheckedChanged
        Dim ql As Integer

        ql = CType(nudQL.Value, Integer)

        If Not aosEquipSlot.SelectedEquipSlot Is Nothing Then
            populateListBox(aosEquipSlot.SelectedEquipSlot.PageName, aosEquipSlot.SelectedEquipSlot.SlotID)
            findInList()
            populateUserModifierList()
        End If
    End Sub

    ''' <summary>
    ''' Lists the non-zero modifiers of the selected row at the current QL. The filled array is read
    ''' with skills at 0 to NUM_SKILLS - 1 and attributes starting at NUM_SKILLS. Slots 75 and 76
    ''' are shown under IDs 100 and 101, and the other stats start at slot 77. An empty selection
    ''' leaves the preview blank.
    ''' </summary>
    Public Sub populateUserModifierList()
        Dim loAOID As Integer
        Dim hiAOID As Integer
        Dim ql As Integer
        Dim index As Integer
        Dim itemModifierArray(130) As Integer
        Dim matchedAOSID As Integer
        Dim modifier As Integer
        Dim printstring As String

        index = lstItems.SelectedIndex

        lstModifiers.Items.Clear()

        If index = -1 Then
            Exit Sub
        End If

        ql = CType(nudQL.Value, Integer)
        loAOID = lstMinID.Items(index)
        hiAOID = lstMaxID.Items(index)

        Call getItemModifiers(loAOID, hiAOID, ql, itemModifierArray)

        For index = 0 To NUM_SKILLS - 1
            If Not itemModifierArray(index) = 0 Then
                matchedAOSID = index

                modifier = itemModifierArray(index)
                printstring = objSkillDict.Find_AOSName_From_AOInternalID(objSkillDict.Find_AOInternalID_From_AOSID(matchedAOSID)) & " : " & modifier

                Me.lstModifiers.Items.Add(printstring)
            End If
        Next

        For index = 0 To NUM_ATTRS - 1
            If Not itemModifierArray(index + NUM_SKILLS) = 0 Then
                ' Attribute IDs are looked up as 200 plus their offset, and other-stat IDs further
                ' down as 400 plus their offset.
                matchedAOSID = index + 200
                modifier = itemModifierArray(index + NUM_SKILLS)
                printstring = objSkillDict.Find_AOSName_From_AOInternalID(objSkillDict.Find_AOInternalID_From_AOSID(matchedAOSID)) & " : " & modifier

                Me.lstModifiers.Items.Add(printstring)
            End If
        Next

        If Not itemModifierArray(75) = 0 Then
            matchedAOSID = 100
            modifier = itemModifierArray(75)
            printstring = objSkillDict.Find_AOSName_From_AOInternalID(objSkillDict.Find_AOInternalID_From_AOSID(matchedAOSID)) & " : " & modifier

            lstModifiers.Items.Add(printstring)
        End If

        If Not itemModifierArray(76) = 0 Then
            matchedAOSID = 101
            modifier = itemModifierArray(76)
            printstring = objSkillDict.Find_AOSName_From_AOInternalID(objSkillDict.Find_AOInternalID_From_AOSID(matchedAOSID)) & " : " & modifier

            lstModifiers.Items.Add(printstring)
        End If


        For index = 0 To NUM_OTHER_STATS - 1
            ' Both the test and the read use index + 77; 6 + 71 and 6 + (69 + 2) give the same
            ' offset.
            If Not itemModifierArray(index + 6 + 71) = 0 Then
                matchedAOSID = index + 400
                modifier = itemModifierArray(index + 6 + (69 + 2))
                ' The name comes from OtherStatList at the position where the ID appears in
                ' OtherStatIDList, so those two arrays must stay aligned.
                printstring = OtherStatList(Array.IndexOf(OtherStatIDList, matchedAOSID)) & " : " & modifier

                lstModifiers.Items.Add(printstring)
            End If
        Next

    End Sub

    Private Sub nudQL_GotFocus(sender As Object, e As EventArgs) Handles nudQL.GotFocus
        nud_ql = CType(nudQL.Value, Integer)
    End Sub

    ''' <summary>
    ''' Comparing with the value stored on GotFocus avoids rebuilding the preview when focus passes
    ''' through without an edit.
    ''' </summary>
    Private Sub nudQL_LostFocus(sender As Object, e As EventArgs) Handles nudQL.LostFocus
        If CType(nudQL.Value, Integer) <> nud_ql Then
            nud_ql = CType(nudQL.Value, Integer)
            populateUserModifierList()
        End If
    End Sub

    Private Sub lnkItemWebLink_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkItemWebLink.LinkClicked
        If lstItems.SelectedIndex <> -1 Then
            ' The address is built from the selected row's low ID and the QL box value, and
            ' Process.Start hands it to the shell's default handler.
            Dim targetAddress As String = "https://tl.aoitems.com/item/" & lstMinID.Items(lstItems.SelectedIndex).ToString & "/" & nudQL.Value.ToString & "/"
            Process.Start(targetAddress)
        End If
    End Sub

    ''' <summary>
    ''' Empties every slot and recomputes the totals with nothing excluded. It pushes them into the
    ''' attribute, skill and HP/NP displays, zeroes each other-stat display with an ID from 400
    ''' upward, and gives fmBene.appliedMods a new array of 131 zeros. Finally it clears the filters
    ''' and logs a single "ALL RESET" entry.
    ''' </summary>
    Public Sub Reset()
        Dim otherIndex As Integer
        Dim modIndex As Integer
        Dim statIndex As Integer

        If Not IsNothing(fmMain.LoggingHandle) Then fmMain.LoggingHandle.DisableLogging()

        For otherIndex = 0 To NUM_EQUIP_SLOTS - 1
            Equipment(otherIndex).ClearItem()
            ttECForm.SetToolTip(Equipment(otherIndex).PB, "")
        Next

        resetCombinedModArrays()
        calculateTotalModifiers(combinedSkillMods, combinedAttributeMods, combinedHPNPMods, combinedOtherStats, -1)

        'set the attributes other field for each attribute
        For modIndex = 0 To NUM_ATTRS - 1
            attrCA(modIndex).Other = combinedAttributeMods(modIndex, EQUIP_MODS)
        Next
        'recalculate Improved Points
        recalcIP()

        'set the skill other field for each skill
        For modIndex = 0 To NUM_SKILLS - 1
            skillsCA(modIndex).Other = combinedSkillMods(modIndex, EQUIP_MODS)
        Next

        'now do additional stats like HP, NP, etc.
        hpCA.Other = combinedHPNPMods(0, EQUIP_MODS)
        npCA.Other = combinedHPNPMods(1, EQUIP_MODS)

        'recalculate Improved Points
        recalcIP()

        For statIndex = 0 To NUM_OTHER_STATS - 1
            Dim findval As Integer
            findval = statDSP.findById((statIndex + 400))
            ' A stat ID that statDSP does not know returns -1 and is skipped.
            If Not findval = -1 Then
                statDSP(findval).StatValue = CStr(0)
            End If

        Next
        fmBene.appliedMods = New Integer(130) {}

        ' Clearing the text, resetting the combo and unchecking the filter each raise a handler
        ' that may rebuild the list while a slot is selected. Logging is still off at this point,
        ' so none of that writes entries.
        txtFilter.Text = ""

        If cmbModifies.SelectedIndex <> -1 Then
            cmbModifies.SelectedIndex = -1
        End If

        chkFilterOnOff.Checked = False

        If Not IsNothing(fmMain.LoggingHandle) Then fmMain.LoggingHandle.EnableLogging()

        If Not IsNothing(fmMain.LoggingHandle) Then
            fmMain.LoggingHandle.LogEquipment("ALL", "ALL", 0, "ALL RESET", 0)
        End If

        hasChanges = True

    End Sub

    Sub InitForm()

        Dim PDOLL As Integer
        Dim PSLOT As Integer

        Dim Height As Integer
        Dim Width As Integer

        For PDOLL = 1 To 2
            For PSLOT = 1 To 15
                ' PDOLL 1 fills gbWeapons and PDOLL 2 fills gbArmour, with slots laid out three
                ' per row. For example, PSLOT 5 gives row Floor(4 / 3) = 1 and column 4 Mod 3 = 1,
                ' so Top is Height + 1 + 32 and Left is Width + 1 + 10.
                Dim newEquipSlot As aosEquipSlot = Equipment.AddNew(PDOLL, PSLOT)

                Dim targetGB As GroupBox = IIf(PDOLL = 1, gbWeapons, gbArmour)

                targetGB.Controls.Add(newEquipSlot)

                ' "/" is floating-point division in VB, so Math.Floor is what turns it into a
                ' whole row number.
                newEquipSlot.Top = CInt(Math.Floor((PSLOT - 1) / 3)) * (newEquipSlot.Height + 1) + 32
                newEquipSlot.Left = (((PSLOT - 1) Mod 3) * (newEquipSlot.Width + 1)) + 10

                newEquipSlot.BringToFront()

                Width = newEquipSlot.Width
                Height = newEquipSlot.Height

            Next
        Next

    End Sub

    Private Sub frmPaperDoll_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' The difference between the outer height and the client height is the border and title
        ' bar, so the form grows or shrinks to fit layoutMain exactly.
        Dim padding As Integer = Me.Height - ClientSize.Height
        Me.Height = Me.layoutMain.Height + padding
    End Sub

End Class
