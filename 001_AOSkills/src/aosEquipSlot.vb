''' <summary>
''' Represents one equipment slot on the paper-doll form, named by a 1-based page and a 1-based slot
''' number. Page 1 is Weapon and page 2 is Armor, with 15 slots each. Shared tables, filled once by
''' the shared constructor, turn that pair into a slot name and slot ID. SetItem stores an item's
''' low and high IDs and QL, then loads its icon and tooltip. A click records the slot as the shared
''' selection before asking the form to refill its lists.
''' </summary>
Friend Class aosEquipSlot

    ''' <summary>
    ''' Both prv_Slot and prv_Page are 1-based; every table lookup subtracts 1 from each, so values
    ''' outside 1..15 and 1..2 throw on lookup.
    ''' </summary>
    Private prv_Slot As Integer
    Private prv_Page As Integer
    Private prv_LO_AOID As Integer
    Private prv_HI_AOID As Integer
    Private prv_QL As Integer

    Private Shared prv_page_name() As String

    ''' <summary>
    ''' Indexed (page - 1, slot - 1); both tables below share this layout.
    ''' </summary>
    Private Shared prv_slot_name(,) As String
    Private Shared prv_ao_slot_id(,) As Integer

    ''' <summary>
    ''' Shared by all instances: it holds the slot clicked last, and stays Nothing until the first
    ''' click.
    ''' </summary>
    Private Shared prv_SelectedEquipSlot As aosEquipSlot

