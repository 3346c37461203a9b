''' <summary>
''' Limits cyborg implants to one breed and to the slots that have a name in CyborgImplantName. It
''' also builds an implant's tooltip from its modifiers at a quality level, in the same format as
''' the Alien Eye tooltip. The two tables share a 13-slot index, so a slot's name and its item IDs
''' sit at the same position.
''' </summary>
Module modCyborgImplant

    Public Function checkBreedCyborgImplant(ByVal breed_id As Integer) As Boolean

        ' True only for ATROX_ID; any other breed returns False.
        If breed_id = ATROX_ID Then Return True
        Return False

    End Function

    Public Function checkSlotCyborgImplant(ByVal slot_id As Integer) As Boolean

        ' Slots 0, 2, 9, 11 and 12 are refused; they hold empty names in CyborgImplantName and 0 in
        ' CyborgImplantAOID.
        If slot_id = 0 Or slot_id = 2 Or slot_id = 9 Or slot_id = 11 Or slot_id = 12 Then Return False
        Return True

    End Function

    ''' <summary>
    ''' lo_aoid and hi_aoid are the item ID pair passed to getItemModifiers, which fills mods for
    ''' quality level ql.
    ''' </summary>
    Public Function getCyborgImplantTooltip(ByVal lo_aoid As Integer, _
                ByVal hi_aoid As Integer, ByVal ql As Integer) As String

        Dim t As String = ""
        Dim i As Integer
        ' Same layout as the Alien Eye tooltip: skills, then attributes offset by NUM_SKILLS, then
        ' Max Health at 75 and Max Nano at 76.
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
            If mods(i + NUM_SKILLS) <> 0 Then
                t = t & "#" & attrNames(i) & " : " & mods(i + NUM_SKILLS)
            End If
        Next i

        If mods(75) <> 0 Then t = t & "#Max Health : " & mods(75) 'Max Health
        If mods(76) <> 0 Then t = t & "#Max Nano : " & mods(76)   'Max Nano

        ' Dropping the first '#' before the rest are replaced keeps the tooltip from starting with
        ' a blank line.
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
    ''' Two rows of 13 item IDs, indexed by slot; slots 3 and 5 share IDs, as do 6 and 8, matching
    ''' their shared names.
    ''' </summary>
    Public CyborgImplantAOID(,) As Integer = {{0, 164824, 0, 164831, 164825, 164831, 164833, 164827, 164833, 0, 164829, 0, 0}, _
                                              {0, 164823, 0, 164832, 164826, 164832, 164834, 164828, 164834, 0, 164830, 0, 0}}

End Module
