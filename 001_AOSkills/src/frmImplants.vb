' Keeps the Implant share of every skill, attribute, HP and NP value in step with the implant
' slots on this form. initFrmImplants makes sure the helper table exists, then creates the slots
' and wires evtHandler as their change handler. Each later change zeroes all Implant values and
' rebuilds them from every slot according to its type. The chkReqs box decides whether each slot's
' maximum QL comes from requirements or is fixed at 300, and Reset clears the slots back to the
' main form's profession and breed.
Option Explicit On 

Public Class frmImplants

    Private prv_FirstShow As Boolean = True

    Sub initFrmImplants()


        Call initTableIfRequired()
        Dim i As Integer

        'create the Implants
        For i = 0 To MAX_IMPS
            Call impA.AddNewImp(Me, i)
            Call impA(i).loadClusters()
            ' The no-op handler is attached while profession and breed are set, and evtHandler
            ' only afterwards, so any change signalled during these assignments goes nowhere
            ' instead of triggering a full recalculation on a half-initialised slot list.
            impA(i).ChangeHandler = AddressOf evtHandlerDummy
            impA(i).ProfessionID = fmMain.cmbProf.SelectedIndex
            impA(i).BreedID = fmMain.cmbBreed.SelectedIndex
            impA(i).ChangeHandler = AddressOf evtHandler
        Next i

    End Sub

    ''' <summary>
    ''' Maps a cluster name to an internal ID and then to a skill ID, and adds the bonus by range.
    ''' IDs below 100 index skillsCA, 200 to 205 index attrCA after subtracting 200 (203 goes to
    ''' attrCA(3)), 100 is HP and 101 is NP. Any other ID, and the SEL_STRING placeholder, adds
    ''' nothing.
    ''' </summary>
    Private Sub updateSkills(ByRef cluster_name As String, ByVal cluster_bonus As Integer)

        If cluster_name <> SEL_STRING Then
            Dim internalID As Integer = objSkillDict.Find_AOInternalID_From_AOInternalName(cluster_name)
            Dim skillID As Integer = objSkillDict.Find_AOSID_From_AOInternalID(internalID)
            If skillID < 100 Then
                skillsCA(skillID).Implant = skillsCA(skillID).Implant + cluster_bonus
            ElseIf skillID > 199 And skillID < 206 Then
                attrCA(skillID - 200).Implant = attrCA(skillID - 200).Implant + cluster_bonus
            ElseIf skillID = 100 Then
                hpCA.Implant = hpCA.Implant + cluster_bonus
            ElseIf skillID = 101 Then
                npCA.Implant = npCA.Implant + cluster_bonus
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same routing as the name overload, but it starts from an internal ID, which is what symbiant
    ''' bonus entries carry.
    ''' </summary>
    Private Sub updateSkills(ByRef skill_id As Integer, ByVal skill_bonus As Integer)

        Dim skillID As Integer = objSkillDict.Find_AOSID_From_AOInternalID(skill_id)
        If skillID < 100 Then
            skillsCA(skillID).Implant = skillsCA(skillID).Implant + skill_bonus
        ElseIf skillID > 199 And skillID < 206 Then
            attrCA(skillID - 200).Implant = attrCA(skillID - 200).Implant + skill_bonus
        ElseIf skillID = 100 Then
            hpCA.Implant = hpCA.Implant + skill_bonus
        ElseIf skillID = 101 Then
            npCA.Implant = npCA.Implant + skill_bonus
        End If

    End Sub

    Private Sub evtHandlerDummy(ByVal sender As Object, ByVal e As EventArgs)

    End Sub

    Private Sub evtHandler(ByVal sender As Object, ByVal e As EventArgs)

        Dim bonus As Integer
        Dim cluster As String
        Dim secondAOID As Integer
        Dim i As Integer
        Dim j As Integer
        Dim firstAOID As Integer
        Dim parts As String()
        Dim bonuses As String
        Dim entries As String()
        Dim modifiers(130) As Integer

        ' Totals are rebuilt from zero on every change, so repeated events never accumulate
        ' bonuses.
        For i = 0 To NUM_ATTRS - 1
            attrCA(i).Implant = 0
        Next i
        For i = 0 To NUM_SKILLS - 1
            skillsCA(i).Implant = 0
        Next i
        hpCA.Implant = 0
        npCA.Implant = 0

        For i = 0 To impA.Count - 1
            ' "I" slots add the bonus of each of their three clusters.
            If impA(i).SorI = "I" Then
                cluster = impA(i).FadedCluster
                bonus = impA(i).FadedClusterBonus
                Call updateSkills(cluster, bonus)
                cluster = impA(i).BrightCluster
                bonus = impA(i).BrightClusterBonus
                Call updateSkills(cluster, bonus)
                cluster = impA(i).ShinyCluster
                bonus = impA(i).ShinyClusterBonus
                Call updateSkills(cluster, bonus)
            ElseIf impA(i).SorI = "S" Then
                bonuses = impA(i).SymbSpiritBonuses
                ' The text holds '#'-separated "id : bonus" pairs. "12 : 10#45 : 5" becomes
                ' "12|10#45|5", giving updateSkills(12, 10) and updateSkills(45, 5). CInt throws
                ' on a non-numeric part.
                If bonuses <> "" Then
                    bonuses = bonuses.Replace(" : ", "|")
                    entries = bonuses.Split("#"c)
                    For j = 0 To entries.Length - 1
                        parts = entries(j).Split("|"c)
                        Call Me.updateSkills(CInt(parts(0)), CInt(parts(1)))
                    Next j
                End If
            ElseIf impA(i).SorI = "A" Then
                ' "A" slots fill modifiers by item ID and QL. Indexes below NUM_SKILLS are skills,
                ' 69 to 74 are attributes 0 to 5, 75 is HP and 76 is NP, and each is subtracted
                ' from the running total.
                Call impA(i).getImplantAOIDs(firstAOID, secondAOID)
                Call getItemModifiers(firstAOID, secondAOID, impA(i).QL, modifiers)
                For j = 0 To NUM_SKILLS - 1
                    skillsCA(j).Implant = skillsCA(j).Implant - modifiers(j)
                Next j
                For j = 69 To 74
                    attrCA(j - 69).Implant = attrCA(j - 69).Implant - modifiers(j)
                Next j
                hpCA.Implant = hpCA.Implant - modifiers(75)
                npCA.Implant = npCA.Implant - modifiers(76)
            End If

            ' With requirements on, the slot's maximum QL is derived from its three clusters and
            ' current QL; otherwise it is 300.
            If chkReqs.Checked Then
                Dim shiny As String = impA(i).ShinyCluster
                Dim bright As String = impA(i).BrightCluster
                Dim faded As String = impA(i).FadedCluster
                impA(i).MaxQL = findImplantLimit(shiny, bright, faded, impA(i).QL)
            Else
                impA(i).MaxQL = 300
            End If
        Next i

    End Sub

    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdClose.Click
        Me.Hide()
    End Sub

    'if there is no data in the table with requirements / benefits
    Sub initTableIfRequired()

        Dim tablename As String = "tblImplantHelper"
        If Not (checkTableExists(tablename)) Then
            If createImpAndClusterTable() Then
                Call initImplantHelperTable()
            End If
        Else 'the table does exist
            If (checkTablePopulated("tblImplantHelper")) Then

            Else
                Call initImplantHelperTable()
            End If
        End If
    End Sub

    Private Sub chkReqs_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkReqs.CheckedChanged

        Dim i As Integer
        Dim prog As New aosInitProgress

        ' The progress window appears only when requirements are switched on, and advances one
        ' step per slot.
        If chkReqs.Checked Then
            prog.AOSInitMax = impA.Count
            prog.lblText.Text = "Update Symbiant List"
            prog.Show(fmImplant)
            prog.Refresh()
        End If

        For i = 0 To impA.Count - 1
            impA(i).CheckReqs = chkReqs.Checked

            If chkReqs.Checked Then
                ' Locked slots keep their current maximum QL.
                If Not impA(i).Lock Then
                    Call impA(i).setMaxQL()
                End If
                prog.AOSInitStep()
                prog.Refresh()

            Else
                impA(i).MaxQL = 300
                ' When requirements are switched off, symbiant slots get their lists rebuilt
                ' through setSymbsAndSpirits(False, False).
                If impA(i).SorI = "S" Then
                    Call impA(i).setSymbsAndSpirits(False, False)
                End If
            End If
        Next i

        If chkReqs.Checked Then
            prog.Hide()
        End If
        ' Runs in both branches, so the progress form is disposed even when it was never shown.
        prog.Dispose()

    End Sub

    Public Sub Reset()

        Dim i As Integer

        For i = 0 To MAX_IMPS
            Call impA(i).Reset()
            impA(i).ProfessionID = fmMain.cmbProf.SelectedIndex
            impA(i).BreedID = fmMain.cmbBreed.SelectedIndex
        Next i

    End Sub

    ''' <summary>
    ''' Restores the saved position and size and the stored requirement setting; assigning a
    ''' different Checked value raises chkReqs_CheckedChanged here.
    ''' </summary>
    Private Sub frmImplants_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        Me.Top = form_positions(FORM_IMPLANT, FORM_TOP)
        Me.Left = form_positions(FORM_IMPLANT, FORM_LEFT)
        Me.Height = form_positions(FORM_IMPLANT, FORM_HEIGHT)
        Me.Width = form_positions(FORM_IMPLANT, FORM_WIDTH)
        Me.chkReqs.Checked = check_reqs(CHECK_IMPLANT)
        fmImplantShown = True


    End Sub
End Class
