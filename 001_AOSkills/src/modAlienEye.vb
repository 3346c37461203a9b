''' <summary>
''' Checks whether a profession ID may use the Alien Eye and builds its tooltip from the item's
''' modifiers at a quality level, putting each nonzero skill, attribute, Max Health and Max Nano
''' entry on its own line.
''' </summary>
Module modAlienEye

    'Alien Eye - Shadowland, equip 
    Public Const EOE_LO_AOID As Integer = 252986
    Public Const EOE_HI_AOID As Integer = 252987

    ''' <summary>
    ''' Allowed profession IDs, checked by a linear scan that stops at the first match, so their
    ''' order does not matter.
    ''' </summary>
    Private profsExterminatorOccularEnhancement() As Integer = {0, 1, 2, 5, 6, 12, 13}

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
        ' Slots 0 to 130 hold skills first, then attributes from NUM_SKILLS on, with Max Health at
        ' 75 and Max Nano at 76.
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
            If mods(i + NUM_SKILLS) <> 0 Then
                t = t & "#" & attrNames(i) & " : " & mods(i + NUM_SKILLS)
            End If
        Next i

        If mods(75) <> 0 Then t = t & "#Max Health : " & mods(75) 'Max Health
        If mods(76) <> 0 Then t = t & "#Max Nano : " & mods(76)   'Max Nano

        ' Entries are joined with '#', and the leading one is dropped before the rest become line
        ' feeds, so "#A : 3#B : 2" becomes "A : 3" and "B : 2" on separate lines.
        t = t.Substring(1)
        t = t.Replace("#", vbLf)

        Return t

    End Function

End Module
