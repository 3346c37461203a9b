''' <summary>
''' A user control for one body slot, holding one of four item kinds named by the letter in lblType:
''' "I" (three cluster combos plus a QL), "S" (a single entry chosen from a list), "A" or "C" (a
''' fixed item with only a QL). changeLabel moves between the kinds, and setElement, setType and
''' Reset let the parent form drive the same moves with ChangeHandler paused. Locking through
''' chkLock adds the item's modifiers from getItemModifiers to the shared skill, ability, pool and
''' stat totals; unlocking subtracts them again and reopens the editors. While UseHandler is on,
''' each edit invokes ChangeHandler and refills prvMods through updateMods. Lock changes are logged
''' to fmMain.LoggingHandle by comparison with the prvOld* snapshot taken at the last unlock.
''' </summary>
Public Class aosImplantItem


    ''' <summary>
    ''' abilityAbrev and abilityFull are parallel arrays: updateTT finds a full name in abilityFull
    ''' and shows the entry at the same index of abilityAbrev, so "Agility" becomes "Agl".
    ''' </summary>
    Private abilityAbrev() As String = {"Str", "Agl", "Sta", "Int", "Sen", "Psy"}
    Private abilityFull() As String = {"Strength", "Agility", "Stamina", "Intelligence", "Sense", "Psychic"}
    ''' <summary>
    ''' Slot index 0 to 12, as laid out in SlotName; it also forms the slot bit 2 ^ (index + 1) for
    ''' database lookups. The default -1 makes SlotName return "UNKNOWN".
    ''' </summary>
    Private prvItemIdx As Integer = -1
    Private prvToolTip As System.Windows.Forms.ToolTip
    Private prvHandler As System.EventHandler
    Private prvWindow As System.Windows.Forms.Form
    Private prvQL As Integer = 1
    ''' <summary>
    ''' Always kept between 1 and 300 by the MaxQL setter, which also caps nudQL.Maximum.
    ''' </summary>
    Private prvMaxQL As Integer = 1
    ''' <summary>
    ''' While this is -1, changeLabel will not leave "I" and setSymbsAndSpirits returns without
    ''' building a list.
    ''' </summary>
    Private prvProfID As Integer = -1
    Private prvBreedID As Integer = -1
    ''' <summary>
    ''' When True, user edits invoke prvHandler and call updateMods. chkLock_CheckedChanged turns it
    ''' on at lock and off at unlock, and setElement and Reset hold it False while they work.
    ''' </summary>
    Private prvUseHandler As Boolean = False
    Private prvCheckReqs As Boolean = True
    ''' <summary>
    ''' 131 entries with the same layout as the local mods array in chkLock_CheckedChanged: skills
    ''' first, then the six abilities at 69 to 74, the two pools at 75 and 76, and the other stats
    ''' from 77 to 130.
    ''' </summary>
    Private prvMods(130) As Integer
    ''' <summary>
    ''' prvOldType through prvOldFaded are captured when the slot is unlocked. At the next lock they
    ''' are compared with the current selection so that only real changes get logged.
    ''' </summary>
    Private prvOldType As String
    Private prvOldName As String
    Private prvOldQL As Integer
    Private prvOldShiny As String
    Private prvOldBright As String
    Private prvOldFaded As String

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        AddHandler chkLock.CheckedChanged, AddressOf Me.chkLock_CheckedChanged

    End Sub

    '*****CODE FOR COMMUNICATION BETWEEN THIS FORM AND 
    'THE TOP()**********

    Public Property UseHandler() As Boolean
        Get
            Return prvUseHandler
        End Get
        Set(ByVal value As Boolean)
            prvUseHandler = value
        End Set
    End Property

    Public Property CheckReqs() As Boolean
        Get
            Return prvCheckReqs
        End Get
        Set(ByVal value As Boolean)
            prvCheckReqs = value
        End Set
    End Property

    Public Property ItemIdx() As Integer
        Get
            Return prvItemIdx
        End Get
        Set(ByVal value As Integer)
            prvItemIdx = value
        End Set
    End Property

    Public Property QL() As Integer
        Get
            Return prvQL
        End Get
        Set(ByVal value As Integer)
            ' Assigning nudQL.Value raises ValueChanged, but that handler only updates prvQL and
            ' arms the timer while nudQL is the active control, so a programmatic set does not
            ' start a deferred update. A value above nudQL.Maximum makes NumericUpDown throw.
            prvQL = value
            nudQL.Value = value
            lblQL.Text = value
        End Set
    End Property

    Public Property Lock() As Boolean
        Get
            Return chkLock.Checked
        End Get
        Set(ByVal value As Boolean)
            ' Changing Checked runs chkLock_CheckedChanged at once, and that handler writes its
            ' own glyph to chkLock.Text. The lines below run afterwards, so a lock set through
            ' this property ends up showing "X" or "O".
            chkLock.Checked = value
            If value = True Then
                chkLock.Text = "X"
            Else
                chkLock.Text = "O"
            End If
        End Set
    End Property

    Public Property MaxQL() As Integer
        Get
            Return prvMaxQL
        End Get
        Set(ByVal value As Integer)
            ' For example, 350 is stored as 300 and 0 or any negative value is stored as 1.
            If (value < 1) Then
                prvMaxQL = 1
            ElseIf (value > 300) Then
                prvMaxQL = 300
            Else
                prvMaxQL = value
            End If

            ' The QL is lowered before Maximum so that lblQL and the mods follow it.
            If nudQL.Value > prvMaxQL Then
                prvQL = prvMaxQL
                nudQL.Value = prvMaxQL
                lblQL.Text = prvMaxQL
            End If

            nudQL.Maximum = prvMaxQL
        End Set
    End Property

    Public Property ProfessionID() As Integer
        Get
            Return prvProfID
        End Get
        Set(ByVal value As Integer)
            prvProfID = value
            If value = SHADE_ID Then
                If lblType.Text = "A" Then
                    Call changeLabel()
                End If
                If lblType.Text = "I" Then
                    Call changeLabel()
                End If
            End If

            ' An S list depends on the profession, so it is rebuilt whenever the profession
            ' changes. This also happens right after changeLabel has already built it.
            If lblType.Text = "S" Then
                Call setSymbsAndSpirits()
            End If

        End Set
    End Property

    Public Property BreedID() As Integer
        Get
            Return prvBreedID
        End Get
        Set(ByVal value As Integer)
            prvBreedID = value
        End Set
    End Property

    Public Property Window() As System.Windows.Forms.Form
        Get
            Return prvWindow
        End Get
        Set(ByVal value As System.Windows.Forms.Form)
            prvWindow = value
        End Set
    End Property

    Public ReadOnly Property ShinyCluster() As String
        Get
            ' Both an empty selection (-1) and index 0 give SEL_STRING, because loadClusters
            ' always puts SEL_STRING at index 0. Callers therefore test only for SEL_STRING.
            If Not cmbShiny.SelectedIndex = -1 Then
                Return cmbShiny.Items(cmbShiny.SelectedIndex).ToString()
            End If
            Return SEL_STRING
        End Get
    End Property

    Public ReadOnly Property BrightCluster() As String
        Get
            If Not cmbBright.SelectedIndex = -1 Then
                Return cmbBright.Items(cmbBright.SelectedIndex).ToString()
            End If
            Return SEL_STRING
        End Get
    End Property

    Public ReadOnly Property FadedCluster() As String
        Get
            If Not cmbFaded.SelectedIndex = -1 Then
                Return cmbFaded.Items(cmbFaded.SelectedIndex).ToString()
            End If
            Return SEL_STRING
        End Get
    End Property

    Public ReadOnly Property SymbiantOrSpirit() As String
        Get
            If Not cmbSymbSpirit.SelectedIndex = -1 Then
                Return cmbSymbSpirit.Items(cmbSymbSpirit.SelectedIndex).ToString()
            End If
            Return SEL_STRING
        End Get
    End Property

    Public ReadOnly Property SorI() As String
        Get
            ' The kind letter "I", "S", "A" or "C". Nearly every method branches on this value.
            Return lblType.Text
        End Get
    End Property

    Public ReadOnly Property FadedClusterBonus() As Integer
        Get
            ' The three bonus properties differ only in the index they pass (1 faded, 2 bright, 3
            ' shiny). Each also passes all three cluster names and the current prvQL.
            Dim clust_idx As Integer = 1
            Return getClusterBonus(clust_idx, FadedCluster, BrightCluster, ShinyCluster, prvQL)
        End Get
    End Property

    Public ReadOnly Property BrightClusterBonus() As Integer
        Get
            Dim clust_idx As Integer = 2
            Return getClusterBonus(clust_idx, FadedCluster, BrightCluster, ShinyCluster, prvQL)
        End Get
    End Property

    Public ReadOnly Property ShinyClusterBonus() As Integer
        Get
            Dim clust_idx As Integer = 3
            Return getClusterBonus(clust_idx, FadedCluster, BrightCluster, ShinyCluster, prvQL)
        End Get
    End Property

    Public ReadOnly Property SymbSpiritBonuses() As String
        Get
            ' The result is a "#"-separated list of "key : value" entries, which
            ' cmbSymbSpirit_SelectedIndexChanged merges for the tooltip. It is empty when nothing
            ' is selected.
            If Not cmbSymbSpirit.SelectedIndex = -1 Then
                Return getSymbiantAndSpiritBonuses(cmbSymbSpirit.Items(cmbSymbSpirit.SelectedIndex).ToString())
            End If
            Return ""
        End Get
    End Property

    'Is ONLY valid as long as nothing has changed since the last change by the user
    Public ReadOnly Property TotalMods() As Integer()
        Get
            ' Returns the prvMods array itself rather than a copy, so the caller sees updateMods
            ' zero and refill it in place.
            Return prvMods
        End Get
    End Property

    Public Property ChangeHandler() As System.EventHandler
        Get
            Return prvHandler
        End Get
        Set(ByVal value As System.EventHandler)
            ' Assigning a handler also switches on UseHandler. Each invoke site tests only
            ' prvUseHandler before calling prvHandler.Invoke, so a handler has to be assigned
            ' before UseHandler is turned on.
            prvHandler = value
            prvUseHandler = True
        End Set
    End Property

    Public ReadOnly Property SlotName() As String
        Get
            Dim slot_name As String
            Dim slot_names(12) As String
            slot_names(0) = "Eye"
            slot_names(1) = "Head"
            slot_names(2) = "Ear"
            slot_names(3) = "R-Arm"
            slot_names(4) = "Chest"
            slot_names(5) = "L-Arm"
            slot_names(6) = "R-Wrist"
            slot_names(7) = "Waist"
            slot_names(8) = "L-Wrist"
            slot_names(9) = "R-Hand"
            slot_names(10) = "Leg"
            slot_names(11) = "L-Hand"
            slot_names(12) = "Feet"

            ' Any index outside 0 to 12 gives "UNKNOWN", including the unset -1. Or evaluates both
            ' sides here, which is harmless because both are plain comparisons.
            If ((prvItemIdx < 0) Or (prvItemIdx > 12)) Then
                slot_name = "UNKNOWN"
            Else
                slot_name = slot_names(prvItemIdx)
            End If

            Return slot_name

        End Get
    End Property

    '*****END CODE FOR COMMUNICATION BETWEEN THIS FORM AND THE TOP()**********

    '*****CODE FOR CONFIGURATION OF CONTROL********

    Private Sub hideAllControls()
        ' Always followed by showRelevantControls, which only turns controls on. This reset is
        ' what stops controls from an earlier kind or lock state from staying visible. chkLock and
        ' lblType are never hidden.
        lblShiny.Visible = False
        lblBright.Visible = False
        lblFaded.Visible = False
        lblQL.Visible = False
        lblSymbSpirit.Visible = False
        lblFixedName.Visible = False
        lblAttrib.Visible = False
        cmbFaded.Visible = False
        cmbBright.Visible = False
        cmbShiny.Visible = False
        nudQL.Visible = False
        cmbSymbSpirit.Visible = False
        cmdMaxQL.Enabled = False
    End Sub

    Private Sub showRelevantControls()
        ' Labels are refreshed from the combo selections first, so the read-only view shown while
        ' locked matches what was chosen before locking.
        lblShiny.Text = ShinyCluster
        lblBright.Text = BrightCluster
        lblFaded.Text = FadedCluster
        lblSymbSpirit.Text = SymbiantOrSpirit

        ' Locked slots show labels only, with no editors. Unlocked "I" slots get the three combos
        ' and nudQL. "S" gets its combo with the QL shown as a label, because that QL is parsed
        ' from the chosen entry. "A" and "C" get nudQL and the Max button.
        If chkLock.Checked = True Then
            If SorI = "I" Then
                lblShiny.Visible = True
                lblBright.Visible = True
                lblFaded.Visible = True
                lblQL.Visible = True
                lblAttrib.Visible = True
            ElseIf SorI = "S" Then
                lblSymbSpirit.Visible = True
                lblQL.Visible = True
            ElseIf SorI = "A" Then
                lblFixedName.Visible = True
                lblQL.Visible = True
            ElseIf SorI = "C" Then
                lblFixedName.Visible = True
                lblQL.Visible = True
            End If
        Else

            If SorI = "I" Then
                cmbFaded.Visible = True
                cmbBright.Visible = True
                cmbShiny.Visible = True
                nudQL.Visible = True
                lblAttrib.Visible = True
                cmbFaded.Enabled = True
                cmbBright.Enabled = True
                cmbShiny.Enabled = True
                nudQL.Enabled = True
                cmdMaxQL.Enabled = True
            ElseIf SorI = "S" Then
                cmbSymbSpirit.Visible = True
                cmbSymbSpirit.Enabled = True
                lblQL.Visible = True
            ElseIf SorI = "A" Then
                lblFixedName.Visible = True
                nudQL.Visible = True
                nudQL.Enabled = True
                cmdMaxQL.Enabled = True
            ElseIf SorI = "C" Then
                lblFixedName.Visible = True
                nudQL.Visible = True
                nudQL.Enabled = True
                cmdMaxQL.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' The low and high item ids for the current selection are returned through ByRef arguments. A
    ''' kind letter outside the four known ones leaves both arguments as the caller passed them.
    ''' </summary>
    Public Sub getImplantAOIDs(ByRef lo_aoid As Integer, ByRef hi_aoid As Integer)
        If SorI = "I" Then
            Dim lo_faded_aoid As Integer
            Dim hi_faded_aoid As Integer
            Dim lo_bright_aoid As Integer
            Dim hi_bright_aoid As Integer
            Dim faded_cluster_name As String = FadedCluster
            Dim bright_cluster_name As String = BrightCluster
            Dim shiny_cluster_name As String = ShinyCluster
            Dim slot_flags As Integer

            ' A missing cluster is looked up as "Empty", the same name loadClusters filters out of
            ' the combos.
            If faded_cluster_name = SEL_STRING Then
                faded_cluster_name = "Empty"
            End If

            If bright_cluster_name = SEL_STRING Then
                bright_cluster_name = "Empty"
            End If

            If shiny_cluster_name = SEL_STRING Then
                shiny_cluster_name = "Empty"
            End If

            ' One bit per slot, shifted by one: ItemIdx 0 gives 2 and ItemIdx 12 gives 8192. The
            ' Double result of ^ is converted to Integer.
            slot_flags = 2 ^ (ItemIdx + 1)
            Call getAOIDsBySlotAndClusters(slot_flags, faded_cluster_name, bright_cluster_name, shiny_cluster_name, lo_faded_aoid, hi_faded_aoid, lo_bright_aoid, hi_bright_aoid)
            ' Up to QL 200 the faded id pair is used, and from 201 the bright pair. updateMods
            ' makes the same choice with QL > 200.
            If (prvQL < 201) Then
                hi_aoid = hi_faded_aoid
                lo_aoid = lo_faded_aoid
            Else
                hi_aoid = hi_bright_aoid
                lo_aoid = lo_bright_aoid
            End If
        ElseIf SorI = "S" Then
            Dim implant_name As String = SymbiantOrSpirit
            If implant_name = SEL_STRING Then
                lo_aoid = -1
                hi_aoid = -1
            Else
                ' Cuts the " (QL…)" suffix, so "Name (QL150)" becomes "Name". Each list entry
                ' other than SEL_STRING was added by setSymbsAndSpirits only after the same
                ' IndexOf found the suffix.
                implant_name = implant_name.Substring(0, implant_name.IndexOf(" (QL"))
                lo_aoid = symbGetAOIDByName(implant_name)
                hi_aoid = lo_aoid
            End If
        ElseIf SorI = "A" Then
            lo_aoid = EOE_LO_AOID
            hi_aoid = EOE_HI_AOID
        ElseIf SorI = "C" Then
            lo_aoid = CyborgImplantAOID(0, ItemIdx)
            hi_aoid = CyborgImplantAOID(1, ItemIdx)
        End If

    End Sub

    Public Sub setMaxQL()
        If SorI = "S" Then
            ' For S the limit comes from rebuilding the list while keeping the current entry.
            ' setSymbsAndSpirits then assigns MaxQL itself.
            Call setSymbsAndSpirits(False, True)
        ElseIf SorI = "A" Then
            If CheckReqs Then
                ' With requirements checked, the fixed item's limit comes from determineLimit over
                ' its low and high ids and their QLs. Unchecked, "A" and "I" allow 300 and "C"
                ' allows 200.
                MaxQL = determineLimit(getRequirements(EOE_LO_AOID), getQL(EOE_LO_AOID), getRequirements(EOE_HI_AOID), getQL(EOE_HI_AOID))
            Else
                MaxQL = 300
            End If
        ElseIf SorI = "C" Then
            If CheckReqs Then
                MaxQL = determineLimit(getRequirements(CyborgImplantAOID(0, ItemIdx)), getQL(CyborgImplantAOID(0, ItemIdx)), getRequirements(CyborgImplantAOID(1, ItemIdx)), getQL(CyborgImplantAOID(1, ItemIdx)))
            Else
                MaxQL = 200
            End If
        Else
            If CheckReqs Then
                MaxQL = findImplantLimit(ShinyCluster, BrightCluster, FadedCluster, 1)
            Else
                MaxQL = 300
            End If
        End If
    End Sub

    Private Sub chkLock_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim lo_aoid As Integer, hi_aoid As Integer
        ' Local buffer with the same 131-entry layout as prvMods. It is refilled at each lock
        ' change, so the add and the subtract each use modifiers computed at that moment.
        Dim mods(130) As Integer

        If chkLock.Checked = True Then
            If Not IsNothing(fmMain.LoggingHandle) Then
                ' When the kind has changed since the unlock, the old item is logged as removed
                ' and the new one as added, each paired with "Empty". On the first lock prvOldType
                ' is still Nothing, which VB compares as "": no old branch matches, so only the
                ' addition is logged.
                If Not prvOldType = SorI Then
                    If prvOldType = "I" Then
                        fmMain.LoggingHandle.LogImplant(SlotName, prvOldShiny, prvOldBright, prvOldFaded, prvOldQL, _
                                                        "Empty", "Empty", "Empty", 0)
                    ElseIf (prvOldType = "S") Or (prvOldType = "A") Or (prvOldType = "C") Then
                        fmMain.LoggingHandle.LogEquipment(SlotName, prvOldName, prvOldQL, "Empty", 0)
                    End If
                    If (SorI = "I") Then
                        fmMain.LoggingHandle.LogImplant(SlotName, "Empty", "Empty", "Empty", 0, _
                                                        ShinyCluster, BrightCluster, FadedCluster, QL)
                    ElseIf SorI = "S" Then
                        fmMain.LoggingHandle.LogEquipment(SlotName, "Empty", 0, SymbiantOrSpirit, QL)
                    ElseIf (SorI = "C") Or (SorI = "A") Then
                        fmMain.LoggingHandle.LogEquipment(SlotName, "Empty", 0, lblFixedName.Text, QL)
                    End If
                Else
                    ' When the kind is the same, a log entry is written only if something differs.
                    ' "S" compares the entry name, and "A" and "C" compare only QL, because their
                    ' names are fixed.
                    If (prvOldType = "I") Then
                        If Not (prvOldShiny = ShinyCluster) Or Not (prvOldBright = BrightCluster) Or _
                           Not (prvOldFaded = FadedCluster) Or Not (prvOldQL = QL) Then
                            fmMain.LoggingHandle.LogImplant(SlotName, prvOldShiny, prvOldBright, prvOldFaded, prvOldQL, _
                                                            ShinyCluster, BrightCluster, FadedCluster, QL)
                        End If
                    ElseIf prvOldType = "S" Then
                        If Not (prvOldName = SymbiantOrSpirit) Then
                            fmMain.LoggingHandle.LogEquipment(SlotName, prvOldName, prvOldQL, SymbiantOrSpirit, QL)
                        End If
                    ElseIf prvOldType = "A" Then
                        If Not (prvOldQL = QL) Then
                            fmMain.LoggingHandle.LogEquipment(SlotName, prvOldName, prvOldQL, lblFixedName.Text, QL)
                        End If
                    ElseIf prvOldType = "C" Then
                        If Not (prvOldQL = QL) Then
                            fmMain.LoggingHandle.LogEquipment(SlotName, prvOldName, prvOldQL, lblFixedName.Text, QL)
                        End If
                    End If
                End If
            End If

            ' The totals below are changed between DisableLogging and EnableLogging. The slot
            ' change itself has already been logged above.
            If Not IsNothing(fmMain.LoggingHandle) Then
                fmMain.LoggingHandle.DisableLogging()
            End If

            chkLock.Text = "Ï"
            UseHandler = True
            ' The modifiers added here are taken from the selection and QL at lock time. The
            ' subtraction at unlock cancels them exactly only if both are unchanged in between.
            getImplantAOIDs(lo_aoid, hi_aoid)
            getItemModifiers(lo_aoid, hi_aoid, QL, mods)
            ' noRecalc is set True around the per-entry updates and cleared before the single
            ' recalcIP call that follows.
            noRecalc = True
            For idx As Integer = 0 To NUM_SKILLS - 1
                skillsCA(idx).Implant += mods(idx)
            Next
            ' Entries 69 to 74 go to attrCA 0 to 5; for example, mods(69) goes to attrCA(0).
            For idx As Integer = 69 To 74
                attrCA(idx - 69).Implant += mods(idx)
            Next
            hpCA.Implant += mods(75)
            npCA.Implant += mods(76)
            noRecalc = False
            recalcIP()

            ' Slots 77 to 130 of mods feed the stats with ids 400 to 453. The offset idx + NUM_SKILLS
            ' + NUM_ATTRS + 2 skips 69 skills, 6 abilities and the two pools, so idx 0 reads mods(77)
            ' and idx 53 reads mods(130), the last element.
            For idx As Integer = 0 To NUM_OTHER_STATS - 1
                Dim dspIdx As Integer = statDSP.findById(idx + 400)

                If Not dspIdx = -1 Then
                    statDSP(dspIdx).StatValue = CInt(statDSP(dspIdx).StatValue) + mods(idx + NUM_SKILLS + NUM_ATTRS + 2)
                End If
            Next

            If Not IsNothing(fmMain.LoggingHandle) Then
                fmMain.LoggingHandle.EnableLogging()
            End If
            Call hideAllControls()
            Call showRelevantControls()
        Else

            ' The snapshot is taken before anything is subtracted or edited. At the next lock it
            ' serves as the "before" side of the log entry.
            prvOldType = SorI
            prvOldName = SymbiantOrSpirit
            prvOldQL = QL
            prvOldShiny = ShinyCluster
            prvOldBright = BrightCluster
            prvOldFaded = FadedCluster

            ' With UseHandler off, the cluster combo handlers recompute MaxQL themselves instead
            ' of invoking ChangeHandler.
            chkLock.Text = "Ð"
            UseHandler = False
            getImplantAOIDs(lo_aoid, hi_aoid)
            getItemModifiers(lo_aoid, hi_aoid, QL, mods)
            noRecalc = True
            For idx As Integer = 0 To NUM_SKILLS - 1
                skillsCA(idx).Implant -= mods(idx)
            Next
            For idx As Integer = 69 To 74
                attrCA(idx - 69).Implant -= mods(idx)
            Next
            hpCA.Implant -= mods(75)
            npCA.Implant -= mods(76)
            noRecalc = False
            recalcIP()

            For idx As Integer = 0 To NUM_OTHER_STATS - 1
                Dim dspIdx As Integer = statDSP.findById(idx + 400)

                If Not dspIdx = -1 Then
                    statDSP(dspIdx).StatValue = CInt(statDSP(dspIdx).StatValue) - mods(idx + NUM_SKILLS + NUM_ATTRS + 2)
                End If
            Next

            ' Runs after the modifiers have been removed. Through the MaxQL setter it may also
            ' lower QL if the current value is above the new limit.
            Call setMaxQL()

            Call hideAllControls()
            Call showRelevantControls()

        End If

    End Sub

    Public Sub loadClusters()
        Dim reader As SQLite.SQLiteDataReader
        Dim slot_flags As Integer

        ' Same slot bit as in getImplantAOIDs; for example, prvItemIdx 2 gives 8.
        slot_flags = 2 ^ (prvItemIdx + 1)
        reader = getClustersBySlot(slot_flags)
        cmbShiny.Items.Clear()
        cmbShiny.Items.Add(SEL_STRING)
        cmbBright.Items.Clear()
        cmbBright.Items.Add(SEL_STRING)
        cmbFaded.Items.Clear()
        cmbFaded.Items.Add(SEL_STRING)
        ' Each row carries a shiny, a bright and a faded name in columns 0 to 2. "Empty" is left
        ' out of the combos, because SEL_STRING at index 0 stands for it.
        While reader.Read()

            Dim sc As String
            Dim bc As String
            Dim fc As String

            sc = reader.GetString(0)
            bc = reader.GetString(1)
            fc = reader.GetString(2)

            If sc = "Empty" Then

            Else
                cmbShiny.Items.Add(sc)
            End If

            If bc = "Empty" Then

            Else
                cmbBright.Items.Add(bc)
            End If

            If fc = "Empty" Then

            Else
                cmbFaded.Items.Add(fc)
            End If

        End While
        reader.Close()

        ' Each combo goes from -1 to 0 here, which raises its SelectedIndexChanged handler. That
        ' handler refreshes the tooltip and then either invokes ChangeHandler or recomputes MaxQL.
        cmbShiny.SelectedIndex = 0
        cmbBright.SelectedIndex = 0
        cmbFaded.SelectedIndex = 0
    End Sub

    Public Sub clearAll()
        ' With the items cleared, every selection is -1, so the cluster and entry properties
        ' return SEL_STRING until the combos are loaded again.
        cmbShiny.Items.Clear()
        cmbBright.Items.Clear()
        cmbFaded.Items.Clear()
        cmbSymbSpirit.Items.Clear()
    End Sub

    Public Sub setSymbsAndSpirits(Optional ByVal ignore_override As Boolean = False, Optional ByVal keep_equipped_override As Boolean = False)

        Dim symbs() As String
        Dim symbs_and_spirits As String
        Dim idx As Integer
        Dim requipped_symb As String
        Dim max_ql As Integer = 1
        ' check_reqs is the inverse of prvCheckReqs: True here means list every entry unfiltered
        ' and allow QL 300.
        Dim check_reqs As Boolean = Not prvCheckReqs
        Dim temp_ql As Integer
        Dim maybe_lock As Boolean = Me.Lock

        If prvProfID = -1 Then
            Exit Sub
        End If

        ' ignore_override forces the unfiltered list and drops the current entry.
        ' keep_equipped_override forces the current entry to be kept; it is tested after
        ' ignore_override, so it wins when both are set.
        If ignore_override = True Then
            check_reqs = True
            maybe_lock = False
        End If

        If check_reqs Then
            max_ql = 300
        End If

        If keep_equipped_override = True Then
            maybe_lock = True
        End If

        symbs_and_spirits = getSymbsAndSpiritsBySlotAndProf(prvItemIdx, prvProfID)
        symbs = symbs_and_spirits.Split("#")

        ' The current entry is kept only when it is to be kept, something is selected and the slot
        ' is already "S". Otherwise the "IGNORE" value is used, which is not expected to match any
        ' list entry.
        If maybe_lock And Not IsNothing(cmbSymbSpirit.SelectedItem) And (SorI = "S") Then

            requipped_symb = cmbSymbSpirit.SelectedItem.ToString()

        Else

            requipped_symb = "IGNORE"

        End If

        Dim I_name As String

        cmbSymbSpirit.Items.Clear()
        cmbSymbSpirit.Items.Add(SEL_STRING)

        Dim init As New aosInitProgress
        init.AOSInitMax = symbs.Length - 1
        init.lblText.Text = "Update Symbiant List"
        init.Show(fmImplant)
        init.Refresh()

        For idx = 0 To symbs.Length - 1

            ' Empty pieces, such as one after a trailing "#", are skipped, but they still advance
            ' the progress window below.
            If symbs(idx).Length > 0 Then

                I_name = symbs(idx).Substring(0, symbs(idx).IndexOf(" (QL", StringComparison.Ordinal))

                If check_reqs Then
                    cmbSymbSpirit.Items.Add(symbs(idx))
                Else
                    ' Besides every equipable entry, the entry being kept is listed even if it is
                    ' no longer equipable, so a locked item can still be reselected.
                    If isSymbSpiritEquipable(I_name) Or (symbs(idx) = requipped_symb) Then
                        cmbSymbSpirit.Items.Add(symbs(idx))

                        ' Reads the digits between " (QL" and the closing parenthesis. For "Name
                        ' (QL150)", IndexOf gives 4, so the start is 8 and the length is 12 - 1 -
                        ' 8 = 3, giving "150".
                        temp_ql = CInt(symbs(idx).Substring(symbs(idx).IndexOf(" (QL", StringComparison.Ordinal) + 4, symbs(idx).Length - 1 - (symbs(idx).IndexOf(" (QL", StringComparison.Ordinal) + 4)))

                        ' The filtered limit is the highest QL among the listed entries: entries
                        ' at QL 100 and 150 give 150, and no entries leave the starting value of
                        ' 1.
                        If temp_ql > max_ql Then
                            max_ql = temp_ql
                        End If
                    End If
                End If

            End If
            init.AOSInitStep()
            init.Refresh()

        Next

        init.Hide()
        init.Dispose()

        If maybe_lock Then
            cmbSymbSpirit.SelectedItem = requipped_symb
        Else
            ' Selecting index 0 after the clear raises the combo handler, which resets QL to 1.
            cmbSymbSpirit.SelectedIndex = 0
        End If

        ' Assigned last, after the selection has set QL, so the MaxQL setter can lower QL if it is
        ' above the new limit.
        MaxQL = max_ql

    End Sub

    Public Sub setFocus(ByVal sbf As String)
        ' The control itself is focused first, and then the named combo. Any other key leaves
        ' focus on the control.
        Me.Focus()
        If (sbf = "Shiny") Then
            cmbShiny.Focus()
        ElseIf (sbf = "Bright") Then
            cmbBright.Focus()
        ElseIf (sbf = "Faded") Then
            cmbFaded.Focus()
        End If
    End Sub

    Public Sub setElement(ByVal sbf As String, ByVal n As String)
        Dim oldUseHandler As Boolean
        oldUseHandler = prvUseHandler
        ' The handler is paused so that the kind changes and selections below do not each invoke
        ' it. One combined call is made at the end.
        prvUseHandler = False

        If (sbf = "Shiny") Then
            If (lblType.Text = "S") Then
                changeLabel()
                lblSymbSpirit.Text = cmbShiny.Items(0).ToString()
            End If
            If ((lblType.Text = "A") Or (lblType.Text = "C")) Then
                changeLabel()
            End If

            ' A name that is not in the combo selects index 0, which is reported as no cluster.
            If cmbShiny.Items.Contains(n) Then
                cmbShiny.SelectedIndex = cmbShiny.Items.IndexOf(n)
                lblShiny.Text = n
            Else
                cmbShiny.SelectedIndex = 0
                lblShiny.Text = cmbShiny.Items(0).ToString()
            End If

        ElseIf (sbf = "Bright") Then
            If (lblType.Text = "S") Then
                changeLabel()
                lblSymbSpirit.Text = cmbBright.Items(0).ToString()
            End If
            If ((lblType.Text = "A") Or (lblType.Text = "C")) Then
                changeLabel()
            End If

            If cmbBright.Items.Contains(n) Then
                cmbBright.SelectedIndex = cmbBright.Items.IndexOf(n)
                lblBright.Text = n
            Else
                cmbBright.SelectedIndex = 0
                lblBright.Text = cmbBright.Items(0).ToString()
            End If

        ElseIf (sbf = "Faded") Then
            If (lblType.Text = "S") Then
                changeLabel()
                lblSymbSpirit.Text = cmbFaded.Items(0).ToString()
            End If
            If ((lblType.Text = "A") Or (lblType.Text = "C")) Then
                changeLabel()
            End If

            If cmbFaded.Items.Contains(n) Then
                cmbFaded.SelectedIndex = cmbFaded.Items.IndexOf(n)
                lblFaded.Text = n
            Else
                cmbFaded.SelectedIndex = 0
                lblFaded.Text = cmbFaded.Items(0).ToString()
            End If

        ElseIf sbf = "EOE" Then
            If (lblType.Text = "I") Then
                changeLabel()
                changeLabel()
                lblShiny.Text = cmbShiny.Items(0).ToString()
                lblBright.Text = cmbBright.Items(0).ToString()
                lblFaded.Text = cmbFaded.Items(0).ToString()
            ElseIf (lblType.Text = "S") Then
                changeLabel()
                lblSymbSpirit.Text = cmbShiny.Items(0).ToString()
            End If
        ElseIf sbf = "CI" Then
            If (lblType.Text = "I") Then
                changeLabel()
                changeLabel()
                lblShiny.Text = cmbShiny.Items(0).ToString()
                lblBright.Text = cmbBright.Items(0).ToString()
                lblFaded.Text = cmbFaded.Items(0).ToString()
            ElseIf (lblType.Text = "S") Then
                changeLabel()
                lblSymbSpirit.Text = cmbShiny.Items(0).ToString()
            End If
        Else

            If (lblType.Text = "I") Then
                changeLabel()
                lblShiny.Text = cmbShiny.Items(0).ToString()
                lblBright.Text = cmbBright.Items(0).ToString()
                lblFaded.Text = cmbFaded.Items(0).ToString()
            End If
            ' To pick a list entry, "A" and "C" need two steps (to I, then to S), while "I" needs
            ' one. Each step to S rebuilds the list.
            If ((lblType.Text = "A") Or (lblType.Text = "C")) Then
                changeLabel()
                changeLabel()
            End If

            Dim name_to_use As String
            ' Bare names are given the " (QL<n>)" suffix from getQL so that they match the list
            ' entries. For example, "Name" becomes "Name (QL150)" when getQL returns 150.
            If n.IndexOf(" (QL", StringComparison.Ordinal) = -1 Then
                name_to_use = n & " (QL" & getQL(symbGetAOIDByName(n)) & ")"
            Else
                name_to_use = n
            End If

            If (cmbSymbSpirit.Items.Contains(name_to_use)) Then
                cmbSymbSpirit.SelectedIndex = cmbSymbSpirit.Items.IndexOf(name_to_use)
                lblSymbSpirit.Text = name_to_use
            Else
                cmbSymbSpirit.SelectedIndex = 0
                lblSymbSpirit.Text = cmbShiny.Items(0).ToString()
            End If
        End If

        prvUseHandler = oldUseHandler

        ' Only the restored setting decides this, so a handler that was off before the call stays
        ' silent.
        If prvUseHandler = True Then
            prvHandler.Invoke(Me, Nothing)
            updateMods()
        End If

    End Sub

    Public Function getElement(ByVal sbf As String) As String
        If (sbf = "Shiny") Then
            Return ShinyCluster
        ElseIf (sbf = "Bright") Then
            Return BrightCluster
        ElseIf (sbf = "Faded") Then
            Return FadedCluster
        End If
        ' Any key other than the three cluster names returns "ERROR".
        Return "ERROR"
    End Function

    Public Sub Reset()
        Dim oldUseHandler As Boolean

        oldUseHandler = prvUseHandler
        prvUseHandler = False

        If lblType.Text = "S" Then
            changeLabel()
        End If

        If lblType.Text = "A" Then
            changeLabel()
        End If

        If lblType.Text = "C" Then
            changeLabel()
        End If

        QL = 1
        cmbFaded.SelectedIndex = 0
        cmbBright.SelectedIndex = 0
        cmbShiny.SelectedIndex = 0
        ' The symbiant goes too, or the locked slot would take it back, above its new QL limit,
        ' when it next turns to S.
        If cmbSymbSpirit.Items.Count > 0 Then cmbSymbSpirit.SelectedIndex = 0
        ' Set to 0 rather than -1, so changeLabel can still move from "I" to "S" after a reset.
        ' The update at the end is skipped while initApp is set.
        ProfessionID = 0
        BreedID = 0
        updateTT()

        prvUseHandler = oldUseHandler
        If (prvUseHandler = True) And (initApp = False) Then
            prvHandler.Invoke(Me, Nothing)
            updateMods()
        End If
    End Sub

    Private Sub changeLabel()


        If lblType.Text = "I" Then

            ' Without a profession there is no list, so the slot stays "I" and nothing after the
            ' If block runs either.
            If prvProfID = -1 Then
                Exit Sub
            End If

            lblType.Text = "S"
            lblType.BackColor = Color.OliveDrab
            hideAllControls()
            showRelevantControls()
            setSymbsAndSpirits()
            If prvUseHandler = True Then
                prvHandler.Invoke(Me, Nothing)
                updateMods()
            End If
        ElseIf ((lblType.Text = "S") And (prvItemIdx = 0) And (checkProfAlienEye(prvProfID))) Then
            lblType.Text = "A"
            lblType.BackColor = Color.GreenYellow
            hideAllControls()
            showRelevantControls()
            lblFixedName.Text = "Exterminator Occular Enhancment"
            If prvUseHandler = True Then
                prvHandler.Invoke(Me, Nothing)
                updateMods()
            End If
        ElseIf ((lblType.Text = "S") And (checkSlotCyborgImplant(prvItemIdx)) And (checkBreedCyborgImplant(prvBreedID))) Then
            lblType.Text = "C"
            lblType.BackColor = Color.SandyBrown
            hideAllControls()
            showRelevantControls()

            Dim img_name As String
            img_name = CyborgImplantName(prvItemIdx)

            lblFixedName.Text = img_name

            If prvUseHandler = True Then
                prvHandler.Invoke(Me, Nothing)
                updateMods()
            End If
        Else
            lblType.Text = "I"
            lblType.BackColor = Color.LightSeaGreen
            hideAllControls()
            showRelevantControls()
            If prvUseHandler = True Then
                prvHandler.Invoke(Me, Nothing)
                updateMods()
            End If
        End If

        updateTT()
        setMaxQL()

    End Sub

    Public Sub setType(ByVal t As String)

        ' At most two steps are taken. If the target cannot be reached, for example "A" on a slot
        ' other than the eye, the slot stays wherever the second step left it.
        If lblType.Text = t Then
        Else
            changeLabel()
            If Not lblType.Text = t Then
                changeLabel()
            End If
        End If

    End Sub

    Private Sub lblType_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblType.Click
        ' Changing the kind while locked would change what the unlock subtracts, so clicks are
        ' ignored then, and also for the SHADE_ID profession.
        If chkLock.Checked = True Then Exit Sub
        If prvProfID = SHADE_ID Then
            Exit Sub
        End If

        changeLabel()

    End Sub

    Private Sub ihControl1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Each alternative display gets Top 0; showRelevantControls decides which of them are
        ' visible.
        cmbSymbSpirit.Top = 0
        lblQL.Top = 0
        lblFixedName.Top = 0
        lblShiny.Top = 0
        lblBright.Top = 0
        lblFaded.Top = 0
        lblSymbSpirit.Top = 0
        CheckReqs = True
        Call hideAllControls()
        Call showRelevantControls()

    End Sub

    Private Sub nudQL_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudQL.ValueChanged
        ' Only changes the user makes while nudQL has focus update prvQL. The handler call and mod
        ' refresh are then deferred to the timeUpdate tick instead of running on every value step.
        If nudQL Is Me.ActiveControl Then
            Me.prvQL = nudQL.Value
            lblQL.Text = prvQL


            timeUpdate.Enabled = True

        End If
        ' Set for every change, including those from the QL and MaxQL setters.
        hasChanges = True
    End Sub

    Private Sub nudQL_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudQL.Leave
        ' Catches a value that differs from prvQL when focus leaves. The comparison keeps a value
        ' already handled through the timer from causing a second update.
        If prvQL <> nudQL.Value Then
            prvQL = nudQL.Value
            lblQL.Text = prvQL
            updateTT()
            If prvUseHandler = True Then
                prvHandler.Invoke(Me, e)
                updateMods()
            End If
        End If
    End Sub

    Private Sub cmbSymbSpirit_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbSymbSpirit.SelectedIndexChanged
        Dim mods As DictionaryEntry
        Dim mods_dict As New SortedList
        Dim ql_idx As Integer
        Dim ql_text As String

        ' Index 0 (SEL_STRING) or no selection gives QL 1 and returns without touching the
        ' tooltips or the handler.
        If cmbSymbSpirit.SelectedIndex = -1 Or cmbSymbSpirit.SelectedIndex = 0 Then
            QL = 1
        Else
            ql_text = cmbSymbSpirit.Items(cmbSymbSpirit.SelectedIndex).ToString()
            ' The QL is taken from "(QL" to the last character: "Name (QL150)" gives "150)", and
            ' dropping the final character leaves "150".
            ql_idx = ql_text.IndexOf("(QL", StringComparison.Ordinal)
            ql_text = ql_text.Substring(ql_idx + 3)
            ql_text = ql_text.Substring(0, ql_text.Length - 1)
            QL = ql_text

            If Not SymbiantOrSpirit = SEL_STRING Then

                Dim symb_spirit_bonuses As String
                symb_spirit_bonuses = SymbSpiritBonuses
                Dim details As String() = symb_spirit_bonuses.Split("#")


                ' Entries with the same key are summed, so "k : 5#k : 3" shows as k : 8. The
                ' SortedList lists the keys in sorted order, one per line.
                For idx As Integer = 0 To details.Length - 1
                    If Not details(idx) = "" Then
                        ql_idx = details(idx).IndexOf(" : ", StringComparison.Ordinal)
                        Dim key_temp As String = details(idx).Substring(0, ql_idx)
                        Dim val_temp As String = details(idx).Substring(ql_idx + 3)
                        If mods_dict.ContainsKey(key_temp) Then
                            mods_dict(key_temp) = CStr(CInt(mods_dict(key_temp)) + CInt(val_temp))
                        Else
                            mods_dict.Add(key_temp, val_temp)
                        End If
                    End If
                Next
                symb_spirit_bonuses = ""
                For Each mods In mods_dict
                    If Not symb_spirit_bonuses = "" Then
                        symb_spirit_bonuses += vbLf
                    End If
                    symb_spirit_bonuses += convertKeyToName(mods.Key.ToString()) & " : " & mods.Value.ToString()
                Next
                ttHover.SetToolTip(cmbSymbSpirit, symb_spirit_bonuses)
                ttHover.SetToolTip(lblType, symb_spirit_bonuses)
                ttHover.SetToolTip(lblSymbSpirit, symb_spirit_bonuses)

            Else
                ttHover.SetToolTip(cmbSymbSpirit, Nothing)
                ttHover.SetToolTip(lblType, Nothing)
                ttHover.SetToolTip(lblSymbSpirit, Nothing)
            End If

            If prvUseHandler = True Then
                prvHandler.Invoke(Me, e)
                updateMods()
            End If

            hasChanges = True
        End If

    End Sub

    Private Sub cmbShiny_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbShiny.SelectedIndexChanged
        updateTT()
        ' While the handler is off (the slot is unlocked), a new cluster recomputes the limit
        ' directly. A lower limit also lowers QL through the MaxQL setter.
        If prvUseHandler = True Then
            prvHandler.Invoke(Me, e)
            updateMods()
        Else
            If CheckReqs Then
                MaxQL = findImplantLimit(ShinyCluster, BrightCluster, FadedCluster, 1)
            Else
                MaxQL = 300
            End If
        End If
        hasChanges = True
    End Sub

    Private Sub cmbBright_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBright.SelectedIndexChanged
        updateTT()
        If prvUseHandler = True Then
            prvHandler.Invoke(Me, e)
            updateMods()
        Else
            If CheckReqs Then
                MaxQL = findImplantLimit(ShinyCluster, BrightCluster, FadedCluster, 1)
            Else
                MaxQL = 300
            End If
        End If
        hasChanges = True
    End Sub

    Private Sub cmbFaded_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbFaded.SelectedIndexChanged
        updateTT()
        If prvUseHandler = True Then
            prvHandler.Invoke(Me, e)
            updateMods()
        Else
            If CheckReqs Then
                MaxQL = findImplantLimit(ShinyCluster, BrightCluster, FadedCluster, 1)
            Else
                MaxQL = 300
            End If
        End If
        hasChanges = True
    End Sub

    Private Sub updateTT()

        ' Up to three lines, in shiny, bright, faded order and joined by vbLf. The same text goes
        ' on all seven cluster controls, or every tooltip is cleared when nothing is chosen.
        Dim tips As String = ""
        If ShinyCluster <> SEL_STRING Then

            tips &= ShinyCluster & " : " & CStr(ShinyClusterBonus)
        End If


        If BrightCluster <> SEL_STRING Then

            If tips <> "" Then
                tips &= vbLf
            End If
            tips &= BrightCluster & " : " & CStr(BrightClusterBonus)
        End If


        If FadedCluster <> SEL_STRING Then

            If tips <> "" Then
                tips &= vbLf
            End If
            tips &= FadedCluster & " : " & CStr(FadedClusterBonus)
        End If

        If tips <> "" Then

            ttHover.SetToolTip(cmbShiny, tips)
            ttHover.SetToolTip(cmbBright, tips)
            ttHover.SetToolTip(cmbFaded, tips)
            ttHover.SetToolTip(lblShiny, tips)
            ttHover.SetToolTip(lblBright, tips)
            ttHover.SetToolTip(lblFaded, tips)
            ttHover.SetToolTip(lblType, tips)
        Else
            ttHover.SetToolTip(cmbShiny, Nothing)
            ttHover.SetToolTip(cmbBright, Nothing)
            ttHover.SetToolTip(cmbFaded, Nothing)
            ttHover.SetToolTip(lblShiny, Nothing)
            ttHover.SetToolTip(lblBright, Nothing)
            ttHover.SetToolTip(lblFaded, Nothing)
            ttHover.SetToolTip(lblType, Nothing)
        End If

        If SorI = "I" Then
            ' "" from getImplantReq means no matching implant and "ERROR" means QL outside 1 to
            ' 300. Otherwise the full ability name is shortened; for example, "Intelligence" gives
            ' "Int".
            tips = getImplantReq(ShinyCluster, BrightCluster, FadedCluster)

            If tips = "" Then
                lblAttrib.Text = "None"
            ElseIf tips = "ERROR" Then
                lblAttrib.Text = "Error"
            Else
                For idx As Integer = 0 To NUM_ATTRS - 1
                    If abilityFull(idx) = tips Then
                        tips = abilityAbrev(idx)
                    End If
                Next

                ' Only a result that is not three characters long becomes "???", so a three-letter
                ' name that matched nothing is shown unchanged.
                If tips.Length <> 3 Then
                    tips = "???"
                End If

                lblAttrib.Text = tips
            End If
        ElseIf SorI = "C" Then
            ttHover.SetToolTip(lblFixedName, getCyborgImplantTooltip(CyborgImplantAOID(0, Me.ItemIdx), CyborgImplantAOID(1, Me.ItemIdx), prvQL))
        ElseIf SorI = "A" Then
            ttHover.SetToolTip(lblFixedName, getAlienEyeTooltip(prvQL))
        End If

    End Sub

    Friend Sub updateMods()

        Dim impAOID(1) As Integer
        Dim sb As String, br As String, sh As String, ss As String
        Dim faded_lo As Integer, faded_hi As Integer
        Dim bright_lo As Integer, bright_hi As Integer

        sh = ShinyCluster
        br = BrightCluster
        sb = FadedCluster
        ss = SymbiantOrSpirit

        'Clear old mods
        For idx As Integer = 0 To UBound(prvMods)
            prvMods(idx) = 0
        Next

        If lblType.Text = "I" Then

            If sb = SEL_STRING Then
                sb = "Empty"
            End If

            If br = SEL_STRING Then
                br = "Empty"
            End If

            If sh = SEL_STRING Then
                sh = "Empty"
            End If

            ' Same id choice as getImplantAOIDs, with QL > 200 matching that method's < 201 split.
            getAOIDsBySlotAndClusters(2 ^ (ItemIdx + 1), sb, br, sh, faded_lo, faded_hi, bright_lo, bright_hi)
            If (QL > 200) Then
                impAOID(0) = bright_lo
                impAOID(1) = bright_hi
            Else
                impAOID(0) = faded_lo
                impAOID(1) = faded_hi

            End If

        ElseIf lblType.Text = "S" Then

            If ss = SEL_STRING Then
                impAOID(0) = -1
                impAOID(1) = -1
            Else
                ss = ss.Substring(0, ss.IndexOf(" (QL", StringComparison.Ordinal))
                impAOID(0) = symbGetAOIDByName(ss)
                impAOID(1) = impAOID(0)
            End If

        ElseIf lblType.Text = "A" Then

            impAOID(0) = EOE_LO_AOID
            impAOID(1) = EOE_HI_AOID

        ElseIf lblType.Text = "C" Then

            impAOID(0) = CyborgImplantAOID(0, Me.ItemIdx)
            impAOID(1) = CyborgImplantAOID(1, Me.ItemIdx)

        End If

        ' Only an "S" slot with no entry sets -1. The ids of the other kinds are used as they are.
        If Not impAOID(0) = -1 Then
            getItemModifiers(impAOID(0), impAOID(1), prvQL, prvMods)
        End If

    End Sub

    Private Function getImplantReq(ByRef shinyClusterName As String, ByRef brightClusterName As String, ByRef fadedClusterName As String) As String
        Dim aoids() As String
        Dim best_aoid As Integer
        Dim aoid_interval(,) As Integer
        Dim attrib_name_t As String
        Dim attrib_name As String

        attrib_name = ""
        ' These assignments are made to ByRef parameters, but callers pass ReadOnly properties,
        ' and VB passes those as temporary copies, so no caller value changes.
        fadedClusterName = IIf(fadedClusterName = SEL_STRING, "Empty", fadedClusterName).ToString()
        brightClusterName = IIf(brightClusterName = SEL_STRING, "Empty", brightClusterName).ToString()
        shinyClusterName = IIf(shinyClusterName = SEL_STRING, "Empty", shinyClusterName).ToString()
        attrib_name_t = findByClusters(shinyClusterName, brightClusterName, fadedClusterName)

        ' findByClusters returns "NOMATCH" or a "#"-separated id list. Index 0 is used up to QL
        ' 200 and index 2 from QL 201 to 300.
        If attrib_name_t = "NOMATCH" Then
            Return ""
        Else
            aoids = Split(attrib_name_t, "#")
            If (prvQL >= 1) And (prvQL <= 200) Then
                best_aoid = aoids(0)
            ElseIf (prvQL >= 201) And (prvQL <= 300) Then
                best_aoid = aoids(2)
            Else
                Return "ERROR"
            End If
            aoid_interval = getRequirements(best_aoid)
            ' The stat id is read from entry (0, 0) of the requirement array. When that id is 124,
            ' the value at (0, 1) is used instead. The chosen id is then turned into a display
            ' name.
            best_aoid = aoid_interval(0, 0)
            If (best_aoid = 124) Then
                best_aoid = aoid_interval(0, 1)
            End If
            attrib_name = objSkillDict.Find_AOSName_From_AOInternalID(best_aoid)
        End If
        Return attrib_name
    End Function

    Private Sub timeUpdate_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timeUpdate.Tick
        ' The timer is one-shot: it switches itself off before updating, so each time nudQL arms
        ' it, one update follows.
        timeUpdate.Enabled = False
        updateWhenQLChanged(e)
    End Sub

    Private Sub updateWhenQLChanged(ByVal e As EventArgs)

        updateTT()
        If prvUseHandler = True Then
            prvHandler.Invoke(Me, e)
            updateMods()
        End If
    End Sub

    Private Sub cmdMaxQL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMaxQL.Click
        ' nudQL is not the active control while the button is clicked, so its ValueChanged handler
        ' only sets hasChanges. Here only the tooltip is refreshed.
        Me.QL = prvMaxQL
        updateTT()
        hasChanges = True
    End Sub
End Class
