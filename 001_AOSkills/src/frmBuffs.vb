' A form that lets the user pick buffs from a cached list, grouped by profession or under
' "General" and "Misc", and applies each picked buff's modifiers to the character's skills,
' attributes, health, nano and stat displays. The constructor loads every buff from the SQLite
' cache into buff_list, and the profession combo box then fills lstAvailable from that list.
' Loading or unloading moves an item between lstAvailable and lstSelected, adds or subtracts its
' modifiers through prv_AdjustBuffs, then calls recalcIP. Each clsBuff's Selected flag keeps the
' two lists apart, because the combo filter skips selected buffs. SetBuffs replaces the whole
' selection from a list of buff strings through Reset and ProcessBuff.
Imports System.Data.SQLite
Public Class frmBuffs

    ''' <summary>
    ''' Maps combo indices 0 to 13 to the Prof value stored on a buff, and Array.IndexOf maps back:
    ''' index 0 gives Prof 6, and Prof 6 gives index 0. Indices 14 and 15 skip this table and stand
    ''' for Prof -1 and -2.
    ''' </summary>
    Public Shared profReverseLookup() As Integer = {6, 5, 8, 10, 9, 3, 4, 14, 2, 12, 11, 15, 1, 7}
    'buff_list is the list of all possible buffs
    Friend buff_list As clsBuffArray

    Public Sub New()
        InitializeComponent()
        ' buff_list must be filled before Load, because setting the combo index in Load runs the
        ' filter handler, which walks buff_list.
        PopulateBuffArray()
    End Sub

    Private Sub frmBuffs_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer

        cmbProfSelector.Items.Clear()

        For i = 0 To NUM_PROFS - 1
            'add the current profession to the list
            cmbProfSelector.Items.Add(profNames(i))
        Next i
        cmbProfSelector.Items.Add("General")
        cmbProfSelector.Items.Add("Misc")
        ' Setting the index raises cmbProfSelector_SelectedIndexChanged, which treats 14 as Prof
        ' -1 and fills lstAvailable with those buffs.
        cmbProfSelector.SelectedIndex = 14


        'Now do the autopositioning
        Top = form_positions(FORM_BUFF, FORM_TOP)
        Left = form_positions(FORM_BUFF, FORM_LEFT)
        Width = form_positions(FORM_BUFF, FORM_WIDTH)
        Height = form_positions(FORM_BUFF, FORM_HEIGHT)
        'and set the flag
        fmBuffShown = True
    End Sub


    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        'clear the form
        Hide()
    End Sub


    ''' <summary>
    ''' Modifier arrays share one index layout: 0 to 68 are skillsCA, 69 to 74 are attrCA(cnt - 69),
    ''' 75 is health, 76 is nano, and 77 upward are statDSP(cnt - 77). An adjust of 1 applies a buff
    ''' and -1 removes it, so mods(70) = 5 with adjust -1 lowers attrCA(1).Buff by 5. Zero entries
    ''' are skipped.
    ''' </summary>
    Private Sub prv_AdjustBuffs(ByRef tmpMods() As Integer, ByVal adjust As Integer)
        Dim cnt As Integer
        For cnt = 0 To tmpMods.Length - 1
            If tmpMods(cnt) <> 0 Then
                If Not cnt < 0 And Not cnt > 68 Then
                    skillsCA(cnt).Buff = skillsCA(cnt).Buff + tmpMods(cnt) * adjust
                ElseIf Not cnt < 69 And Not cnt > 74 Then
                    attrCA(cnt - 69).Buff = attrCA(cnt - 69).Buff + tmpMods(cnt) * adjust
                ElseIf cnt = 75 Then
                    hpCA.Buff = hpCA.Buff + tmpMods(cnt) * adjust
                ElseIf cnt = 76 Then
                    npCA.Buff = npCA.Buff + tmpMods(cnt) * adjust
                Else
                    ' Stat displays hold text, so the value is parsed, changed and written back as
                    ' a string.
                    statDSP(cnt - 77).StatValue = CStr(CInt(statDSP(cnt - 77).StatValue) + tmpMods(cnt) * adjust)
                End If
            End If
        Next
    End Sub

    Private Sub cmdLoadBuff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLoadBuff.Click
        Dim tmpBL As clsBuffListItem
        ' Bound 130 gives 131 slots, indices 0 to 130, in the layout used by prv_AdjustBuffs.
        Dim mods() As Integer = New Integer(130) {}
        Dim cnt As Integer

        'if nothing is selected, all is well!
        If lstAvailable.SelectedIndex <> -1 Then

            'now its time to make a loaded buff copy
            tmpBL = DirectCast(lstAvailable.Items(lstAvailable.SelectedIndex), clsBuffListItem)

            'check we're not trying to add the same item twice
            For cnt = 0 To lstSelected.Items.Count - 1
                ' Duplicates are detected by AOID alone, so two items with the same AOID but
                ' different names count as one.
                If DirectCast(lstSelected.Items(cnt), clsBuffListItem).AOID = tmpBL.AOID Then
                    MsgBox("That Buff has already been added.", MsgBoxStyle.OkOnly, "Manage Buffs")
                    Return
                End If
            Next
            'Find and add the modifiers
            tmpBL.GetModifiers(mods)


            'remove the list item from the ctrl_listAvailable list and add it to the 
            'ctrl_listSelected list
            lstAvailable.Items.Remove(tmpBL)
            lstSelected.Items.Add(tmpBL)

            Dim tmpBuff As clsBuff
            ' Marking the buff Selected keeps it out of lstAvailable whenever the combo filter
            ' runs again.
            tmpBuff = buff_list.Find(tmpBL.AOID)
            If tmpBuff IsNot Nothing Then tmpBuff.Selected = True
            prv_AdjustBuffs(mods, 1)
            recalcIP()
        End If
    End Sub

    Private Sub cmdUnloadBuff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUnloadBuff.Click
        Dim tmpBL As clsBuffListItem
        Dim mods() As Integer = New Integer(130) {}
        'if nothing is selected, all is well!
        If lstSelected.SelectedIndex <> -1 Then

            'now its time to remove a unloaded buff copy
            tmpBL = DirectCast(lstSelected.Items(lstSelected.SelectedIndex), clsBuffListItem)
            'Find and add the modifiers
            tmpBL.GetModifiers(mods)

            'remove the buff from the selected list
            lstSelected.Items.Remove(tmpBL)

            Dim thisBuff As clsBuff
            thisBuff = buff_list.Find(tmpBL.AOID)
            Dim tmpPROF As Integer
            ' The buff's Prof is turned back into a combo index: -2 becomes 15 (Misc), -1 becomes
            ' 14 (General), and other values go through profReverseLookup.
            If thisBuff.Prof = -2 Then
                tmpPROF = 15
            ElseIf thisBuff.Prof = -1 Then
                tmpPROF = 14
            Else
                tmpPROF = Array.IndexOf(profReverseLookup, thisBuff.Prof)
            End If
            ' The combo is switched to the buff's category and then restored. If the two indices
            ' differ, restoring reruns the filter while the buff is still Selected, so it shows
            ' only in its own category. If they match, no change event fires and the item simply
            ' stays in lstAvailable.
            Dim tmpCurrent As Integer = cmbProfSelector.SelectedIndex
            cmbProfSelector.SelectedIndex = tmpPROF
            lstAvailable.Items.Add(tmpBL)
            cmbProfSelector.SelectedIndex = tmpCurrent
            If thisBuff IsNot Nothing Then thisBuff.Selected = False
            ' Subtracts exactly what loading added, using the same modifier array.
            prv_AdjustBuffs(mods, -1)
            recalcIP()
        End If
    End Sub
    ''' <summary>
    ''' Lists each non-zero modifier of the highlighted buff as "name : value". The array index is
    ''' turned into a skill ID by MapArrayIDToAOSID, and objSkillDict gives the name.
    ''' </summary>
    Private Sub lstAvailable_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstAvailable.SelectedIndexChanged
        Dim mods() As Integer = New Integer(130) {}
        Dim j As Integer
        Dim str As String


        'if anything is selected, find the details of the buff and show them
        If lstAvailable.SelectedIndex <> -1 Then

            Dim tmpBL As clsBuffListItem
            tmpBL = DirectCast(lstAvailable.Items(lstAvailable.SelectedIndex), clsBuffListItem)

            'Find and add the modifiers
            tmpBL.GetModifiers(mods)

            'finally display the modifiers!
            lstDisplay.Items.Clear()
            For j = 0 To mods.Length - 1
                If mods(j) <> 0 Then
                    str = objSkillDict.Find_AOSName_From_AOSID(MapArrayIDToAOSID(j))
                    lstDisplay.Items.Add(str + " : " + CStr(mods(j)))
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Same modifier display as for lstAvailable, but for the highlighted entry in lstSelected.
    ''' </summary>
    Private Sub lstBuffs_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstSelected.SelectedIndexChanged
        Dim mods() As Integer = New Integer(130) {}
        Dim j As Integer
        Dim str As String

        'if anything is selected, find the details of the buff and show them
        If lstSelected.SelectedIndex <> -1 Then

            Dim tmpBL As clsBuffListItem
            tmpBL = DirectCast(lstSelected.Items(lstSelected.SelectedIndex), clsBuffListItem)

            'Find and add the modifiers
            tmpBL.GetModifiers(mods)

            'finally display the modifiers!
            lstDisplay.Items.Clear()
            For j = 0 To mods.Length - 1
                If mods(j) <> 0 Then
                    str = objSkillDict.Find_AOSName_From_AOSID(MapArrayIDToAOSID(j))
                    lstDisplay.Items.Add(str + " : " + CStr(mods(j)))
                End If
            Next
        End If
    End Sub

    Private Sub cmbProfSelector_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbProfSelector.SelectedIndexChanged

        ' Reset and ProcessBuff set -1 on purpose, so the handler returns without touching
        ' lstAvailable.
        If cmbProfSelector.SelectedIndex = -1 Then Return

        lstAvailable.Items.Clear()

        For Each tmpBuff As clsBuff In buff_list
            Dim tmpProfIndex As Integer
            If cmbProfSelector.SelectedIndex = 14 Then
                tmpProfIndex = -1
            ElseIf cmbProfSelector.SelectedIndex = 15 Then
                tmpProfIndex = -2
            Else
                tmpProfIndex = profReverseLookup(cmbProfSelector.SelectedIndex)
            End If

            ' A buff is shown only if its Prof matches the category and it is not Selected. A buff
            ' that is not self-only always passes. A self-only buff passes if fmMain.ProfIndex
            ' equals the combo index, or the category is General or Misc. Any IsFPAble buff passes
            ' when fmMain.ProfIndex is 1.
            If tmpBuff.Prof = tmpProfIndex And ((((fmMain.ProfIndex = 1) And tmpBuff.IsFPAble) Or (fmMain.ProfIndex = cmbProfSelector.SelectedIndex) And tmpBuff.IsSelf) Or (tmpProfIndex = -1 And tmpBuff.IsSelf) Or (tmpProfIndex = -2 And tmpBuff.IsSelf) Or Not tmpBuff.IsSelf) And Not tmpBuff.Selected Then
                Dim tmpBuffListItem As New clsBuffListItem(tmpBuff.AOID, tmpBuff.Name)
                If Not lstSelected.Items.Contains(tmpBuffListItem) Then
                    lstAvailable.Items.Add(tmpBuffListItem)
                End If
            End If
        Next
        
    End Sub

    ''' <summary>
    ''' Fills buff_list from tblBuffList, creating the table if it is missing and populating it if
    ''' it is empty. If creation fails, a message is shown and buff_list stays empty.
    ''' </summary>
    Public Sub PopulateBuffArray()

        'creates the skill the strings and places them in the arrays. 
        Dim tmpSkill As String
        Dim tmpProf As Integer
        Dim tmpTarget As Integer
        Dim tmpSelf As Integer

        buff_list = New clsBuffArray

        ' AndAlso means CreateBuffCache runs only when the table does not exist yet.
        If Not checkTableExists("tblBuffList") AndAlso Not CreateBuffCache() Then
            MsgBox("An error occured during the initialisation of the buff cache", MsgBoxStyle.Critical, My.Application.Info.Title)
            Return
        End If

        If Not checkTablePopulated("tblBuffList") Then PopulateBuffCache()

        ' Each row gives AOID, name, prof, target and the FPAble column, passed in that order to
        ' AddNew.
        With getBuffListFromCache()
            While .Read()
                tmpSkill = .Item("aoid").ToString
                Dim tmpAOID As Integer = CInt(tmpSkill)
                Dim tmpName As String = .Item("name").ToString
                tmpProf = CInt(.Item("prof").ToString())
                tmpTarget = CInt(.Item("target").ToString)
                tmpSelf = CInt(.Item("FPAble").ToString)
                Dim tmpItem As clsBuff = buff_list.AddNew(tmpAOID, tmpName, tmpProf, tmpTarget, tmpSelf)
            End While
            .Close()
        End With

    End Sub

    Public Sub SetBuffs(ByRef BuffStringArray As ArrayList)
        Dim mods() As Integer = New Integer(130) {}
        ' Reset first so buffs already applied are not counted twice. Reset zeroes the skill,
        ' attribute, health and nano parts; the stat parts of the buffs are taken off here.
        For Each tmpBL As clsBuffListItem In lstSelected.Items
            tmpBL.GetModifiers(mods)
        Next
        ' Zeroing indices 0 to 76 leaves only the stat entries (77 upward) to be subtracted, since
        ' ClearBuffs inside Reset zeroes the rest.
        Array.Clear(mods, 0, 77)
        prv_AdjustBuffs(mods, -1)
        Reset()
        For Each buff As String In BuffStringArray
            ProcessBuff(buff)
        Next

    End Sub

    Public Sub ClearBuffs()

        'clear buffs
        Dim i As Integer

        ' noRecalc is held True while the buffs are zeroed. Its earlier value is restored before
        ' the single recalcIP call, so a caller's setting is kept.
        Dim oldnoRecalc As Boolean = noRecalc
        noRecalc = True

        For i = 0 To NUM_ATTRS - 1
            attrCA(i).Buff = 0
        Next
        For i = 0 To NUM_SKILLS - 1
            skillsCA(i).Buff = 0
        Next
        ' Stat displays are not touched here; callers that need them adjusted subtract them
        ' through prv_AdjustBuffs.
        hpCA.Buff = 0
        npCA.Buff = 0

        noRecalc = oldnoRecalc

        'now correct the ip
        recalcIP()

    End Sub

    Public Sub Reset()
        ' Setting -1 first makes the filter handler return early, so lstAvailable is not refilled
        ' while the lists are being cleared.
        cmbProfSelector.SelectedIndex = -1
        lstAvailable.Items.Clear()
        lstSelected.Items.Clear()
        For Each tmpBuff As clsBuff In buff_list
            tmpBuff.Selected = False
        Next

        ClearBuffs()
    End Sub

    ''' <summary>
    ''' Applies one buff by name. It gets the AOID from getBuffAOID and uses only the first
    ''' buff_list entry whose AOID and name both match. That entry is marked Selected, added to
    ''' lstSelected and applied with adjust 1. A string with no match changes nothing.
    ''' </summary>
    Private Sub ProcessBuff(ByRef buff As String)
        Dim tmpAOID As Integer
        Dim tmpBuffItem As clsBuffListItem
        Dim tmpProf As Integer
        Dim tmpItem As clsBuff
        Dim mods() As Integer = New Integer(130) {}
        Dim found As Boolean = False

        tmpProf = cmbProfSelector.SelectedIndex
        tmpAOID = getBuffAOID(buff)

        For Each tmpItem In buff_list
            If tmpItem.AOID = tmpAOID And tmpItem.Name = buff Then
                tmpItem.Selected = True
                ' The found flag is set only when the buff belongs to the category currently
                ' chosen in the combo. For example, with the combo at 14 and a buff of Prof -1,
                ' found is True. After Reset the index is -1, so found stays False.
                If ((tmpProf <> -1 And tmpProf <> 14 And tmpItem.Prof = tmpProf Or (tmpProf = 14 And tmpItem.Prof = -1) Or (tmpProf = 15 And tmpItem.Prof = -2))) Then found = True
                tmpBuffItem = New clsBuffListItem(tmpAOID, buff)
                lstSelected.Items.Add(tmpBuffItem)
                tmpBuffItem.GetModifiers(mods)
                prv_AdjustBuffs(mods, 1)
                Exit For
            End If
        Next
        If found Then
            ' Going through -1 forces a change event, since assigning the same index again would
            ' not refill lstAvailable without the newly selected buff.
            cmbProfSelector.SelectedIndex = -1
            cmbProfSelector.SelectedIndex = tmpProf
        End If
    End Sub

    Private Sub frmBuffs_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Dim g As Graphics = Me.CreateGraphics()
        ' Scale factor relative to 96 DPI: at 144 DPI it is 1.5, so each list becomes totalWidth /
        ' 2 - 3 pixels wide.
        Dim scalingfactor As Double = g.DpiX / 96.0F
        g.Dispose()
        ' The space left after the control panel, the margins and equal left and right padding is
        ' split between the two buff lists.
        Dim totalWidth As Integer = Me.ClientSize.Width - Me.flpBuffControls.Width - Me.flpBuffMain.Margin.Left - Me.flpBuffMain.Margin.Right - Me.flpBuffAvail.Margin.Left - Me.flpBuffAvail.Margin.Right - Me.flpBuffControls.Margin.Right - 2 * flpBuffMain.Left
        Dim totalHeight As Integer = Me.ClientSize.Height - Me.flpBuffMain.Margin.Top - Me.flpBuffMain.Margin.Bottom - Me.cmdClose.Height - 2 * flpBuffMain.Top

        Me.lstAvailable.Width = CInt(totalWidth / 2 - scalingfactor * 2)
        Me.lstSelected.Width = CInt(totalWidth / 2 - scalingfactor * 2)

        Me.cmbProfSelector.Width = Me.lstAvailable.Width

        Me.lstSelected.Height = CInt(totalHeight - scalingfactor * 12)
        Me.lstAvailable.Height = CInt(totalHeight - Me.cmbProfSelector.Height - Me.cmbProfSelector.Margin.Top - Me.cmbProfSelector.Margin.Bottom - scalingfactor * 12)
        ' lstDisplay's height leaves room for the load and unload buttons stacked beside it.
        Me.lstDisplay.Height = CInt(totalHeight - Me.cmdLoadBuff.Height - Me.cmdUnloadBuff.Height - Me.cmdLoadBuff.Margin.Top - Me.cmdLoadBuff.Margin.Bottom - Me.cmdUnloadBuff.Margin.Bottom - scalingfactor * 18)

        ' The Close button is placed just below flpBuffMain and lined up with the button column.
        Me.cmdClose.Top = Me.flpBuffMain.Top + Me.flpBuffMain.Margin.Top + Me.flpBuffMain.Margin.Bottom + Me.flpBuffMain.Height
        Me.cmdClose.Left = Me.flpBuffMain.Left + Me.flpBuffControls.Left + Me.flpBuffControls.Margin.Left
    End Sub

End Class
