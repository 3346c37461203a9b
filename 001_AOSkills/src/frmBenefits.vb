' Lets the user pick organisation benefits, each at a chosen QL, and folds their modifiers into
' the character's Misc values and stat slots. PopulateBenefitArray loads every benefit row and its
' QL range from SQLite into org_list and fills lstAvailable. Adding, removing or SetBenefits moves
' items between lstAvailable and lstSelected, then UpdateMisc takes off the modifiers applied last
' time (appliedMods), zeroes Misc and calls ProcessAllBenefits to apply the selection again. That
' method looks up the lowest and highest QL entries per benefit and asks getOrgBenefitModifiers
' for the values at the chosen QL. noRecalc is held True during this so recalcIP is not triggered
' midway.
Option Strict Off
Option Explicit On
Imports System.Math
Imports System.Data.SQLite

Public Class frmBenefits
    ''' <summary>
    ''' Holds one entry per row of the benefit query, so one benefit name can have several entries,
    ''' each with its own QL and AOID.
    ''' </summary>
    Friend org_list As clsOrgBenefitArray
    Dim curQL As Decimal
    ''' <summary>
    ''' ShortName and FullName are parallel: ProcessBenefit swaps ShortName(i) for FullName(i) at
    ''' the same index.
    ''' </summary>
    Dim ShortName() As String = {"Small HQ", "Medium HQ", "Large HQ", "Grid House", "Landing Pad", "Swimming Pool", "Mining Operations"}
    Dim FullName() As String = {"Small Org HQ Management Benefit", "Medium Org HQ Management Benefit", "Large Org HQ Management Benefit", "Grid House Computer Literacy", "Landing Pad Vehicle Experience", "Swimming Pool Body Dev", "Mining Operations Nano Powerup"}
    ' The modifiers ProcessAllBenefits applied last; the stat slots hold other bonuses too, so
    ' UpdateMisc takes these off before it applies the benefits again. Whatever rewrites every
    ' stat slot clears them, since the benefits are then no longer in those slots.
    Friend appliedMods(130) As Integer
    ''' <summary>
    ''' PopulateBenefitArray must run after InitializeComponent because it fills lstAvailable and
    ''' lstSelected.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        PopulateBenefitArray()
    End Sub
    Sub UpdateMisc()

        Dim i As Integer

        ' prevent update of pb in frmMain until this form is completely processed
        noRecalc = True
        ' The zeroing loops below reset only attributes, skills, hp and np; taking appliedMods off
        ' is what removes the old bonuses from the statDSP slots.
        prv_AdjustOrgBenefits(appliedMods, -1)
        ' reset all benefits to zero
        For i = 0 To NUM_ATTRS - 1
            attrCA(i).Misc = 0
        Next i

        For i = 0 To NUM_SKILLS - 1
            skillsCA(i).Misc = 0
        Next i

        hpCA.Misc = 0
        npCA.Misc = 0

        ProcessAllBenefits()

        ' allow frmMain UpdateFormDisplay() to occur (but do not do CheckMisc() as CheckMisc() calls this procedure and creates an infinite loop)
        noRecalc = False

        ' update pb values in frmMain
        recalcIP()

    End Sub
    ''' <summary>
    ''' Every slot starts at -1 instead of 0, so slots still at -1 afterwards are left out of
    ''' lstBonuses, and the +1 on display offsets that start value. Bonuses use the QL now in nudQL,
    ''' not the item's stored QL.
    ''' </summary>
    Private Sub SetOrgBenefitBonuses(ByVal ob As clsOrgBenefitListItem)
        Dim i As Integer, lo_aoid As Integer, hi_aoid As Integer, lo_ql As Integer, hi_ql As Integer
        Dim tSkill As Integer
        Dim strTemp As String
        Dim tmpMods(130) As Integer

        'set all values to null
        For i = 0 To tmpMods.Length - 1
            tmpMods(i) = -1
        Next i

        prv_FindAOIDs(ob, lo_ql, hi_ql, lo_aoid, hi_aoid)
        getOrgBenefitModifiers(lo_aoid, hi_aoid, nudQL.Value, tmpMods)
        lstBonuses.Items.Clear()

        For i = 0 To tmpMods.Length - 1
            If tmpMods(i) <> -1 Then
                ' Slot layout shared with prv_AdjustOrgBenefits: 0-68 skills, 69-74 attributes, 75
                ' hp, 76 pd, 77 and up stats. Here slots become dictionary IDs, e.g. slot 70 gives
                ' 201 and slot 80 gives 403.
                If i >= 0 And i <= 68 Then
                    ' we are skill
                    tSkill = i
                ElseIf i >= 69 And i <= 74 Then
                    'we are attribute
                    tSkill = i + 200 - 69
                ElseIf i = 75 Then
                    ' we are hp
                    tSkill = 100
                ElseIf i = 76 Then
                    ' we are pd
                    tSkill = 101
                Else
                    ' we are a stat
                    tSkill = i + 400 - 77
                End If

                strTemp = objSkillDict.Find_AOSName_From_AOSID(tSkill)
                lstBonuses.Items.Add(strTemp & " : " & (tmpMods(i) + 1))
            End If
        Next i

    End Sub
    Private Sub lstAvailable_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstAvailable.SelectedIndexChanged
        Dim ob As clsOrgBenefit
        ' If no org_list entry has this name, these defaults go to nudQL unchanged.
        Dim minql_range As Integer = 301, maxql_range As Integer = 0
        If lstAvailable.SelectedIndex = -1 Then Exit Sub

        With DirectCast(lstAvailable.Items(lstAvailable.SelectedIndex), clsOrgBenefitListItem)
            For Each ob In org_list
                If ob.Name = .Name Then
                    minql_range = ob.MinQL
                    maxql_range = ob.MaxQL
                    Exit For
                End If
            Next
            nudQL.Minimum = minql_range
            nudQL.Maximum = maxql_range
            ' Setting Value raises nudQL_ValueChanged, which redraws the bonuses for the
            ' lstAvailable selection before the explicit call below.
            nudQL.Value = minql_range

            SetOrgBenefitBonuses(DirectCast(lstAvailable.Items(lstAvailable.SelectedIndex), clsOrgBenefitListItem))

        End With
    End Sub
    Private Sub lstSelected_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstSelected.SelectedIndexChanged
        Dim ob As clsOrgBenefit
        Dim minql_range As Integer = 301, maxql_range As Integer = 0

        If lstSelected.SelectedIndex = -1 Then Exit Sub

        With DirectCast(lstSelected.Items(lstSelected.SelectedIndex), clsOrgBenefitListItem)
            For Each ob In org_list
                If ob.Name = .Name Then
                    minql_range = ob.MinQL
                    maxql_range = ob.MaxQL
                    Exit For
                End If
            Next
            nudQL.Minimum = minql_range
            nudQL.Maximum = maxql_range
            ' A selected item shows its stored QL, not the range minimum. nudQL_ValueChanged reads
            ' lstAvailable's selection, so the call below is what shows this item's bonuses.
            nudQL.Value = .QL

            SetOrgBenefitBonuses(DirectCast(lstSelected.Items(lstSelected.SelectedIndex), clsOrgBenefitListItem))

        End With

    End Sub
    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click

        UpdateMisc()
        Hide()

    End Sub
    Private Sub nudQL_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudQL.ValueChanged
        If lstAvailable.SelectedIndex = -1 Then Exit Sub
        SetOrgBenefitBonuses(DirectCast(lstAvailable.Items(lstAvailable.SelectedIndex), clsOrgBenefitListItem))
    End Sub
    Private Sub nudQL_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudQL.Enter
        ' Kept so nudQL_Leave only recomputes the bonus list when the value really changed while
        ' the control had focus.
        curQL = nudQL.Value
    End Sub
    Private Sub nudQL_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudQL.Leave
        If nudQL.Value = curQL Then Exit Sub
        If lstAvailable.SelectedIndex = -1 Then Exit Sub
        SetOrgBenefitBonuses(DirectCast(lstAvailable.Items(lstAvailable.SelectedIndex), clsOrgBenefitListItem))
    End Sub
    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click

        Dim ob As clsOrgBenefitListItem

        If lstAvailable.SelectedIndex = -1 Then Exit Sub

        ob = DirectCast(lstAvailable.Items(lstAvailable.SelectedIndex), clsOrgBenefitListItem)
        lstAvailable.Items.Remove(ob)
        ' The QL is read from nudQL at the moment of adding; ProcessAllBenefits later uses this
        ' stored value.
        ob.QL = nudQL.Value
        lstSelected.Items.Add(ob)

        UpdateMisc()
        ' all changes are easily recoverable and therefore do not merit throwing up the savedata reminder msg box
        hasChanges = True
    End Sub
    Private Sub cmdRem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRem.Click

        Dim ob As clsOrgBenefitListItem

        If lstSelected.SelectedIndex = -1 Then Exit Sub

        ob = DirectCast(lstSelected.Items(lstSelected.SelectedIndex), clsOrgBenefitListItem)
        lstSelected.Items.Remove(ob)
        ' An item back in lstAvailable has no QL; ProcessBenefit and ClearAllocatedBenefits keep
        ' the same rule.
        ob.QL = 0
        lstAvailable.Items.Add(ob)

        UpdateMisc()
        hasChanges = True
    End Sub
    Private Sub cmdMin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMin.Click
        nudQL.Value = nudQL.Minimum
    End Sub
    Private Sub cmdMax_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMax.Click
        nudQL.Value = nudQL.Maximum
    End Sub
    Sub PopulateBenefitArray()
        Dim hi_ql As Integer, lo_ql As Integer
        Dim ob As clsOrgBenefit
        Dim sbenefit_name As String
        Dim sType As String
        Dim sData As SQLiteDataReader
        Dim iAOID As Integer
        Dim iQL As Integer

        lstAvailable.Items.Clear()
        lstSelected.Items.Clear()

        ' Rebuilt from scratch, so calling this again drops any earlier entries.
        org_list = New clsOrgBenefitArray

        'Populate list
        sData = getBenefitList()
        While sData.Read
            ' Option Strict Off lets these string results convert implicitly to Integer.
            iAOID = sData("aoid").ToString
            sbenefit_name = sData("name").ToString
            iQL = sData("ql").ToString
            sType = sData("type").ToString
            ob = org_list.AddNew(iAOID, sbenefit_name, iQL, sType)
        End While
        sData.Close()

        'Get QL ranges
        sData = getBenefitListQLs()
        While sData.Read
            sbenefit_name = sData("name").ToString
            lo_ql = sData("min_ql").ToString
            hi_ql = sData("max_ql").ToString
            sType = sData("type").ToString
            For Each ob In org_list
                ' Unlike prv_FindAOIDs, this match checks the type as well as the name, and it
                ' sets the range on every entry that matches.
                If ob.Name = sbenefit_name And ob.Type = sType Then
                    ob.MinQL = lo_ql
                    ob.MaxQL = hi_ql
                End If
            Next
            ' One list item per QL-range row, labelled "type: name".
            lstAvailable.Items.Add(New clsOrgBenefitListItem(sType & ": " & sbenefit_name))
        End While
        sData.Close()

    End Sub
    ''' <summary>
    ''' Replaces the whole selection: clear first, move each listed benefit over, then apply
    ''' modifiers once at the end.
    ''' </summary>
    Public Sub SetBenefits(ByRef BenefitStringArray As ArrayList)

        Dim sBene As String

        ClearAllocatedBenefits()

        For Each sBene In BenefitStringArray
            ProcessBenefit(sBene)
        Next

        UpdateMisc()

    End Sub
    Private Sub ProcessBenefit(ByRef benefits As String)
        Dim i As Integer
        Dim tempstring As String
        Dim benefit_name As String

        Dim ob As clsOrgBenefitListItem
        Dim ob_dummy As clsOrgBenefitListItem
        Dim index As Integer
        Dim benefit_ql As Integer

        ' Expects strings like "Small HQ @ QL 100": "@" is at index 9, so Substring(0, 8) gives
        ' "Small HQ" (the -1 drops the space), and text after "@ QL" (index 13) is " 100", which
        ' CInt turns into 100.
        benefit_name = benefits.Substring(0, benefits.IndexOf("@", StringComparison.Ordinal) - 1)
        benefit_ql = CInt(benefits.Substring(benefits.IndexOf("@ QL", StringComparison.Ordinal) + 4))

        For i = 0 To ShortName.Length - 1
            If benefit_name = ShortName(i) Then
                benefit_name = FullName(i)
                Exit For
            End If
        Next

        ' The match rests on clsOrgBenefitListItem.Equals, so the "DUMMY" type part counts only as
        ' far as that method compares it. A name with no match leaves index at -1 and the string
        ' is ignored.
        ob_dummy = New clsOrgBenefitListItem("DUMMY: " & benefit_name)
        index = -1

        For i = 0 To fmBene.lstAvailable.Items.Count - 1
            ob = DirectCast(fmBene.lstAvailable.Items(i), clsOrgBenefitListItem)
            If ob_dummy.Equals(ob) Then
                index = i
                Exit For
            End If
        Next

        If index <> -1 Then
            tempstring = DirectCast(lstAvailable.Items(index), clsOrgBenefitListItem).Label
            lstAvailable.Items.RemoveAt(index)
            ' A fresh item built from the matched label carries the QL parsed from the string.
            ob = New clsOrgBenefitListItem(tempstring)
            ob.QL = benefit_ql
            lstSelected.Items.Add(ob)
        End If

    End Sub
    Sub ClearAllocatedBenefits()
        ' remove all currently selected OrgBenefits
        Dim ob_tmp As clsOrgBenefitListItem
        Dim ob_tmp2 As clsOrgBenefitListItem

        For Each ob_tmp In lstSelected.Items
            ' New items with QL 0 go back to lstAvailable; lstSelected is cleared after the loop
            ' because removing items from the collection being looped over would break the For
            ' Each.
            ob_tmp2 = New clsOrgBenefitListItem(ob_tmp.Label)
            ob_tmp2.QL = 0
            lstAvailable.Items.Add(ob_tmp2)
        Next

        lstSelected.Items.Clear()

    End Sub
    ''' <summary>
    ''' Among org_list entries with the same name, returns the lowest and highest QL and their
    ''' AOIDs; e.g. entries at QL 1 and QL 200 give lo_ql 1 and hi_ql 200 with their own AOIDs. With
    ''' no match both AOIDs stay -1.
    ''' </summary>
    Private Sub prv_FindAOIDs(ByRef ob As clsOrgBenefitListItem, ByRef lo_ql As Integer, ByRef hi_ql As Integer, ByRef lo_aoid As Integer, ByRef hi_aoid As Integer)

        ' only search for AOIDs in the org_list
        lo_aoid = -1 : hi_aoid = -1 : lo_ql = 999 : hi_ql = 0

        For Each ob_tmp As clsOrgBenefit In org_list
            If ob_tmp.Name = ob.Name Then
                If ob_tmp.QL < lo_ql Then
                    lo_ql = ob_tmp.QL
                    lo_aoid = ob_tmp.AOID
                End If
                If ob_tmp.QL > hi_ql Then
                    hi_ql = ob_tmp.QL
                    hi_aoid = ob_tmp.AOID
                End If
            End If
        Next

    End Sub
    Sub Reset()

        Dim bOldValueIsTrue As Boolean

        ' this variable prevents Sub recalcIP from processing all benefits again when the frmBenefit form is not completely built.
        bOldValueIsTrue = noRecalc
        noRecalc = True
        prv_AdjustOrgBenefits(appliedMods, -1)

        Dim i As Integer
        For i = 0 To NUM_ATTRS - 1
            attrCA(i).Misc = 0
        Next i
        For i = 0 To NUM_SKILLS - 1
            skillsCA(i).Misc = 0
        Next i
        hpCA.Misc = 0
        npCA.Misc = 0

        ClearAllocatedBenefits()
        ' A zeroed array means the next UpdateMisc takes nothing off, since the benefits were just
        ' removed above.
        appliedMods = New Integer(130) {}
        noRecalc = bOldValueIsTrue

        recalcIP()

    End Sub
    Sub ProcessAllBenefits()
        Dim org_ob As clsOrgBenefitListItem
        Dim lo_ql As Integer, hi_ql As Integer, lo_aoid As Integer, hi_aoid As Integer
        Dim tmpMods(130) As Integer


        ' tmpMods is shared across all selected benefits and starts at zero; items whose AOIDs
        ' were not found add nothing.
        For Each org_ob In lstSelected.Items

            prv_FindAOIDs(org_ob, lo_ql, hi_ql, lo_aoid, hi_aoid)

            If lo_aoid <> -1 And hi_aoid <> -1 Then
                getOrgBenefitModifiers(lo_aoid, hi_aoid, org_ob.QL, tmpMods)
            End If
        Next

        prv_AdjustOrgBenefits(tmpMods, 1)
        ' Recorded so the next UpdateMisc or Reset can subtract exactly what was added here.
        appliedMods = tmpMods

    End Sub
    ''' <summary>
    ''' Fetches the delta modifier strings for both the lowest and highest QL items and hands them
    ''' with the chosen QL to ParseInterpolateAndAppend, which writes into tmpMods.
    ''' </summary>
    Sub getOrgBenefitModifiers(ByVal lo_aoid As Integer, ByVal hi_aoid As Integer, ByVal ql As Integer, ByRef tmpMods() As Integer)
        Dim lo_mods As String = modSQLite.getStrModifiersByType(lo_aoid, EffectTypes.Deltas, True)
        Dim hi_mods As String = modSQLite.getStrModifiersByType(hi_aoid, EffectTypes.Deltas, True)
        ParseInterpolateAndAppend(lo_aoid, hi_aoid, lo_mods, hi_mods, ql, tmpMods)
    End Sub
    ''' <summary>
    ''' Callers pass adjust as 1 to apply and -1 to remove; zero slots are skipped. E.g. slot 80
    ''' holding 5 with adjust -1 lowers statDSP(3).StatValue by 5.
    ''' </summary>
    Private Sub prv_AdjustOrgBenefits(ByRef tmpMods() As Integer, ByVal adjust As Integer)
        Dim i As Integer
        For i = 0 To tmpMods.Length - 1
            If tmpMods(i) <> 0 Then
                If i >= 0 And i <= 68 Then
                    ' we are skill
                    skillsCA(i).Misc = skillsCA(i).Misc + tmpMods(i) * adjust
                ElseIf i >= 69 And i <= 74 Then
                    ' we are attribute
                    attrCA(i - 69).Misc = attrCA(i - 69).Misc + tmpMods(i) * adjust
                ElseIf i = 75 Then
                    ' we are hp
                    hpCA.Misc = hpCA.Misc + tmpMods(i) * adjust
                ElseIf i = 76 Then
                    ' we are pd
                    npCA.Misc = npCA.Misc + tmpMods(i) * adjust
                Else
                    ' we are a stat
                    statDSP(i - 77).StatValue = CInt(statDSP(i - 77).StatValue) + tmpMods(i) * adjust
                End If
            End If
        Next
    End Sub
    Private Sub frmBenefits_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' put form in the same place as last time it was displayed this session
        Me.Top = form_positions(FORM_ORG, FORM_TOP)
        Me.Left = form_positions(FORM_ORG, FORM_LEFT)
        Me.Width = form_positions(FORM_ORG, FORM_WIDTH)
        Me.Height = form_positions(FORM_ORG, FORM_HEIGHT)

        ' Records that the form has been shown this session.
        fmBeneShown = True
    End Sub
    Private Sub frmBenefits_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        Dim ctl_benefit_width As Integer
        Dim lst_empty_space As Integer

        Dim g As Graphics = CreateGraphics()
        ' Scale factor against 96 dpi: at 144 dpi this is 1.5, so the lists are 4.5 pixels shorter
        ' than flowBenefits and the close button sits 18 pixels above the bottom.
        Dim current_dpi As Double = g.DpiX / 96
        g.Dispose()

        'Get the width of QL zone contents
        ctl_benefit_width = flowBenefitsQL.Width

        'Get difference between flowbenefits and it's contents
        'Put listboxes in the middle of available area
        lst_empty_space = flowBenefits.Width - flowBenefitsControls.Width
        ' "/" gives a Double here; Option Strict Off rounds it implicitly when it is assigned to
        ' an Integer property.
        flowBenefits.Left = ClientSize.Width / 2 - flowBenefits.Width / 2

        'Set middle button widths to that of the QL area
        cmdAdd.Width = ctl_benefit_width
        cmdRem.Width = ctl_benefit_width

        lstBonuses.Width = ctl_benefit_width

        'Set proportional heights
        lstAvailable.Height = flowBenefits.Height - current_dpi * 3
        lstSelected.Height = flowBenefits.Height - current_dpi * 3

        'Set proportional widths
        lstAvailable.Width = lst_empty_space / 2 - (flowBenefits.Margin.Left + flowBenefits.Margin.Right + flowBenefitsControls.Margin.Left + flowBenefitsControls.Margin.Right)
        lstSelected.Width = lst_empty_space / 2 - (flowBenefits.Margin.Left + flowBenefits.Margin.Right + flowBenefitsControls.Margin.Left + flowBenefitsControls.Margin.Right)

        'Center close button
        cmdClose.Left = ClientSize.Width / 2 - cmdClose.Width / 2
        cmdClose.Top = ClientSize.Height - cmdClose.Height - (current_dpi * 12)
    End Sub
End Class