#Region "Properties"
    Shared Sub New()

        Dim slotIdx As Integer

        ReDim prv_page_name(1)
        prv_page_name(0) = "Weapon"
        prv_page_name(1) = "Armor"

        ' Upper bounds (1, 14) give 2 pages by 15 slots.
        ReDim prv_slot_name(1, 14)

        slotIdx = 0
        prv_slot_name(0, slotIdx) = "HUD1"
        slotIdx += 1
        prv_slot_name(0, slotIdx) = "HUD2"
        slotIdx += 1
        prv_slot_name(0, slotIdx) = "HUD3"
        slotIdx += 1
        prv_slot_name(0, slotIdx) = "UTIL1"
        slotIdx += 1
        prv_slot_name(0, slotIdx) = "UTIL2"
        slotIdx += 1
        prv_slot_name(0, slotIdx) = "UTIL3"
        slotIdx += 1
        prv_slot_name(0, slotIdx) = "WEAPON_R"
        slotIdx += 1
        prv_slot_name(0, slotIdx) = "BELT"
        slotIdx += 1
        prv_slot_name(0, slotIdx) = "WEAPON_L"
        slotIdx += 1
        prv_slot_name(0, slotIdx) = "NCU1"
        slotIdx += 1
        prv_slot_name(0, slotIdx) = "NCU2"
        slotIdx += 1
        prv_slot_name(0, slotIdx) = "NCU3"
        slotIdx += 1
        prv_slot_name(0, slotIdx) = "NCU4"
        slotIdx += 1
        prv_slot_name(0, slotIdx) = "NCU5"
        slotIdx += 1
        prv_slot_name(0, slotIdx) = "NCU6"

        slotIdx = 0
        prv_slot_name(1, slotIdx) = "NECK"
        slotIdx += 1
        prv_slot_name(1, slotIdx) = "HEAD"
        slotIdx += 1
        prv_slot_name(1, slotIdx) = "BACK"
        slotIdx += 1
        prv_slot_name(1, slotIdx) = "SHOULDER_R"
        slotIdx += 1
        prv_slot_name(1, slotIdx) = "BODY"
        slotIdx += 1
        prv_slot_name(1, slotIdx) = "SHOULDER_L"
        slotIdx += 1
        prv_slot_name(1, slotIdx) = "ARM_R"
        slotIdx += 1
        prv_slot_name(1, slotIdx) = "HANDS"
        slotIdx += 1
        prv_slot_name(1, slotIdx) = "ARM_L"
        slotIdx += 1
        prv_slot_name(1, slotIdx) = "WRIST_R"
        slotIdx += 1
        prv_slot_name(1, slotIdx) = "LEGS"
        slotIdx += 1
        prv_slot_name(1, slotIdx) = "WRIST_L"
        slotIdx += 1
        prv_slot_name(1, slotIdx) = "FINGER_R"
        slotIdx += 1
        prv_slot_name(1, slotIdx) = "FEET"
        slotIdx += 1
        prv_slot_name(1, slotIdx) = "FINGER_L"

        ' Within each page the IDs are distinct powers of two, from 2 to 32768.
        ReDim prv_ao_slot_id(1, 14)

        slotIdx = 0
        prv_ao_slot_id(0, slotIdx) = 2
        slotIdx += 1
        prv_ao_slot_id(0, slotIdx) = 32768
        slotIdx += 1
        prv_ao_slot_id(0, slotIdx) = 4
        slotIdx += 1
        prv_ao_slot_id(0, slotIdx) = 8
        slotIdx += 1
        prv_ao_slot_id(0, slotIdx) = 16
        slotIdx += 1
        prv_ao_slot_id(0, slotIdx) = 32
        slotIdx += 1
        prv_ao_slot_id(0, slotIdx) = 64
        slotIdx += 1
        prv_ao_slot_id(0, slotIdx) = 128
        slotIdx += 1
        prv_ao_slot_id(0, slotIdx) = 256
        slotIdx += 1
        prv_ao_slot_id(0, slotIdx) = 512
        slotIdx += 1
        prv_ao_slot_id(0, slotIdx) = 1024
        slotIdx += 1
        prv_ao_slot_id(0, slotIdx) = 2048
        slotIdx += 1
        prv_ao_slot_id(0, slotIdx) = 4096
        slotIdx += 1
        prv_ao_slot_id(0, slotIdx) = 8192
        slotIdx += 1
        prv_ao_slot_id(0, slotIdx) = 16384

        slotIdx = 0
        prv_ao_slot_id(1, slotIdx) = 2
        slotIdx += 1
        prv_ao_slot_id(1, slotIdx) = 4
        slotIdx += 1
        prv_ao_slot_id(1, slotIdx) = 8
        slotIdx += 1
        prv_ao_slot_id(1, slotIdx) = 16
        slotIdx += 1
        prv_ao_slot_id(1, slotIdx) = 32
        slotIdx += 1
        prv_ao_slot_id(1, slotIdx) = 64
        slotIdx += 1
        prv_ao_slot_id(1, slotIdx) = 128
        slotIdx += 1
        prv_ao_slot_id(1, slotIdx) = 256
        slotIdx += 1
        prv_ao_slot_id(1, slotIdx) = 512
        slotIdx += 1
        prv_ao_slot_id(1, slotIdx) = 1024
        slotIdx += 1
        prv_ao_slot_id(1, slotIdx) = 2048
        slotIdx += 1
        prv_ao_slot_id(1, slotIdx) = 4096
        slotIdx += 1
        prv_ao_slot_id(1, slotIdx) = 8192
        slotIdx += 1
        prv_ao_slot_id(1, slotIdx) = 16384
        slotIdx += 1
        prv_ao_slot_id(1, slotIdx) = 32768

        prv_SelectedEquipSlot = Nothing

    End Sub

    Public ReadOnly Property Slot() As Integer
        Get
            Return prv_Slot
        End Get
    End Property

    Public ReadOnly Property Page() As Integer
        Get
            Return prv_Page
        End Get
    End Property

    Public Property LO_AOID() As Integer
        Get
            Return prv_LO_AOID
        End Get
        Set(ByVal value As Integer)
            prv_LO_AOID = value
        End Set
    End Property

    Public Property HI_AOID() As Integer
        Get
            Return prv_HI_AOID
        End Get
        Set(ByVal value As Integer)
            prv_HI_AOID = value
        End Set
    End Property

    Public Property QL() As Integer
        Get
            Return prv_QL
        End Get
        Set(ByVal value As Integer)
            prv_QL = value
        End Set
    End Property

    Public ReadOnly Property PB() As PictureBox
        Get
            Return pbSlot
        End Get
    End Property

    ''' <summary>
    ''' Page 1 gives "Weapon" and page 2 gives "Armor".
    ''' </summary>
    Public ReadOnly Property PageName() As String
        Get
            Return prv_page_name(prv_Page - 1)
        End Get
    End Property

    Public ReadOnly Property SlotName() As String
        Get
            Return prv_slot_name(prv_Page - 1, prv_Slot - 1)
        End Get
    End Property

    ''' <summary>
    ''' For page 2, slot 3: entry (1, 2) gives 8, the BACK slot.
    ''' </summary>
    Public ReadOnly Property SlotID() As Integer
        Get
            Return prv_ao_slot_id(prv_Page - 1, prv_Slot - 1)
        End Get
    End Property

    Public Shared ReadOnly Property SelectedEquipSlot() As aosEquipSlot
        Get
            Return prv_SelectedEquipSlot
        End Get
    End Property

    ''' <summary>
    ''' Flattens the pair into 1..30, e.g. page 2 slot 3 gives 15 + 3 = 18.
    ''' </summary>
    Public ReadOnly Property SelectedSlot() As Integer
        Get
            Return 15 * (prv_Page - 1) + prv_Slot
        End Get
    End Property

#End Region

    ''' <summary>
    ''' MakeTransparent changes the bitmap now held by the picture box, so lime pixels become
    ''' see-through in the shown icon.
    ''' </summary>
    Public Sub SetImage(ByRef img As Bitmap)
        pbSlot.Image = img
        CType(pbSlot.Image, Bitmap).MakeTransparent(Color.Lime)
    End Sub

    ''' <summary>
    ''' An empty slot (QL 0) leaves tmpMods untouched, so totals gathered over all slots skip it.
    ''' </summary>
    Public Sub GetModifiers(ByRef tmpMods As Integer())
        If prv_QL > 0 Then
            getItemModifiers(prv_LO_AOID, prv_HI_AOID, prv_QL, tmpMods)
        End If
    End Sub

    Public Sub SetItem(ByVal lo_aoid As Integer, ByVal hi_aoid As Integer, ByVal ql As Integer)

        Dim img As Bitmap
        Dim icon_file As String
        Me.LO_AOID = lo_aoid
        Me.HI_AOID = hi_aoid
        Me.QL = ql

        ' If fmPDoll is Nothing, neither branch runs: the IDs and QL are stored but the image and
        ' tooltip stay as they were.
        If lo_aoid > 0 And Not fmPDoll Is Nothing Then
            ' The icon file name comes from the low ID, while the tooltip name comes from the high
            ' ID.
            icon_file = getIcon(Me.LO_AOID).ToString
            Try
                img = New Bitmap(IO.Path.Combine(home_dir, "icons", icon_file & ".png"))
            Catch ex As System.ArgumentException
                img = New Bitmap(IO.Path.Combine(home_dir, "default.png"))
            End Try
            ' The earlier icon is let go at once, with its handle and its lock on the file.
            If pbSlot.Image IsNot Nothing Then pbSlot.Image.Dispose()
            SetImage(img)
            ' With QL 200 the tooltip reads "<name> @ QL 200".
            fmPDoll.ttECForm.SetToolTip(PB, getName(Me.HI_AOID) & " @ QL " & Me.QL.ToString.Trim)
        ElseIf Not fmPDoll Is Nothing Then
            ' Releases the old icon before clearing it, as in the branch above.
            If pbSlot.Image IsNot Nothing Then pbSlot.Image.Dispose()
            pbSlot.Image = Nothing
            fmPDoll.ttECForm.SetToolTip(PB, "")
        End If

    End Sub

    ''' <summary>
    ''' All zeros take the ElseIf branch: no image and an empty tooltip, and GetModifiers then skips
    ''' the slot.
    ''' </summary>
    Public Sub ClearItem()
        SetItem(0, 0, 0)

    End Sub

    Private Sub pbSlot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbSlot.Click
        ' Set first, so the shared selection already names this slot when the three form calls
        ' below run.
        prv_SelectedEquipSlot = Me
        ' The list is filled for this slot's page name and slot ID; the item is then sought in it
        ' and the modifier list is rebuilt, in that order.
        fmPDoll.populateListBox(PageName, SlotID)
        fmPDoll.findInList()
        fmPDoll.populateUserModifierList()
    End Sub

#Region "Constructor"
    ''' <summary>
    ''' Expects page 1..2 and slot 1..15. InitializeComponent must run before ClearItem, which
    ''' touches pbSlot.
    ''' </summary>
    Public Sub New(ByVal page As Integer, ByVal slot As Integer)

        InitializeComponent()

        prv_Page = page
        prv_Slot = slot
        ClearItem()
    End Sub

#End Region

End Class
