Module modAlienEye

    'Alien Eye - Shadowland, equip 
    Public Const EOE_LO_AOID As Integer = 252986
    Public Const EOE_HI_AOID As Integer = 252987

    Private profsExterminatorOccularEnhancement() As Integer = {0, 1, 2, 5, 6, 12, 13}

    ''' <summary>
    ''' Linear search; returns True only for the profession IDs listed in
    ''' profsExterminatorOccularEnhancement.
    ''' </summary>
    Public Function checkProfAlienEye(ByVal prof_id As Integer) As Boolean

        Dim p As Integer

        For p = 0 To profsExterminatorOccularEnhancement.Length - 1
            If prof_id = profsExterminatorOccularEnhancement(p) Then Return True
        Next p

        Return False

    End Function

    Public Function getAlienEyeTooltip(ByVal ql As Integer) As String

        Dim t As String = ""
        Dim i As Integer
        Dim mods(0 To 130) As Integer

        'get the item's mods
        getItemModifiers(EOE_LO_AOID, EOE_HI_AOID, ql, mods)

        'Nano Resist, Fling Shot, Aimed Shot
        For i = 0 To NUM_SKILLS - 1
            If mods(i) <> 0 Then
                t = t & "#" & skillNames(i) & " : " & mods(i)
            End If
        Next i

        'Strength, Stamina, Dexterity, Agility, Intelligence, Sense
        For i = 0 To NUM_ATTRS - 1
            ' Attributes follow the skills in the same array, so attribute i sits at index 69 + i
            ' (69 to 74).
            If mods(i + NUM_SKILLS) <> 0 Then
                t = t & "#" & attrNames(i) & " : " & mods(i + NUM_SKILLS)
            End If
        Next i

        ' Max Health and Max Nano come right after the six attributes, at 75 and 76.
        If mods(75) <> 0 Then t = t & "#Max Health : " & mods(75) 'Max Health
        If mods(76) <> 0 Then t = t & "#Max Nano : " & mods(76)   'Max Nano

        ' Each entry starts with "#", so this drops the first one. At least one modifier must be
        ' nonzero, because Substring(1) throws on an empty string.
        t = t.Substring(1)
        t = t.Replace("#", vbLf)

        Return t

    End Function

End Module
Module modConstants
    Public Const BASE_SKILL As Integer = 5
    Public Const NUM_SKILLS As Integer = 69
    Public Const NUM_ATTRS As Integer = 6
    Public Const NUM_PROFS As Integer = 14  '14 now, 16 w/MA^
    Public Const NUM_BREEDS As Integer = 4
    Public Const NUM_OTHER_STATS As Integer = 54
    Public Const INIT_MAX_IMPROVE As Integer = 3
    Public Const INIT_AVAIL_IP As Integer = 1500
    Public Const ATROX_ID As Integer = 3
    Public Const SHADE_ID As Integer = 11
    Public Const NUM_EQUIP_SLOTS As Integer = 30
    Public Const MAX_IMPS As Integer = 12
    Public Const NUM_OB_BONUSES As Integer = 12
    Public Const EQUIP_MODS As Integer = 0       'equip.dbase
    Public Const IMP_MODS As Integer = 1         'implant.dbase
    Public Const PERK_MODS As Integer = 2        'perk.dbase
    Public Const BUFF_MODS As Integer = 3        'constant modifiers from buffs
    Public Const ORG_MODS As Integer = 4
    Public Const SEL_STRING As String = "                   ..." & _
                                                "                   "
    Public Const FORM_MAIN As Integer = 0
    Public Const FORM_EQUP As Integer = 1
    Public Const FORM_IMPLANT As Integer = 2
    Public Const FORM_BUFF As Integer = 3
    Public Const FORM_ORG As Integer = 4
    Public Const FORM_TOP As Integer = 0
    Public Const FORM_LEFT As Integer = 1
    Public Const FORM_WIDTH As Integer = 2
    Public Const FORM_HEIGHT As Integer = 3
    Public Const CHECK_EQUIP As Integer = 0
    Public Const CHECK_IMPLANT As Integer = 1
    Public Const MOD_EQUIP As Integer = 1
    Public Const MOD_BUFFS As Integer = 2
    Public Const MOD_BENEFITS As Integer = 3

End Module
Module modCyborgImplant

    Public Function checkBreedCyborgImplant(ByVal breed_id As Integer) As Boolean

        ' Only the breed matching ATROX_ID may take cyborg implants.
        If breed_id = ATROX_ID Then Return True
        Return False

    End Function

    Public Function checkSlotCyborgImplant(ByVal slot_id As Integer) As Boolean

        ' Slots 0, 2, 9, 11 and 12 are refused; they hold empty names in CyborgImplantName and 0 in
        ' CyborgImplantAOID.
        If slot_id = 0 Or slot_id = 2 Or slot_id = 9 Or slot_id = 11 Or slot_id = 12 Then Return False
        Return True

    End Function

    Public Function getCyborgImplantTooltip(ByVal lo_aoid As Integer, _
                ByVal hi_aoid As Integer, ByVal ql As Integer) As String

        Dim t As String = ""
        Dim i As Integer
        Dim mods(0 To 130) As Integer

        'get the item's mods
        getItemModifiers(lo_aoid, hi_aoid, ql, mods)

        'Nano Resist, Fling Shot, Aimed Shot
        For i = 0 To NUM_SKILLS - 1
            If mods(i) <> 0 Then
                t = t & "#" & skillNames(i) & " : " & mods(i)
            End If
        Next i

        'Strength, Stamina, Dexterity, Agility, Intelligence, Sense
        For i = 0 To NUM_ATTRS - 1
            ' Attribute i sits at index 69 + i, after the 69 skills.
            If mods(i + NUM_SKILLS) <> 0 Then
                t = t & "#" & attrNames(i) & " : " & mods(i + NUM_SKILLS)
            End If
        Next i

        If mods(75) <> 0 Then t = t & "#Max Health : " & mods(75) 'Max Health
        If mods(76) <> 0 Then t = t & "#Max Nano : " & mods(76)   'Max Nano

        ' At least one modifier must be nonzero, or Substring(1) throws on the empty string.
        t = t.Substring(1)
        t = t.Replace("#", vbLf)

        Return t

    End Function

    Public CyborgImplantName() As String = {"", _
                                            "Cyborg Head Implant", _
                                            "", _
                                            "Cyborg Arm Implant", _
                                            "Cyborg Chest Implant", _
                                            "Cyborg Arm Implant", _
                                            "Cyborg Wrist Implant", _
                                            "Cyborg Waist Implant", _
                                            "Cyborg Wrist Implant", _
                                            "", _
                                            "Cyborg Leg Implant", _
                                            "", _
                                            ""}

    ''' <summary>
    ''' Indexed by slot like CyborgImplantName; for each slot, row 0 holds the lower item ID and row
    ''' 1 the higher.
    ''' </summary>
    Public CyborgImplantAOID(,) As Integer = {{0, 164824, 0, 164831, 164825, 164831, 164833, 164827, 164833, 0, 164829, 0, 0}, _
                                              {0, 164823, 0, 164832, 164826, 164832, 164834, 164828, 164834, 0, 164830, 0, 0}}

End Module
