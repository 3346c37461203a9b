' Handles the main window's menu, list and form events: it formats value breakdowns, fills the
' status bar, loads and saves perk and misc files through dialogs, prunes AI perks against the
' alien title, toggles action logging and aligns column headings. Load and save handlers pass a
' chosen path to the loadData/saveData routines, then re-sync the perk check lists with
' UpdateCheckboxes. The unsaved-changes prompt in CheckAbortExit reads the shared hasChanges flag
' and guards closing and raw-data import. LoggingHandle is opened and closed only through the
' logging menu item, whose check state records whether a logger is open.
Imports System.ComponentModel
Imports System.IO
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds a one-line breakdown of a skill or attribute, with each figure right-aligned to four
    ''' characters by fixWidth so columns line up in a fixed-width font; for example, a Value of 12
    ''' becomes "  12".
    ''' </summary>
    Private Function formatItem(ByVal itm As aosSkillAttrItem) As String
        Dim tmpStr As String = ""

        tmpStr = fixWidth(itm.Value, 4)
        tmpStr &= "  (Base: " & fixWidth(itm.Unbuffed, 4)
        tmpStr &= " | Implant: " & fixWidth(itm.Implant, 4)
        tmpStr &= " | Buff: " & fixWidth(itm.Buff, 4)
        tmpStr &= " | Equip: " & fixWidth(itm.Other, 4)
        tmpStr &= " | Perk: " & fixWidth(itm.Perk, 4)
        tmpStr &= " | Org: " & fixWidth(itm.Misc, 4) & ")"

        formatItem = tmpStr
    End Function
    ''' <summary>
    ''' Uses the same layout as formatItem for an HP/NP item, but the Base column shows BaseValue
    ''' where formatItem shows Unbuffed.
    ''' </summary>
    Private Function formatItem2(ByVal itm As aosHPNPItem) As String
        Dim tmpStr As String = ""

        tmpStr = fixWidth(itm.Value, 4)
        tmpStr &= "  (Base: " & fixWidth(itm.BaseValue, 4)
        tmpStr &= " | Implant: " & fixWidth(itm.Implant, 4)
        tmpStr &= " | Buff: " & fixWidth(itm.Buff, 4)
        tmpStr &= " | Equip: " & fixWidth(itm.Other, 4)
        tmpStr &= " | Perk: " & fixWidth(itm.Perk, 4)
        tmpStr &= " | Org: " & fixWidth(itm.Misc, 4) & ")"

        formatItem2 = tmpStr
    End Function

    ''' <summary>
    ''' Pads s with spaces to exactly w characters, on the left by default or on the right when
    ''' before is True; Space(w).Substring(0, w - s.Length) yields just the missing spaces, so "12"
    ''' with w = 4 gives "  12", or "12  " with before set.
    ''' </summary>
    Function fixWidth(ByVal s As String, ByVal w As Integer, Optional ByVal before As Boolean = False) As String
        ' Strings longer than w keep only their leftmost w characters, so "12345" at width 4
        ' becomes "1234"; the padding branches below therefore never see a negative length.
        If s.Length > w Then Return s.Substring(0, w)

        If before Then
            Return s & Space(w).Substring(0, w - s.Length)
        Else
            Return Space(w).Substring(0, w - s.Length) & s
        End If
    End Function
    ''' <summary>
    ''' The id encodes both the list and the index: -1 clears the status bar, 0 to 99 index attrCA
    ''' directly, and 100 and above index skillsCA at id - 100, so id 105 describes skillsCA(5).
    ''' </summary>
    Sub showStatus(ByVal id As Integer)
        Dim ctr As Integer

        Dim tmpStr As String = ""
        Dim hasStuff As Boolean = False

        If id = -1 Then
            tmpStr = ""
        ElseIf id < 100 Then
            'Too difficult... AC only has one value/attrib
            tmpStr = attrCA(id).ItemName & ": " & attrCA(id).nudBasicSkill.Minimum & " to " & attrCA(id).nudBasicSkill.Maximum
        Else
            'I am dealing with skills, and we have more information to share
            tmpStr = skillsCA(id - 100).ItemName & ": " & skillsCA(id - 100).nudBasicSkill.Minimum & " to " & skillsCA(id - 100).nudBasicSkill.Maximum
            ' + binds tighter than &, so BaseValue and TrickleDown are added before joining;
            ' BaseValue 5 and TrickleDown 10 show as "15 Base".
            tmpStr &= ", currently " & skillsCA(id - 100).Unbuffed & " (" & skillsCA(id - 100).BaseValue + skillsCA(id - 100).TrickleDown & " Base + " & skillsCA(id - 100).Improvement & " From IP)  "

            ' Lists each attribute with a positive weight in this skill's row of skillAbilities as
            ' a percentage, so a weight of 0.5 shows as "50%". hasStuff places a comma between
            ' entries but not before the first.
            For ctr = 0 To NUM_ATTRS - 1
                If skillAbilities(id - 100, ctr) > 0 Then
                    If hasStuff Then tmpStr &= ", "

                    tmpStr &= attrNames(ctr) & ": " & skillAbilities(id - 100, ctr) * 100 & "%"

                    hasStuff = True
                End If
            Next
        End If

        sbInfo.Text = tmpStr
    End Sub
    ''' <summary>
    ''' After loading, all three perk check lists are refreshed from perkCA, aiperkCA and leperkCA
    ''' so the lists match the loaded perk data.
    ''' </summary>
    Private Sub meLoadPerks_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles meLoadPerks.Click
        Dim fdRes As DialogResult
        Dim fnF As String

        fdRes = fdOpenPerk.ShowDialog(Me)

        If fdRes = DialogResult.OK Then
            fnF = fdOpenPerk.FileName
            loadData_Perk(fnF)

            UpdateCheckboxes(fmMain.lstPerks, perkCA, SLPerks)
            UpdateCheckboxes(fmMain.lstAIPerks, aiperkCA, AIPerks)
            UpdateCheckboxes(fmMain.lstResearch, leperkCA, LEPerks)
        End If
    End Sub

    ''' <summary>
    ''' Loads the misc file only; no lists are refreshed here.
    ''' </summary>
    Private Sub meLoadMisc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles meLoadMisc.Click
        Dim fdRes As DialogResult
        Dim fnF As String

        fdRes = fdOpenMisc.ShowDialog(Me)

        If fdRes = DialogResult.OK Then
            fnF = fdOpenMisc.FileName

            loadData_Misc(fnF)
        End If
    End Sub

    ''' <summary>
    ''' The save handlers write only when the dialog returns OK; cancelling leaves everything
    ''' untouched.
    ''' </summary>
    Private Sub meSavePerks_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles meSavePerks.Click
        Dim fdRes As DialogResult
        Dim fnF As String

        fdRes = fdSavePerk.ShowDialog(Me)

        If fdRes = DialogResult.OK Then
            fnF = fdSavePerk.FileName

            saveData_Perk(fnF)
        End If
    End Sub

    Private Sub meSaveMisc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles meSaveMisc.Click
        Dim fdRes As DialogResult
        Dim fnF As String

        fdRes = fdSaveMisc.ShowDialog(Me)

        If fdRes = DialogResult.OK Then
            fnF = fdSaveMisc.FileName

            saveData_Misc(fnF)
        End If
    End Sub

    ''' <summary>
    ''' Each selection change re-syncs the list's check marks with the SLPerks data.
    ''' </summary>
    Private Sub lstPerks_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstPerks.SelectedIndexChanged
        UpdateCheckboxes(fmMain.lstPerks, perkCA, SLPerks)
    End Sub
    ''' <summary>
    ''' Shows the count of selected SL perks against the allowance for the current level from
    ''' nudLevel, and the count of AI perks in use.
    ''' </summary>
    Sub updatePerks()
        lblPerkPoints.Text = ": " & CountAllSelectedPerks(SLPerks) & "/" & GetNumberOfSLPerks(nudLevel.Value)
        lblAIPerks.Text = "used " & CountAllSelectedPerks(AIPerks)
    End Sub
    Private Sub lstAIPerks_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstAIPerks.SelectedIndexChanged
        UpdateCheckboxes(fmMain.lstAIPerks, aiperkCA, AIPerks)
    End Sub

    Private Sub nudAlienTitle_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudAlienTitle.ValueChanged
        Dim ctr As Integer

        ' The handler reaches fmMain's lists, so it does nothing until fmMain is set.
        If fmMain Is Nothing Then Exit Sub

        ' Only selected AI perks whose alien title requirement is above the current value are
        ' removed. Unselected perks are left alone.
        For ctr = 0 To AIPerks.Count - 1
            If AIPerks(ctr).Selected = True Then
                If AIPerks(ctr).AITitle > nudAlienTitle.Value Then
                    ' A perk is dropped only when it is selected and its AITitle exceeds the new
                    ' alien title; lowering the title from 5 to 3 drops a selected perk that needs
                    ' 4.
                    RemPerk(AIPerks, ctr)
                End If
            End If
        Next

        ' The research list is refreshed along with the AI list, and recalcIP runs last so totals
        ' reflect the pruned perks.
        UpdateCheckboxes(fmMain.lstResearch, leperkCA, LEPerks)
        UpdateCheckboxes(fmMain.lstAIPerks, aiperkCA, AIPerks)

        recalcIP()
    End Sub
    Private Sub lstResearch_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstResearch.SelectedIndexChanged
        UpdateCheckboxes(fmMain.lstResearch, leperkCA, LEPerks)
    End Sub

    Private Sub meEquipConfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles meEquipConfig.Click
        fmPDoll.Show()
    End Sub

    Private Sub meImplantConfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles meImplantConfig.Click
        fmImplant.Show()
    End Sub

    Private Sub meManageBuffs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles meManageBuffs.Click
        fmBuff.Show(Me)
    End Sub

    Private Sub meManageMisc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles meManageMisc.Click
        fmBene.Show(Me)
    End Sub

    ''' <summary>
    ''' Closing is cancelled only when CheckAbortExit reports that the user declined to discard
    ''' changes.
    ''' </summary>
    Private Sub frmMain_FormClosing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.FormClosing
        If CheckAbortExit() Then
            e.Cancel = True
        End If

        ' SaveWindowData runs whether or not the close was cancelled.
        SaveWindowData()
    End Sub

    ''' <summary>
    ''' Keeps fixed margins of 114 pixels in height and 24 in width, so an 800 by 600 form gives a
    ''' 776 by 486 tab control.
    ''' </summary>
    Private Sub frmMain_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        tabControls.Height = Me.Height - 114
        tabControls.Width = Me.Width - 24
    End Sub

    Private Sub meOpenRawData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles meOpenRawData.Click
        ' The unsaved-changes check runs before the file dialog, so declining leaves the current
        ' data in place.
        If CheckAbortExit() Then Exit Sub
        Dim fdRes As DialogResult

        fdRes = fdOpenRawData.ShowDialog(Me)

        If fdRes = DialogResult.OK Then
            currentFile = fdOpenRawData.FileName

            loadRawData(currentFile)
            ' Raw data is an import, not a character file: Save goes through Save As.
            currentFile = ""
            Me.Text = My.Application.Info.Title

            ' Cleared so the freshly imported data does not trigger the unsaved-changes prompt.
            hasChanges = False
        End If
    End Sub

    Private Sub meLoggingToggle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles meLoggingToggle.Click
        ' The menu check mark is the only record of whether a logger is open; unchecking closes it
        ' and clears the handle.
        If meLoggingToggle.Checked Then
            meLoggingToggle.Checked = False
            LoggingHandle.Close()
            LoggingHandle = Nothing
        Else
            meLoggingToggle.Checked = True
            Dim tmpStr As String

            ' The log name is taken from the window title after " : ", reduced to the file name
            ' with every ".xml" removed (case-sensitive), so "Title : chars\foo.xml" gives "foo";
            ' without the separator the name is "unknown".
            If Me.Text.IndexOf(" : ", StringComparison.Ordinal) = -1 Then
                tmpStr = "unknown"
            Else
                tmpStr = Me.Text.Substring(Me.Text.IndexOf(" : ", StringComparison.Ordinal) + 3)
                tmpStr = Path.GetFileName(tmpStr)
                tmpStr = tmpStr.Replace(".xml", "")
            End If

            ' The logger is created with the current level from nudLevel.
            LoggingHandle = New ActionLogger(tmpStr, nudLevel.Value)
        End If
    End Sub
    ''' <summary>
    ''' Places each section's column headings at the horizontal position of attrCA(0)'s spinners,
    ''' adding the spinner's Left to the control's own Left; with the control at 10 and nudBuff at
    ''' 200, the Buff heading lands at 210. Every section uses attrCA(0), so the headings align the
    ''' same way on all tabs.
    ''' </summary>
    Private Sub handleDPIScaling()
        'do everything in frmMain instead of dealing with way too many forms
        '--Abilities
        lblAbilitiesIP.Left = attrCA(0).nudBasicSkill.Left + attrCA(0).Left
        lblAbilitiesImp.Left = attrCA(0).nudImplant.Left + attrCA(0).Left
        lblAbilitiesBuff.Left = attrCA(0).nudBuff.Left + attrCA(0).Left
        lblAbilitiesEquip.Left = attrCA(0).nudOther.Left + attrCA(0).Left
        lblAbilitiesPerk.Left = attrCA(0).nudPerk.Left + attrCA(0).Left
        lblAbilitiesOrg.Left = attrCA(0).nudMisc.Left + attrCA(0).Left

        '--Body Development
        lblBodyIP.Left = attrCA(0).nudBasicSkill.Left + attrCA(0).Left
        lblBodyImp.Left = attrCA(0).nudImplant.Left + attrCA(0).Left
        lblBodyBuff.Left = attrCA(0).nudBuff.Left + attrCA(0).Left
        lblBodyEquip.Left = attrCA(0).nudOther.Left + attrCA(0).Left
        lblBodyPerk.Left = attrCA(0).nudPerk.Left + attrCA(0).Left
        lblBodyOrg.Left = attrCA(0).nudMisc.Left + attrCA(0).Left

        '--Melee
        lblMeleeIP.Left = attrCA(0).nudBasicSkill.Left + attrCA(0).Left
        lblMeleeImp.Left = attrCA(0).nudImplant.Left + attrCA(0).Left
        lblMeleeBuff.Left = attrCA(0).nudBuff.Left + attrCA(0).Left
        lblMeleeEquip.Left = attrCA(0).nudOther.Left + attrCA(0).Left
        lblMeleePerk.Left = attrCA(0).nudPerk.Left + attrCA(0).Left
        lblMeleeOrg.Left = attrCA(0).nudMisc.Left + attrCA(0).Left

        '--Melee Specials
        lblMeleeSpecIP.Left = attrCA(0).nudBasicSkill.Left + attrCA(0).Left
        lblMeleeSpecImp.Left = attrCA(0).nudImplant.Left + attrCA(0).Left
        lblMeleeSpecBuff.Left = attrCA(0).nudBuff.Left + attrCA(0).Left
        lblMeleeSpecEquip.Left = attrCA(0).nudOther.Left + attrCA(0).Left
        lblMeleeSpecPerk.Left = attrCA(0).nudPerk.Left + attrCA(0).Left
        lblMeleeSpecOrg.Left = attrCA(0).nudMisc.Left + attrCA(0).Left

        '--Ranged
        lblRangedIP.Left = attrCA(0).nudBasicSkill.Left + attrCA(0).Left
        lblRangedImp.Left = attrCA(0).nudImplant.Left + attrCA(0).Left
        lblRangedBuff.Left = attrCA(0).nudBuff.Left + attrCA(0).Left
        lblRangedEquip.Left = attrCA(0).nudOther.Left + attrCA(0).Left
        lblRangedPerk.Left = attrCA(0).nudPerk.Left + attrCA(0).Left
        lblRangedOrg.Left = attrCA(0).nudMisc.Left + attrCA(0).Left

        '--Range Specials
        lblRangeSpecIP.Left = attrCA(0).nudBasicSkill.Left + attrCA(0).Left
        lblRangeSpecImp.Left = attrCA(0).nudImplant.Left + attrCA(0).Left
        lblRangeSpecBuff.Left = attrCA(0).nudBuff.Left + attrCA(0).Left
        lblRangeSpecEquip.Left = attrCA(0).nudOther.Left + attrCA(0).Left
        lblRangeSpecPerk.Left = attrCA(0).nudPerk.Left + attrCA(0).Left
        lblRangeSpecOrg.Left = attrCA(0).nudMisc.Left + attrCA(0).Left

        '--Nano
        lblNanoIP.Left = attrCA(0).nudBasicSkill.Left + attrCA(0).Left
        lblNanoImp.Left = attrCA(0).nudImplant.Left + attrCA(0).Left
        lblNanoBuff.Left = attrCA(0).nudBuff.Left + attrCA(0).Left
        lblNanoEquip.Left = attrCA(0).nudOther.Left + attrCA(0).Left
        lblNanoPerk.Left = attrCA(0).nudPerk.Left + attrCA(0).Left
        lblNanoOrg.Left = attrCA(0).nudMisc.Left + attrCA(0).Left

        '--Explore
        lblExploreIP.Left = attrCA(0).nudBasicSkill.Left + attrCA(0).Left
        lblExploreImp.Left = attrCA(0).nudImplant.Left + attrCA(0).Left
        lblExploreBuff.Left = attrCA(0).nudBuff.Left + attrCA(0).Left
        lblExploreEquip.Left = attrCA(0).nudOther.Left + attrCA(0).Left
        lblExplorePerk.Left = attrCA(0).nudPerk.Left + attrCA(0).Left
        lblExploreOrg.Left = attrCA(0).nudMisc.Left + attrCA(0).Left

        '--Combat
        lblCombatIP.Left = attrCA(0).nudBasicSkill.Left + attrCA(0).Left
        lblCombatImp.Left = attrCA(0).nudImplant.Left + attrCA(0).Left
        lblCombatBuff.Left = attrCA(0).nudBuff.Left + attrCA(0).Left
        lblCombatEquip.Left = attrCA(0).nudOther.Left + attrCA(0).Left
        lblCombatPerk.Left = attrCA(0).nudPerk.Left + attrCA(0).Left
        lblCombatOrg.Left = attrCA(0).nudMisc.Left + attrCA(0).Left

        '--Trade
        lblTradeIP.Left = attrCA(0).nudBasicSkill.Left + attrCA(0).Left
        lblTradeImp.Left = attrCA(0).nudImplant.Left + attrCA(0).Left
        lblTradeBuff.Left = attrCA(0).nudBuff.Left + attrCA(0).Left
        lblTradeEquip.Left = attrCA(0).nudOther.Left + attrCA(0).Left
        lblTradePerk.Left = attrCA(0).nudPerk.Left + attrCA(0).Left
        lblTradeOrg.Left = attrCA(0).nudMisc.Left + attrCA(0).Left

        '--Legacy
        lblLegacyIP.Left = attrCA(0).nudBasicSkill.Left + attrCA(0).Left
        lblLegacyImp.Left = attrCA(0).nudImplant.Left + attrCA(0).Left
        lblLegacyBuff.Left = attrCA(0).nudBuff.Left + attrCA(0).Left
        lblLegacyEquip.Left = attrCA(0).nudOther.Left + attrCA(0).Left
        lblLegacyPerk.Left = attrCA(0).nudPerk.Left + attrCA(0).Left
        lblLegacyOrg.Left = attrCA(0).nudMisc.Left + attrCA(0).Left
    End Sub

    ''' <summary>
    ''' Returns True to abort the pending action, which happens only when hasChanges is set and the
    ''' user answers No; with no changes the prompt is skipped and False is returned.
    ''' </summary>
    Private Function CheckAbortExit() As Boolean
        If hasChanges Then
            Dim tmpResult As Integer

            tmpResult = MsgBox("There may be unsaved changes, are you sure?", MsgBoxStyle.YesNo, "Exit...")

            If tmpResult = vbYes Then Return False Else Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Both reset handlers pass a fixed table name to ResetAOSTable, tblImplantHelper here and
    ''' tblBuffList below.
    ''' </summary>
    Private Sub meResetIH_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles meResetIH.Click
        ResetAOSTable("tblImplantHelper")
    End Sub

    Private Sub meResetBC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles meResetBC.Click
        ResetAOSTable("tblBuffList")
    End Sub

    Private Sub frmMain_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        ' Each visibility change clears initAppMain, including the first showing of the form.
        initAppMain = False
    End Sub

End Class
