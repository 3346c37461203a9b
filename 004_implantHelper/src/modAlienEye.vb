''' <summary>
''' Holds fixed tables for one implant: the professions it allows, its requirements and its skill
''' bonuses. It turns these tables into text for a chosen QL. Each value table has two rows whose
''' entries are paired with 1 and 300 and passed, together with the requested ql, to
''' modData.extrapolate. getAlienEyeTooltip builds on getAlienEyeBonuses by splitting its "#"-joined
''' text back apart.
''' </summary>
Module modAlienEye

    Private profsExterminatorOccularEnhancement() As Integer = {1, 2, 3, 6, 7, 13, 14}
    Private reqsNameExterminatorOccularEnhancement() As String = {"Level", "Treatement", "Strength", "Agility", "Sense"}
    ''' <summary>
    ''' Column r of each two-row table belongs to the name at index r in the matching name array, so
    ''' the names and columns must keep the same length and order.
    ''' </summary>
    Private reqsValueExterminatorOccularEnhancement(,) As Integer = {{2, 16, 7, 7, 7}, {219, 2188, 1400, 1400, 1400}}
    Private bonusNameExterminatorOccularEnhancement() As String = {"Sharp Objects", "Grenade Throwing", "Heavy Weapons", "Bow", "Pistol", _
                               "Assault Rifle", "MG/SMG", "Shotgun", "Rifle", "Ranged Energy", "Fling Shot", "Aimed Shot", "Burst", _
                               "Full Auto", "Multiple Ranged Weapons", "Critical Increase", "Weapon Range %"}
    Private bonusValueExterminatorOccularEnhancement(,) As Integer = {{2, 2, 2, 2, 2, 2, 2, 2, 2, 2, 2, 2, 2, 2, 2, 1, 2}, _
                               {70, 90, 80, 80, 80, 80, 70, 70, 100, 100, 70, 100, 70, 70, 80, 3, 12}}
    ''' <summary>
    ''' Does a linear search of the listed profession ids and returns False for any id that is not
    ''' listed.
    ''' </summary>
    Public Function checkProfAlienEye(ByVal prof_id As Integer) As Boolean
        For i As Integer = 0 To profsExterminatorOccularEnhancement.Length - 1
            If prof_id = profsExterminatorOccularEnhancement(i) Then Return True
        Next
        Return False
    End Function

    Public Function getAlienEyeBonuses(ByVal ql As Integer) As String
        Dim au, r As Integer
        getAlienEyeBonuses = ""
        For r = 0 To bonusNameExterminatorOccularEnhancement.Length - 1
            au = modData.extrapolate(1, bonusValueExterminatorOccularEnhancement(0, r), 300, bonusValueExterminatorOccularEnhancement(1, r), ql)
            getAlienEyeBonuses &= "#" & bonusNameExterminatorOccularEnhancement(r) & " : " & au
        Next
        ' Every entry was given a leading "#", so Mid from position 2 drops the first one, leaving
        ' "name : value#name : value…".
        Return Mid(getAlienEyeBonuses, 2)
    End Function

    Public Function getAlienEyeRequisites(ByVal ql As Integer) As String
        Dim au, r As Integer
        getAlienEyeRequisites = ""
        For r = 0 To reqsNameExterminatorOccularEnhancement.Length - 1
            au = modData.extrapolate(1, reqsValueExterminatorOccularEnhancement(0, r), 300, reqsValueExterminatorOccularEnhancement(1, r), ql)
            ' Level must stay first among the requirement names, because this branch replaces the
            ' string instead of appending to it and would discard anything built before it.
            If reqsNameExterminatorOccularEnhancement(r) = "Level" Then
                getAlienEyeRequisites = CStr(au) & "|"
            ElseIf reqsNameExterminatorOccularEnhancement(r) = "Treatement" Then
                getAlienEyeRequisites &= CStr(au) & "|"
            Else
                getAlienEyeRequisites &= reqsNameExterminatorOccularEnhancement(r) & " " & CStr(au) & ", "
            End If
        Next
        ' Removes the trailing ", " after the last named requirement, giving
        ' "level|treatment|Strength a, Agility b, Sense c".
        Return Mid(getAlienEyeRequisites, 1, getAlienEyeRequisites.Length - 2)
    End Function

    Public Function getAlienEyeTooltip(ByVal ql As Integer) As String
        Dim ix As Integer
        Dim de As DictionaryEntry
        Dim istemp As New SortedList
        Dim temp As String = getAlienEyeBonuses(ql)
        Dim parts() As String = temp.Split("#")
        Dim ltpos As Integer
        Dim tmpap(1) As String
        For ix = 0 To parts.Length - 1
            ltpos = parts(ix).IndexOf(" : ")
            tmpap(0) = parts(ix).Substring(0, ltpos)
            tmpap(1) = parts(ix).Substring(ltpos + 3)
            ' Bonuses that share a name are added together as integers instead of being listed
            ' twice.
            If istemp.ContainsKey(tmpap(0)) Then
                istemp(tmpap(0)) = CStr(CInt(istemp(tmpap(0))) + CInt(tmpap(1)))
            Else
                istemp.Add(tmpap(0), tmpap(1))
            End If
        Next ix
        getAlienEyeTooltip = ""
        ' SortedList returns its entries in key order, so the tooltip lists the bonuses
        ' alphabetically, one per line, with no trailing line feed.
        For Each de In istemp
            If getAlienEyeTooltip <> "" Then
                getAlienEyeTooltip &= vbLf
            End If
            getAlienEyeTooltip &= de.Key & " : " & de.Value
        Next
    End Function

End Module
