' A user control for one item slot that switches between three modes shown in lblType. Mode "I"
' shows three cluster combos with a QL spinner, "S" shows a symbiant/spirit combo, and "A" shows
' an alien-eye label with the QL spinner. Read-only properties expose the current choice, its
' bonuses and its requisites. The owner sets ItemIdx and ProfessionID (whose setter runs
' setSymbsAndSpirits), then calls loadClusters to fill the combos from "#"-separated query
' results. Each selection or QL change refreshes tooltips through updateTT, rewrites the shopA
' entry for ItemIdx and, once ChangeHandler is assigned, invokes it; setElement and resetAll
' silence that handler until they finish.
Partial Public Class ihControl1

#Region " Implant Helper Property Declarations"
    ''' <summary>
    ''' loadClusters and the selection and QL handlers pass this index to the query functions and to
    ''' shopA, and nudQL_ValueChanged skips shopA while it is still -1.
    ''' </summary>
    Private prvItemIdx As Integer = -1 'need to have initial value, so it's not 0, thus referencing slot C
    Private prvTabPage As TabPage
    Private prvToolTip As ToolTip
    ''' <summary>
    ''' Assigned only through ChangeHandler, which also turns useHandler on; setElement and resetAll
    ''' clear useHandler for the duration of their work so nested selection events do not each
    ''' invoke it.
    ''' </summary>
    Private prvHandler As EventHandler
    ''' <summary>
    ''' Starts at 1, the same value resetAll restores; the bonus, requisite and alien-eye lookups
    ''' all read this field rather than nudQL.
    ''' </summary>
    Private prvQL As Integer = 1
    ''' <summary>
    ''' 0 means no profession: setSymbsAndSpirits then does nothing and changeLabel refuses to leave
    ''' "I" for "S".
    ''' </summary>
    Private prvProfID As Integer = 0
    Private useHandler As Boolean = False


    Public Property ItemIdx() As Integer
        Get
            Return prvItemIdx
        End Get
        Set(ByVal Value As Integer)
            prvItemIdx = Value
        End Set
    End Property

    Public Property QL() As Integer
        Get
            Return prvQL
        End Get
        Set(ByVal Value As Integer)
            prvQL = Value
            ' Writing nudQL raises its ValueChanged handler when the value differs, which
            ' refreshes the tooltips, the shopA labels and the change handler.
            nudQL.Value = Value
        End Set
    End Property

    Public Property ProfessionID() As Integer
        Get
            Return prvProfID
        End Get
        Set(ByVal Value As Integer)
            prvProfID = Value
            ' Refills cmbSymbSpirit for the new profession; SHADE_ID gets special handling because
            ' lblType_Click ignores clicks for that profession, so the mode has to be moved off
            ' "I" here.
            setSymbsAndSpirits()
            ' in case type = "I" and prof changes to Shade - need to change label
            If Value = SHADE_ID Then
                If lblType.Text = "I" Then changeLabel()
            End If
        End Set
    End Property
#End Region

    ' returns SEL_STRING when nothing selected
    Public ReadOnly Property ShinyCluster() As String
        Get
            ' Index 0 is the SEL_STRING entry that loadClusters inserts, so both the placeholder
            ' and no selection come back as SEL_STRING, the value updateTT tests against.
            If cmbShiny.SelectedIndex <> -1 Then
                Return cmbShiny.Items(cmbShiny.SelectedIndex)
            Else
                Return SEL_STRING
            End If
        End Get
    End Property
    ' returns SEL_STRING when nothing selected
    Public ReadOnly Property BrightCluster() As String
        Get
            If cmbBright.SelectedIndex <> -1 Then
                Return cmbBright.Items(cmbBright.SelectedIndex)
            Else
                Return SEL_STRING
            End If
        End Get
    End Property
    ' returns SEL_STRING when nothing selected
    Public ReadOnly Property FadedCluster() As String
        Get
            If cmbFaded.SelectedIndex <> -1 Then
                Return cmbFaded.Items(cmbFaded.SelectedIndex)
            Else
                Return SEL_STRING
            End If
        End Get
    End Property

    Public ReadOnly Property SymbiantOrSpirit() As String
        Get
            ' Returns the text of the current entry, which is SEL_STRING when the placeholder at
            ' index 0 is selected; cmbSymbSpirit_SelectedIndexChanged compares against that before
            ' asking for bonuses.
            Return cmbSymbSpirit.Items(cmbSymbSpirit.SelectedIndex)
        End Get
    End Property

    Public ReadOnly Property SorI() As String
        Get
            ' changeLabel only ever writes "I", "S" or "A" here, and the other members branch on
            ' those three values.
            Return lblType.Text
        End Get
    End Property

    Public ReadOnly Property FadedClusterBonus() As Integer
        Get
            ' The slot codes here run 1 faded, 2 bright, 3 shiny, the same as in the
            ' getClustersBySlotAndBSF calls in loadClusters, while the shopA label calls number
            ' them the other way round (1 shiny, 3 faded).
            Return getClusterBonus(1, cmbFaded.Items(cmbFaded.SelectedIndex), prvQL)
        End Get
    End Property
    Public ReadOnly Property BrightClusterBonus() As Integer
        Get
            Return getClusterBonus(2, cmbBright.Items(cmbBright.SelectedIndex), prvQL)
        End Get
    End Property
    Public ReadOnly Property ShinyClusterBonus() As Integer
        Get
            Return getClusterBonus(3, cmbShiny.Items(cmbShiny.SelectedIndex), prvQL)
        End Get
    End Property


    Public ReadOnly Property SymbSpiritBonuses() As String
        Get
            ' Returns "#"-separated "name : value" pairs, which cmbSymbSpirit_SelectedIndexChanged
            ' splits and totals for its tooltip.
            Return getSymbiantAndSpiritBonuses(cmbSymbSpirit.Items(cmbSymbSpirit.SelectedIndex))
        End Get
    End Property

    Public ReadOnly Property Requisites() As String
        Get
            ' Chooses the query by mode: implants use the three selected clusters and QL, alien
            ' eyes use QL only, and any other mode uses the selected symbiant/spirit entry.
            If lblType.Text = "I" Then
                Return getImplantReqs(cmbShiny.Items(cmbShiny.SelectedIndex), cmbBright.Items(cmbBright.SelectedIndex), cmbFaded.Items(cmbFaded.SelectedIndex), prvQL)
            ElseIf lblType.Text = "A" Then
                Return getAlienEyeRequisites(prvQL)
            Else
                Return getSymbOrSpiritReqs(cmbSymbSpirit.Items(cmbSymbSpirit.SelectedIndex))
            End If
        End Get
    End Property

    Public ReadOnly Property NPRequisites() As Integer
        Get
            If lblType.Text = "I" Then
                Return getImplantNPReqs(cmbShiny.Items(cmbShiny.SelectedIndex), cmbBright.Items(cmbBright.SelectedIndex), cmbFaded.Items(cmbFaded.SelectedIndex), prvQL)
            Else
                ' -1 stands for every mode other than "I"; only implants have this requirement
                ' computed.
                Return -1
            End If
        End Get
    End Property

    Public Property ControlTabPage() As TabPage
        Get
            Return prvTabPage
        End Get
        Set(ByVal Value As TabPage)
            prvTabPage = Value
        End Set
    End Property

    Public Property ChangeHandler() As EventHandler
        Get
            Return prvHandler
        End Get
        Set(ByVal Value As EventHandler)
            prvHandler = Value
            ' Assigning a handler enables the notification that every selection and QL event
            ' handler sends at its end.
            useHandler = True
        End Set
    End Property

    ''' <summary>
    ''' For each background this queries the clusters for the slot, rebuilds the combo with
    ''' SEL_STRING first, then selects index 0. That selection raises SelectedIndexChanged, which
    ''' calls updateTT and shopA(prvItemIdx), so ItemIdx must already index a valid shopA entry.
    ''' </summary>
    Public Sub loadClusters()
        Dim qResults As String

        ' Shiny Background - qResults is a "#"-separated list
        qResults = getClustersBySlotAndBSF(prvItemIdx, 3)
        ' "A#B" yields the items SEL_STRING, A, B; an empty result splits into one empty string
        ' and becomes a blank entry after the placeholder.
        Dim clusters_shiny() As String = qResults.Split("#")

        cmbShiny.Items.Clear()

        cmbShiny.Items.Add(SEL_STRING)

        Dim k As Integer

        For k = 0 To clusters_shiny.Length - 1
            cmbShiny.Items.Add(clusters_shiny(k))
        Next
        cmbShiny.SelectedIndex = 0

        ' Bright Background
        qResults = getClustersBySlotAndBSF(prvItemIdx, 2)
        Dim clusters_bright() As String = qResults.Split("#")

        cmbBright.Items.Clear()
        cmbBright.Items.Add(SEL_STRING)
        For k = 0 To clusters_bright.Length - 1
            cmbBright.Items.Add(clusters_bright(k))
        Next
        cmbBright.SelectedIndex = 0

        ' Faded Background
        qResults = getClustersBySlotAndBSF(prvItemIdx, 1)
        Dim clusters_faded() As String = qResults.Split("#")

        cmbFaded.Items.Clear()
        cmbFaded.Items.Add(SEL_STRING)
        For k = 0 To clusters_faded.Length - 1
            cmbFaded.Items.Add(clusters_faded(k))
        Next
        cmbFaded.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Same rebuild pattern as loadClusters for cmbSymbSpirit; selecting index 0 runs
    ''' cmbSymbSpirit_SelectedIndexChanged, which clears lblQL and the tooltip.
    ''' </summary>
    Public Sub setSymbsAndSpirits()
        Dim k As Integer

        ' if prof is 0 - don't bother
        If prvProfID = 0 Then Exit Sub

        ' get results - "#"-separated list
        Dim qResults As String = getSymbsAndSpiritsBySlotAndProf(prvItemIdx, prvProfID)
        Dim SAndS() As String = qResults.Split("#")

        cmbSymbSpirit.Items.Clear()

        cmbSymbSpirit.Items.Add(SEL_STRING)

        For k = 0 To SAndS.Length - 1
            cmbSymbSpirit.Items.Add(SAndS(k))
        Next
        cmbSymbSpirit.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Checks each combo's whole item list, not its selection, painting the combos that offer the
    ''' cluster green and the rest in the default window colour; changeSpecified later resets all
    ''' three.
    ''' </summary>
    Public Sub highlightSpecified(ByVal cluster As String)
        If cmbFaded.Items.Contains(cluster) Then
            cmbFaded.BackColor = Color.FromName("LightGreen")
        Else
            cmbFaded.BackColor = Color.FromName("Window")
        End If

        If cmbBright.Items.Contains(cluster) Then
            cmbBright.BackColor = Color.FromName("LightGreen")
        Else
            cmbBright.BackColor = Color.FromName("Window")
        End If

        If cmbShiny.Items.Contains(cluster) Then
            cmbShiny.BackColor = Color.FromName("LightGreen")
        Else
            cmbShiny.BackColor = Color.FromName("Window")
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds cmbSymbSpirit from a query narrowed by cluster and the current symbiant, or from
    ''' the full list when cluster is FIND_SEL_STRING. More than the placeholder left after a
    ''' filtered query means matches were found, so the combo turns green. Otherwise the full list
    ''' is reloaded with SEL_STRING prepended, so processFilter adds no second placeholder; for
    ''' example "X#Y#" becomes SEL_STRING#X#Y and gives the items SEL_STRING, X, Y.
    ''' </summary>
    Public Sub filterSpecified(ByVal cluster As String)
        Dim sap As String
        Dim current_symbiant As String
        Dim filtered As Boolean = False

        ' Captured before any rebuild so processFilter can reselect it afterwards; no selection is
        ' treated as the placeholder.
        If cmbSymbSpirit.SelectedIndex = -1 Then
            current_symbiant = SEL_STRING
        Else
            current_symbiant = cmbSymbSpirit.Items(cmbSymbSpirit.SelectedIndex)
        End If

        If cluster = FIND_SEL_STRING Then
            sap = getSymbsAndSpiritsBySlotAndProf(prvItemIdx, prvProfID)
        Else
            sap = getFilteredSymbsAndSpiritsBySlotAndProf(current_symbiant, cluster, prvItemIdx, prvProfID)
            filtered = True
        End If

        processFilter(sap, current_symbiant)


        'color background if found something
        If filtered And cmbSymbSpirit.Items.Count > 1 Then
            cmbSymbSpirit.BackColor = Color.FromName("LightGreen")
        Else
            cmbSymbSpirit.BackColor = Color.FromName("Window")
            sap = getSymbsAndSpiritsBySlotAndProf(prvItemIdx, prvProfID) ' rerun listing to fill combo
            sap = SEL_STRING & "#" & sap
            If sap.EndsWith("#") = True Then
                sap = sap.Substring(0, sap.Length - 1)
            End If
            processFilter(sap, current_symbiant)
        End If
    End Sub

    ''' <summary>
    ''' With RemoveEmptyEntries, "X##Y" gives just X and Y. Clearing and then setting SelectedIndex
    ''' raises cmbSymbSpirit_SelectedIndexChanged, once for index 0 and again if a later entry
    ''' matches.
    ''' </summary>
    Private Sub processFilter(ByVal res As String, ByVal current_symbiant As String)
        Dim i As Integer

        ' res is a "#"-separated list; an empty result adds no blank entry
        Dim SAndS() As String = res.Split(New Char() {"#"c}, StringSplitOptions.RemoveEmptyEntries)

        cmbSymbSpirit.Items.Clear()

        ' The placeholder heads every list, so an empty slot stays selected after a filter and a
        ' named symbiant can still be removed.
        If Not res.StartsWith(SEL_STRING) Then
            cmbSymbSpirit.Items.Add(SEL_STRING)
        End If

        For i = 0 To SAndS.Length - 1
            cmbSymbSpirit.Items.Add(SAndS(i))
        Next

        ' reset combobox to existing symbiant (if avail'd again), else to the placeholder
        cmbSymbSpirit.SelectedIndex = 0
        For i = 0 To cmbSymbSpirit.Items.Count - 1
            ' The first entry equal to the earlier choice wins; a current_symbiant of SEL_STRING
            ' matches the placeholder at index 0.
            If cmbSymbSpirit.Items.Item(i) = current_symbiant Then
                cmbSymbSpirit.SelectedIndex = i
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Selects the cluster only in combos that offer it and still show the placeholder, so an
    ''' existing choice is kept. Each setElement call moves an "S" or "A" control back to "I" and
    ''' invokes the handler separately. All three highlight colours from highlightSpecified are then
    ''' cleared.
    ''' </summary>
    Public Sub changeSpecified(ByVal cluster As String)
        If cmbFaded.Items.Contains(cluster) And cmbFaded.SelectedIndex = 0 Then
            setElement("Faded", cluster)
        End If
        cmbFaded.BackColor = Color.FromName("Window")

        If cmbBright.Items.Contains(cluster) And cmbBright.SelectedIndex = 0 Then
            setElement("Bright", cluster)
        End If
        cmbBright.BackColor = Color.FromName("Window")

        If cmbShiny.Items.Contains(cluster) And cmbShiny.SelectedIndex = 0 Then
            setElement("Shiny", cluster)
        End If
        cmbShiny.BackColor = Color.FromName("Window")

    End Sub

    ''' <summary>
    ''' Focuses the user control, then the named combo; any other name leaves focus on the control
    ''' itself.
    ''' </summary>
    Public Sub setFocus(ByVal sbf As String)
        Me.Focus()
        If sbf = "Shiny" Then
            cmbShiny.Focus()
        ElseIf sbf = "Bright" Then
            cmbBright.Focus()
        ElseIf sbf = "Faded" Then
            cmbFaded.Focus()
        End If
    End Sub

    ''' <summary>
    ''' sbf picks the target. "Shiny", "Bright" and "Faded" bring the mode back to "I" and select n,
    ''' falling back to the placeholder when n is not listed. "EOE" only changes the mode, and any
    ''' other value selects n in cmbSymbSpirit. Two changeLabel calls are needed because "S" can
    ''' step to "A" first: S to A, then A to I.
    ''' </summary>
    Public Sub setElement(ByVal sbf As String, ByVal n As String)
        Dim useHandlerOriginal As Boolean = useHandler
        useHandler = False
        If sbf = "Shiny" Then
            If lblType.Text = "S" Then changeLabel()
            If lblType.Text = "A" Then changeLabel()
            If cmbShiny.Items.Contains(n) Then
                cmbShiny.SelectedIndex = cmbShiny.Items.IndexOf(n)
            Else
                cmbShiny.SelectedIndex = 0
            End If
        ElseIf sbf = "Bright" Then
            If lblType.Text = "S" Then changeLabel()
            If lblType.Text = "A" Then changeLabel()
            If cmbBright.Items.Contains(n) Then
                cmbBright.SelectedIndex = cmbBright.Items.IndexOf(n)
            Else
                cmbBright.SelectedIndex = 0
            End If
        ElseIf sbf = "Faded" Then
            ' Unlike Shiny and Bright, Faded changes the mode only when n is listed; the fallback
            ' to index 0 leaves the mode as it was.
            If cmbFaded.Items.Contains(n) Then
                If lblType.Text = "S" Then changeLabel()
                If lblType.Text = "A" Then changeLabel()
                cmbFaded.SelectedIndex = cmbFaded.Items.IndexOf(n)
            Else
                cmbFaded.SelectedIndex = 0
            End If
        ElseIf sbf = "EOE" Then
            ' The mode ends at "A" only if the profession is set and this is slot 0 with an
            ' alien-eye profession; with prvProfID 0 both calls return early and the mode stays
            ' "I".
            If lblType.Text = "I" Then
                ' need to go from I -> S -> A
                changeLabel()
                changeLabel()
            ElseIf lblType.Text = "S" Then
                changeLabel()
            End If
        Else ' symb/spirit
            ' From "A" the first call reaches "I" and the second "S"; from "I" only the second
            ' call runs. Either way the mode ends at "S" only when a profession is set.
            If lblType.Text = "A" Then changeLabel()
            If lblType.Text = "I" Then changeLabel()
            If cmbSymbSpirit.Items.Contains(n) Then
                cmbSymbSpirit.SelectedIndex = cmbSymbSpirit.Items.IndexOf(n)
            Else
                cmbSymbSpirit.SelectedIndex = 0
            End If
        End If
        ' The selection events raised above saw useHandler off, so this is the only notification
        ' the call produces.
        useHandler = useHandlerOriginal
        If useHandler Then prvHandler.Invoke(Me, Nothing)
    End Sub


    ''' <summary>
    ''' Mirrors setElement for the three cluster names only; "EOE", symbiant names and anything else
    ''' return "ERROR".
    ''' </summary>
    Public Function getElement(ByVal sbf As String) As String
        If sbf = "Shiny" Then
            Return Me.ShinyCluster
        ElseIf sbf = "Bright" Then
            Return Me.BrightCluster
        ElseIf sbf = "Faded" Then
            Return Me.FadedCluster
        End If
        Return "ERROR"
    End Function

    ''' <summary>
    ''' Two changeLabel calls bring "S" or "A" back to "I", since "S" may step to "A" first.
    ''' ProfessionID = 0 makes setSymbsAndSpirits exit early, so cmbSymbSpirit keeps its current
    ''' items. updateTT runs once more after all the resets.
    ''' </summary>
    Public Sub resetAll()
        ' need to reset implant control and profession(symbiant and spirit)
        Dim useHandlerOriginal As Boolean = useHandler
        useHandler = False
        If lblType.Text = "S" Then changeLabel()
        If lblType.Text = "A" Then changeLabel()
        QL = 1
        cmbFaded.SelectedIndex = 0
        cmbBright.SelectedIndex = 0
        cmbShiny.SelectedIndex = 0
        ProfessionID = 0
        updateTT()
        useHandler = useHandlerOriginal
        If useHandler Then prvHandler.Invoke(Me, Nothing)

    End Sub

    Private Sub changeLabel()
        If lblType.Text = "I" Then
            If prvProfID = 0 Then Exit Sub
            lblType.Text = "S"
            lblType.BackColor = Color.OliveDrab
            cmbSymbSpirit.Visible = True
            lblAlienEye.Visible = False
            lblQL.Visible = True
            cmbFaded.Visible = False
            cmbBright.Visible = False
            cmbShiny.Visible = False
            nudQL.Visible = False
            lblAttrib.Visible = False
            If useHandler Then prvHandler.Invoke(Me, Nothing)
        ElseIf lblType.Text = "S" Then
            If prvItemIdx = 0 And checkProfAlienEye(prvProfID) Then
                lblType.Text = "A"
                lblType.BackColor = Color.GreenYellow
                cmbSymbSpirit.Visible = False
                lblAlienEye.Visible = True
                lblQL.Visible = False
                cmbFaded.Visible = False
                cmbBright.Visible = False
                cmbShiny.Visible = False
                nudQL.Visible = True
                lblAttrib.Visible = False
                If useHandler Then prvHandler.Invoke(Me, Nothing)
                updateTT()
            Else
                lblType.Text = "I"
                lblType.BackColor = Color.LightSeaGreen
                cmbSymbSpirit.Visible = False
                lblAlienEye.Visible = False
                lblQL.Visible = False
                cmbFaded.Visible = True
                cmbBright.Visible = True
                cmbShiny.Visible = True
                nudQL.Visible = True
                lblAttrib.Visible = True
                If useHandler Then prvHandler.Invoke(Me, Nothing)
            End If

        Else
            lblType.Text = "I"
            lblType.BackColor = Color.LightSeaGreen
            cmbSymbSpirit.Visible = False
            lblAlienEye.Visible = False
            lblQL.Visible = False
            cmbFaded.Visible = True
            cmbBright.Visible = True
            cmbShiny.Visible = True
            nudQL.Visible = True
            lblAttrib.Visible = True
            If useHandler Then prvHandler.Invoke(Me, Nothing)
        End If
    End Sub

    Public Sub setType(ByVal t As String)
        If lblType.Text = t Then Return
        changeLabel()
        If lblType.Text <> t Then changeLabel()
    End Sub

    Private Sub lblType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblType.Click
        ' Shade's mode is set from the ProfessionID setter instead of by clicking.
        If prvProfID <> SHADE_ID Then
            changeLabel()
        End If
    End Sub

    Private Sub ihControl1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The three mode-specific controls share the top position because changeLabel shows only
        ' one of them at a time.
        cmbSymbSpirit.Top = 0
        lblQL.Top = 0
        lblAlienEye.Top = 0
    End Sub

    Private Sub nudQL_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudQL.ValueChanged
        ' Copied before updateTT because the bonus and alien-eye lookups read prvQL, not nudQL.
        prvQL = nudQL.Value
        updateTT()
        If Me.prvItemIdx <> -1 Then
            shopA(prvItemIdx).clearAll()
            ' QL changes affect all three clusters, so every label is rewritten: 1 shiny, 2
            ' bright, 3 faded.
            shopA(prvItemIdx).setLabel(1, Me.ShinyCluster, Me.QL)
            shopA(prvItemIdx).setLabel(2, Me.BrightCluster, Me.QL)
            shopA(prvItemIdx).setLabel(3, Me.FadedCluster, Me.QL)
        End If
        If useHandler Then prvHandler.Invoke(Me, e)
    End Sub

    Private Sub nudQL_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudQL.Leave
        ' if value changed we don't want to do anything on Leave
        If prvQL = nudQL.Value Then Exit Sub

        ' Repeats the ValueChanged work only when nudQL holds a value that prvQL has not yet
        ' picked up.
        prvQL = nudQL.Value
        updateTT()
        shopA(prvItemIdx).clearAll()
        shopA(prvItemIdx).setLabel(1, Me.ShinyCluster, Me.QL)
        shopA(prvItemIdx).setLabel(2, Me.BrightCluster, Me.QL)
        shopA(prvItemIdx).setLabel(3, Me.FadedCluster, Me.QL)
        If useHandler Then prvHandler.Invoke(Me, e)
    End Sub

    Private Sub cmbSymbSpirit_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSymbSpirit.SelectedIndexChanged
        Dim qr_sands As String
        Dim qr_bonuses() As String
        Dim s As String
        Dim bs As String
        Dim bi As String
        Dim sdOut As SortedList = New SortedList
        Dim length As Integer
        Dim c As DictionaryEntry
        Dim i As Integer
        ' set QL when selection is made...
        If cmbSymbSpirit.SelectedIndex = 0 Then
            ' The placeholder has no bonuses, so the tooltip is cleared and the handler still runs.
            lblQL.Text = ""
            Me.ttHover.SetToolTip(Me.cmbSymbSpirit, Nothing)
        Else
            ' Takes the text after "(QL" and drops the final character, so "Name (QL150)" shows
            ' "150" in lblQL.
            s = cmbSymbSpirit.Items(cmbSymbSpirit.SelectedIndex)
            length = s.IndexOf("(QL")
            s = s.Substring(length + 3)
            s = s.Substring(0, s.Length - 1)
            lblQL.Text = s
            If SymbiantOrSpirit <> SEL_STRING Then

                ' ihControl.SymbSpiritBonuses (returns bonus string of format X : Y#X : Y
                qr_sands = Me.SymbSpiritBonuses

                ' Bonuses with the same name are summed and sorted by name: "Str : 10#Agi : 5#Str
                ' : 3" becomes "Agi : 5" and "Str : 13" on separate lines.
                qr_bonuses = qr_sands.Split("#"c)

                For i = 0 To qr_bonuses.Length - 1
                    ' Each piece must contain " : "; the name is the text before it and the value
                    ' the text after.
                    length = qr_bonuses(i).IndexOf(" : ")
                    bs = qr_bonuses(i).Substring(0, length)
                    bi = qr_bonuses(i).Substring(length + 3)

                    If sdOut.ContainsKey(bs) Then
                        ' Values are stored as strings, so a repeated name is converted, added and
                        ' stored back as text.
                        sdOut(bs) = CStr(CInt(sdOut(bs)) + CInt(bi))
                    Else
                        sdOut.Add(bs, bi)
                    End If
                Next

                s = ""
                For Each c In sdOut
                    If s <> "" Then
                        s = s & vbLf
                    End If
                    s &= c.Key & " : " & c.Value
                Next

                Me.ttHover.SetToolTip(Me.cmbSymbSpirit, s)

            Else
                Me.ttHover.SetToolTip(Me.cmbSymbSpirit, Nothing)
            End If
        End If
        If useHandler Then prvHandler.Invoke(Me, e)
    End Sub

    Private Sub cmbShiny_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbShiny.SelectedIndexChanged
        ' Clears and rewrites only this background's shopA label (1 for shiny). These handlers run
        ' even while useHandler is off, so loadClusters and setElement still update shopA.
        updateTT()
        shopA(prvItemIdx).clearOne(1)
        shopA(prvItemIdx).setLabel(1, Me.ShinyCluster, Me.QL)
        If useHandler Then prvHandler.Invoke(Me, e)
    End Sub

    Private Sub cmbBright_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbBright.SelectedIndexChanged
        ' Same as the shiny handler, using shopA label 2.
        updateTT()
        shopA(prvItemIdx).clearOne(2)
        shopA(prvItemIdx).setLabel(2, Me.BrightCluster, Me.QL)
        If useHandler Then prvHandler.Invoke(Me, e)
    End Sub

    Private Sub cmbFaded_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbFaded.SelectedIndexChanged
        ' Same as the shiny handler, using shopA label 3.
        updateTT()
        shopA(prvItemIdx).clearOne(3)
        shopA(prvItemIdx).setLabel(3, Me.FadedCluster, Me.QL)
        If useHandler Then prvHandler.Invoke(Me, e)
    End Sub

    ''' <summary>
    ''' Builds one tooltip listing each selected cluster with its bonus and attaches it to all three
    ''' cluster combos. In "I" mode it also fills lblAttrib from the requisites query, which always
    ''' runs at QL 1. In "A" mode it sets the alien-eye tooltip for the current QL, and "S" mode
    ''' gets nothing beyond the cluster tooltips.
    ''' </summary>
    Private Sub updateTT()
        Dim s As String = ""
        Dim a As Integer

        If ShinyCluster <> SEL_STRING Then
            s += Me.ShinyCluster & " : " & Me.ShinyClusterBonus
        End If
        If BrightCluster <> SEL_STRING Then
            If s <> "" Then s += vbLf
            s += Me.BrightCluster & " : " & Me.BrightClusterBonus
        End If
        If FadedCluster <> SEL_STRING Then
            If s <> "" Then s += vbLf
            s += Me.FadedCluster & " : " & Me.FadedClusterBonus
        End If
        If s <> "" Then
            Me.ttHover.SetToolTip(Me.cmbShiny, s)
            Me.ttHover.SetToolTip(Me.cmbBright, s)
            Me.ttHover.SetToolTip(Me.cmbFaded, s)
        Else
            Me.ttHover.SetToolTip(Me.cmbShiny, Nothing)
            Me.ttHover.SetToolTip(Me.cmbBright, Nothing)
            Me.ttHover.SetToolTip(Me.cmbFaded, Nothing)
        End If

        If SorI = "I" Then
            s = getImplantReqs(ShinyCluster, BrightCluster, FadedCluster, 1)
            If s = "" Then
                lblAttrib.Text = "None"
            ElseIf s = "ERROR" Then
                lblAttrib.Text = "Error"
            Else
                ' The second "|" field holds the attribute name: "a|B|c" gives "B", which is
                ' swapped for its abbreviation when one of the six abilityFull entries matches.
                Dim res As String() = s.Split("|"c)
                s = res(1)
                For a = 0 To 5
                    If s = abilityFull(a) Then
                        s = abilityAbrev(a)
                    End If
                Next
                ' A name that matched no abilityFull entry and is not itself three characters long
                ' shows as "???".
                If s.Length <> 3 Then
                    s = "???"
                End If
                lblAttrib.Text = s
            End If

        ElseIf SorI = "A" Then
            Me.ttHover.SetToolTip(Me.lblAlienEye, getAlienEyeTooltip(prvQL))
        End If
    End Sub


End Class
