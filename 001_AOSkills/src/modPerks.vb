''' <summary>
''' Loads perk definitions into three module-level PerkArray lists, tracks which perks the user has
''' selected, and drives the perk list box and its checkboxes on the main form. LoadPerks reads an
''' optional display name per AOID from a CSV file and sorts each database perk row into one list by
''' AOID range. It also numbers the rows of each perk name, and SetPerks then fills in level, breed,
''' profession and title requirements. AddPerk, RemPerk and ClearPerks change Selected flags and the
''' NumSelectedPerks counter together. ConfigurePerks and ClearPerks copy perk bonuses into the
''' skill, attribute, HP and NP arrays before calling recalcIP. Several lookups assume that all
''' entries of one perk name sit next to each other in a list, since LoadPerks adds them in reader
''' order.
''' </summary>
Module modPerks
    ''' <summary>
    ''' While this is True, UpdateCheckboxes returns at once; UpdatePerkLabel sets it around its
    ''' replacement of a list box item.
    ''' </summary>
    Private suspendUpdatePerks As Boolean = False
    ''' <summary>
    ''' These lists are filled only by LoadPerks, and each loaded perk goes into exactly one of the
    ''' three, chosen by its AOID range.
    ''' </summary>
    Public SLPerks As New PerkArray
    Public AIPerks As New PerkArray
    Public LEPerks As New PerkArray

    ''' <summary>
    ''' One rank of a perk with its requirements. Prof and Breed are flag strings of 14 and 4
    ''' characters, one "Y" or "N" per profession or breed, set by SetPerks; Level -1 and AITitle 0
    ''' are the defaults left when no such requirement is found.
    ''' </summary>
    Public Class Perk
        Private prv_AOID As Integer
        Private prv_Name As String
        Private prv_Number As Integer
        Private prv_Level As Integer
        Private prv_AITitle As Integer
        Private prv_Profs As String
        Private prv_Breeds As String
        Private prv_SpecialName As String
        Private prv_Selected As Boolean

        Public Sub New(p_aoid As Integer, p_name As String, p_num As Integer)
            prv_AOID = p_aoid
            prv_Name = p_name
            prv_Number = p_num
            ' With -1, any character level passes the level >= Level test in GetValidPerks.
            prv_Level = -1
            prv_Profs = "NNNNNNNNNNNNNN"
            prv_Breeds = "NNNN"
            prv_SpecialName = ""
            prv_Selected = False
            prv_AITitle = 0
        End Sub

        Public ReadOnly Property AOID() As Integer
            Get
                Return prv_AOID
            End Get
        End Property

        Public ReadOnly Property Name() As String
            Get
                Return prv_Name
            End Get
        End Property

        Public ReadOnly Property Number() As Integer
            Get
                Return prv_Number
            End Get
        End Property

        Public Property Level() As Integer
            Get
                Return prv_Level
            End Get
            Set(value As Integer)
                prv_Level = value
            End Set
        End Property

        Public Property AITitle() As Integer
            Get
                Return prv_AITitle
            End Get
            Set(value As Integer)
                prv_AITitle = value
            End Set
        End Property

        ''' <summary>
        ''' Takes a zero-based profession id and reads character id + 1 of the flag string, so id 0
        ''' reads the first flag. An id past the end yields "", which never equals "Y". An id of -1
        ''' gives Mid a start of 0, which raises, so callers such as GetPerkIndex check for -1
        ''' first.
        ''' </summary>
        Public Function MatchesProf(id As Integer) As String
            Return Mid(prv_Profs, id + 1, 1)
        End Function

        ''' <summary>
        ''' Same rule as MatchesProf, applied to the four breed flags; GetPerksByProfAndBreed
        ''' returns before calling it when breed_id is -1.
        ''' </summary>
        Public Function MatchesBreed(id As Integer) As String
            Return Mid(prv_Breeds, id + 1, 1)
        End Function

        Public Property Prof() As String
            Get
                Return prv_Profs
            End Get
            Set(value As String)
                prv_Profs = value
            End Set
        End Property

        Public Property Breed() As String
            Get
                Return prv_Breeds
            End Get
            Set(value As String)
                prv_Breeds = value
            End Set
        End Property

        Public Property SpecialName() As String
            Get
                Return prv_SpecialName
            End Get
            Set(value As String)
                prv_SpecialName = value
            End Set
        End Property

        Public Property Selected() As Boolean
            Get
                Return prv_Selected
            End Get
            Set(value As Boolean)
                prv_Selected = value
            End Set
        End Property

    End Class

#Region "PerkArray Class"
    ''' <summary>
    ''' Typed list of Perk built on CollectionBase. NumSelectedPerks is a separate counter that
    ''' AddPerk, RemPerk and prv_ClearPerks keep in step with the Selected flags; it is never
    ''' recomputed from them.
    ''' </summary>
    Public Class PerkArray
        Inherits CollectionBase

        Private prvNumPerks As Integer = 0

        ''' <summary>
        ''' Ranks above 10 are stored less 10, so a running number of 13 from LoadPerks becomes
        ''' Number 3, while 1 to 10 stay as they are.
        ''' </summary>
        Public Function AddNewPerk(p_aoid As Integer, p_name As String, p_num As Integer) As Perk
            ' instantiate the perk and add it to the list
            Dim newPerk As New Perk(p_aoid, p_name, If(p_num > 10, p_num - 10, p_num))
            MyBase.List.Add(newPerk)
            Return newPerk
        End Function

        ''' <summary>
        ''' Removes only the last item, and leaves an empty list alone.
        ''' </summary>
        Public Sub Remove()
            If MyBase.Count > 0 Then
                MyBase.List.RemoveAt(MyBase.Count - 1)
            End If
        End Sub

        Default Public ReadOnly Property Item(ByVal Index As Integer) As Perk
            Get
                Return DirectCast(MyBase.List(Index), Perk)
            End Get
        End Property

        ''' <summary>
        ''' Linear scan that returns the first index whose AOID matches, or -1 when none does.
        ''' </summary>
        Private Function prv_IndexOfAOID(p_aoid As Integer) As Integer
            Dim intIndex As Integer = -1
            For I As Integer = 0 To MyBase.Count - 1
                If Me.Item(I).AOID = p_aoid Then
                    intIndex = I
                    Exit For
                End If
            Next

            Return intIndex
        End Function
        Public ReadOnly Property IndexOfAOID(p_aoid As Integer) As Integer
            Get
                Return prv_IndexOfAOID(p_aoid)
            End Get
        End Property


        ''' <summary>
        ''' Not derived from the items: callers must raise and lower it as they change Selected,
        ''' while CountAllSelectedPerks gives the count taken from the flags themselves.
        ''' </summary>
        Public Property NumSelectedPerks() As Integer
            Get
                Return prvNumPerks
            End Get
            Set(ByVal value As Integer)
                prvNumPerks = value
            End Set
        End Property

    End Class
#End Region

    ''' <summary>
    ''' Perk AOIDs that LoadPerks leaves out: items that share the perk layout but are no perk a
    ''' character can take.
    ''' </summary>
    Public Function LoadExceptionPerks() As List(Of Integer)
        Return New List(Of Integer) From {211101}
    End Function

    ''' <summary>
    ''' Reads each data line of perks_with_actions.csv as AOID and name into parallel arrays of 1000
    ''' slots, ignoring the third column. The read loop has no end test of its own: at end of file
    ''' ReadLine gives Nothing, Split on it raises, and the Catch leaves the loop. Any other bad
    ''' line, or a 1001st row that overflows the arrays, ends reading the same way.
    ''' </summary>
    Public Sub LoadPerks()
        Dim tmpAOID(999) As Integer
        Dim tmpName(999) As String
        Dim k As Integer = 0
        Dim inputLine As String

        Dim oReader As System.IO.StreamReader
        oReader = New System.IO.StreamReader("perks_with_actions.csv")
        Do
            Try
                inputLine = oReader.ReadLine
                ' The header row is skipped and does not take an array slot.
                If inputLine = "PerkAOID,ActionName,ActionAOID" Then
                    Continue Do
                End If
                Dim result As String() = inputLine.Split(New Char() {","c})
                tmpAOID(k) = CInt(result(0))
                tmpName(k) = result(1)
                k = k + 1
            Catch ex As Exception
                Exit Do
            End Try
        Loop
        oReader.Close()

        Dim tmpPerk As Perk

        Dim skipPerks As List(Of Integer) = LoadExceptionPerks()

        ' The numbering below assumes rows with the same name arrive consecutively, since perk_num
        ' restarts at 1 whenever the name differs from the previous kept row.
        Dim rsPerks As SQLite.SQLiteDataReader = getPerkList()
        Dim PerkName As String
        Dim PerkAOID As Integer
        Dim j As Integer
        Dim last_name As String = ""
        Dim perk_num As Integer
        While rsPerks.Read
            PerkAOID = CInt(rsPerks("aoid").ToString)
            PerkName = rsPerks("name").ToString
            ' Skipped AOIDs change neither perk_num nor last_name, so the next row is numbered as
            ' if the skipped one were absent.
            If Not skipPerks.Contains(PerkAOID) Then
                If PerkName <> last_name Then
                    perk_num = 1
                End If
                ' And binds tighter than Or, so each pair of bounds forms one inclusive range; an
                ' AOID in none of the ranges raises and stops the whole load.
                If (PerkAOID >= 210830) And (PerkAOID <= 239821) Or (PerkAOID >= 281534) And (PerkAOID <= 283682) Then
                    tmpPerk = SLPerks.AddNewPerk(PerkAOID, PerkName, perk_num)
                ElseIf (PerkAOID >= 247748) And (PerkAOID <= 253147) Or (PerkAOID = 256082) Then
                    tmpPerk = AIPerks.AddNewPerk(PerkAOID, PerkName, perk_num)
                ElseIf (PerkAOID >= 260870) And (PerkAOID <= 262158) Or (PerkAOID >= 303268) And (PerkAOID <= 303277) Then
                    tmpPerk = LEPerks.AddNewPerk(PerkAOID, PerkName, perk_num)
                Else
                    Throw New ArgumentOutOfRangeException("Unknown Perk [" & PerkAOID & " : " & PerkName & "].")
                End If

                ' Unfilled slots of tmpAOID hold 0, which lies outside every accepted range, so
                ' only real CSV rows can match; the first match wins.
                j = System.Array.IndexOf(tmpAOID, PerkAOID)
                If j <> -1 Then
                    tmpPerk.SpecialName = tmpName(j)
                End If
                perk_num += 1
                last_name = PerkName
            End If
        End While
        rsPerks.Close()
        ' Requirements are filled only after all three lists are complete.
        SetPerks()

    End Sub
    Private Sub SetPerks()
        prv_SetPerks(SLPerks)
        prv_SetPerks(AIPerks)
        prv_SetPerks(LEPerks)
    End Sub
    ''' <summary>
    ''' For every perk, reads requirement pairs from getRequirements, with a code in row 0 and a
    ''' value in row 1 of each column. Code 54 sets Level to value + 1, so a value of 99 gives Level
    ''' 100, and code 169 does the same for AITitle. Code 4 marks the breed flag at the value's own
    ''' position, code 60 marks the profession flag at profLookup(value) + 1, and other codes are
    ''' ignored.
    ''' </summary>
    Private Sub prv_SetPerks(ByRef perk_array As PerkArray)
        Dim tmpVal As Integer
        Dim tmpProf As Integer
        Dim tmpPerk As modPerks.Perk
        Dim Requirements(,) As Integer
        Dim k As Integer
        For Each tmpPerk In perk_array
            Requirements = getRequirements(tmpPerk.AOID)
            For k = 0 To UBound(Requirements, 2)
                Select Case Requirements(0, k)
                    Case 54
                        tmpPerk.Level = Requirements(1, k) + 1
                    Case 4
                        tmpVal = Requirements(1, k)
                        Mid$(tmpPerk.Breed, tmpVal, 1) = "Y"
                    Case 60
                        tmpProf = Requirements(1, k)
                        ' A profession value of 0 sets no flag.
                        If tmpProf = 0 Then
                            ' Do nothing - wildcard
                        Else
                            tmpProf = profLookup(tmpProf) + 1
                            Mid$(tmpPerk.Prof, tmpProf, 1) = "Y"
                        End If
                    Case 169
                        tmpPerk.AITitle = Requirements(1, k) + 1
                End Select
            Next
            ' A perk with no breed flags or no profession flags set is opened to every breed or
            ' profession, so an all-"N" string never survives this step.
            If tmpPerk.Breed = "NNNN" Then tmpPerk.Breed = "YYYY"
            If tmpPerk.Prof = "NNNNNNNNNNNNNN" Then tmpPerk.Prof = "YYYYYYYYYYYYYY"
        Next
    End Sub
    ''' <summary>
    ''' Does nothing when the entry is already selected, so repeated calls cannot raise
    ''' NumSelectedPerks twice for one entry; RemPerk mirrors this.
    ''' </summary>
    Public Sub AddPerk(ByRef perk_array As PerkArray, idx As Integer)
        If Not perk_array(idx).Selected Then
            perk_array(idx).Selected = True
            perk_array.NumSelectedPerks += 1
            fmMain.updatePerks()
        End If
    End Sub
    Public Sub RemPerk(ByRef perk_array As PerkArray, idx As Integer)
        If perk_array(idx).Selected Then
            perk_array(idx).Selected = False
            perk_array.NumSelectedPerks -= 1
            fmMain.updatePerks()
        End If
    End Sub
    ''' <summary>
    ''' Sums all modifiers through modEquipment, then copies the PERK_MODS column into the Perk part
    ''' of every skill, attribute, HP and NP entry. noRecalc is held True during the copy and then
    ''' restored to its earlier value, not to False, before a single recalcIP call.
    ''' </summary>
    Public Sub ConfigurePerks()
        Call modEquipment.resetCombinedModArrays()
        Call modEquipment.calculateTotalModifiers(combinedSkillMods, combinedAttributeMods, combinedHPNPMods, combinedOtherStats, -1)
        Dim oldNoRecalc As Boolean = noRecalc
        noRecalc = True
        For i As Integer = 0 To NUM_SKILLS - 1
            skillsCA(i).Perk = combinedSkillMods(i, PERK_MODS)
        Next
        For i As Integer = 0 To NUM_ATTRS - 1
            attrCA(i).Perk = combinedAttributeMods(i, PERK_MODS)
        Next
        hpCA.Perk = combinedHPNPMods(0, PERK_MODS)
        npCA.Perk = combinedHPNPMods(1, PERK_MODS)
        Call modEquipment.PopulateOtherStats()
        noRecalc = oldNoRecalc
        Call recalcIP()
    End Sub

    ''' <summary>
    ''' Returns n before adding one, so indices(PostIncr(idx)) = i writes slot 0 and leaves idx at
    ''' 1.
    ''' </summary>
    Public Function PostIncr(ByRef n As Integer) As Integer
        PostIncr = n
        n = n + 1
    End Function

    Private Function AppendLine(s1 As String, s2 As String) As String
        ' Joins with a line feed, but an empty first string yields s2 alone, so no leading blank
        ' line appears.
        Return IIf(Len(s1) > 0, s1 & vbLf & s2, s2)
    End Function
    ''' <summary>
    ''' Builds multi-line text for one perk from its modifier string, read as comma-separated
    ''' id=value pairs. A pair such as 17=5 becomes the skill name found for id 17, followed by " :
    ''' 5". Empty pieces, as from a trailing comma, are skipped, the special name is added in
    ''' brackets, and a fixed message is returned when nothing was added.
    ''' </summary>
    Public Function ShowPerk(ByRef perk_array As PerkArray, idx As Integer) As String
        Dim strModifiers As String = ""
        Dim arrModifiers() As String
        Dim strHints As String = ""
        Dim arrHints() As String
        Dim j As Integer

        strModifiers = modSQLite.getStrModifiersByType(perk_array(idx).AOID, 1, True)
        arrModifiers = strModifiers.Split(New Char() {","c})
        For j = 0 To arrModifiers.Length - 1
            If arrModifiers(j) <> "" Then
                arrHints = arrModifiers(j).Split(New Char() {"="c})
                strHints = AppendLine(strHints, objSkillDict.Find_AOSName_From_AOSID(CInt(arrHints(0))) & " : " & arrHints(1))
            End If
        Next
        If perk_array(idx).SpecialName <> "" Then
            strHints = AppendLine(strHints, "[" & perk_array(idx).SpecialName & "]")
        End If
        If strHints = "" Then
            strHints = "Perk has no relevant modifiers"
        End If
        Return strHints
    End Function

    ''' <summary>
    ''' Clears every Selected flag and counter in all three lists and zeroes the Perk part of each
    ''' attribute, skill, HP and NP entry. noRecalc is handled as in ConfigurePerks, and the method
    ''' then recalculates and refreshes the perk display.
    ''' </summary>
    Public Sub ClearPerks()
        prv_ClearPerks(SLPerks)
        prv_ClearPerks(AIPerks)
        prv_ClearPerks(LEPerks)
        Dim j As Integer
        Dim oldNoRecalc As Boolean
        oldNoRecalc = noRecalc
        noRecalc = True
        For j = 0 To NUM_ATTRS - 1
            attrCA(j).Perk = 0
        Next

        For j = 0 To NUM_SKILLS - 1
            skillsCA(j).Perk = 0
        Next
        hpCA.Perk = 0
        npCA.Perk = 0
        noRecalc = oldNoRecalc
        Call recalcIP()
        Call fmMain.updatePerks()
    End Sub

    Private Sub prv_ClearPerks(ByRef perk_array As PerkArray)
        Dim tmpPerk As Perk
        For Each tmpPerk In perk_array
            tmpPerk.Selected = False
        Next
        perk_array.NumSelectedPerks = 0
    End Sub
    ''' <summary>
    ''' Returns the first entry with this name and Number, which after AddNewPerk lies in 1 to 10.
    ''' With a prof_id other than -1, the entry must also allow that profession. Returns -1 when
    ''' none qualifies.
    ''' </summary>
    Public Function GetPerkIndex(ByRef perk_array As PerkArray, perk_name As String, perk_num As Integer, Optional prof_id As Integer = -1) As Integer
        For i As Integer = 0 To perk_array.Count - 1
            If (perk_array(i).Name = perk_name) And (perk_array(i).Number = perk_num) Then
                If prof_id = -1 Then
                    Return i
                Else
                    If perk_array(i).MatchesProf(prof_id) = "Y" Then
                        Return i
                    End If
                End If
            End If
        Next

        Return -1
    End Function
    ''' <summary>
    ''' Gives each perk name open to both the profession and the breed once, in list order. Names
    ''' are tested between "|" bars, so with "Foo Bar" already present, "Foo" still counts as new. A
    ''' breed_id of -1, like an empty result, yields Split of "", which is a one-element array
    ''' holding an empty string.
    ''' </summary>
    Public Function GetPerksByProfAndBreed(ByRef perk_array As PerkArray, prof_id As Integer, breed_id As Integer) As String()
        Dim perk_str As String = ""
        If breed_id = -1 Then
            Return Split("", "|")
        End If
        For i As Integer = 0 To perk_array.Count - 1
            ' ^Prof   & ^breed      & Not already in the list (as a whole name between the "|"s)
            If (perk_array(i).MatchesProf(prof_id) = "Y") And (perk_array(i).MatchesBreed(breed_id) = "Y") AndAlso (InStr("|" & perk_str & "|", "|" & perk_array(i).Name & "|") = 0) Then
                If Len(perk_str) = 0 Then
                    perk_str &= perk_array(i).Name
                Else
                    perk_str &= "|" & perk_array(i).Name
                End If
            End If
        Next
        Return Split(perk_str, "|")
    End Function

    ''' <summary>
    ''' Counts the run of consecutive entries with this name that allow the form's current
    ''' profession, stopping at the first entry after the run that fails either test. With ranks A1
    ''' and A2 allowed and A3 not, the count is 2 even if A4 is allowed.
    ''' </summary>
    Public Function GetNumberOfEntriesByPerk(ByRef perk_array As PerkArray, perk As String) As Integer
        Dim perk_count As Integer = 0
        Dim matched_perk As Boolean = False
        For i As Integer = 0 To perk_array.Count - 1
            If (perk_array(i).Name = perk) And (perk_array(i).MatchesProf(fmMain.ProfIndex) = "Y") Then
                matched_perk = True
                perk_count += 1
            Else
                If matched_perk Then
                    Exit For
                End If
            End If
        Next
        Return perk_count
    End Function

    ''' <summary>
    ''' Gives the list indices of that same run, in order, in ten slots, with -1 in unused slots;
    ''' UpdateCheckboxes pairs slot j - 1 with checkbox j.
    ''' </summary>
    Private Function GetIndicesByPerk(ByRef perk_array As PerkArray, perk As String) As Integer()
        Dim indices(0 To 9) As Integer
        Dim idx As Integer = 0
        Dim matched_perk As Boolean = False
        For i As Integer = 0 To 9
            indices(i) = -1
        Next

        For i As Integer = 0 To perk_array.Count - 1
            If (perk_array(i).Name = perk) And (perk_array(i).MatchesProf(fmMain.ProfIndex) = "Y") Then
                matched_perk = True
                indices(PostIncr(idx)) = i
            Else
                If matched_perk Then
                    Exit For
                End If
            End If
        Next

        Return indices
    End Function

    ''' <summary>
    ''' Flags entries of the named run that meet the level, profession, breed and AI title tests.
    ''' Here the run is bounded by name alone, and the write position advances only for an entry
    ''' that qualifies, so flags of 1 fill the slots from zero and the rest stay 0.
    ''' </summary>
    Private Function GetValidPerks(ByRef perk_array As PerkArray, perk As String, level As Integer, prof_id As Integer, breed_id As Integer, ai_title As Integer) As Integer()
        Dim valid(0 To 9) As Integer
        Dim matched_perk As Boolean = False
        Dim idx As Integer = 0

        For i As Integer = 0 To 9
            valid(i) = 0
        Next
        For i As Integer = 0 To perk_array.Count - 1
            If (perk_array(i).Name = perk) Then
                matched_perk = True
                If (level >= perk_array(i).Level) And (perk_array(i).MatchesProf(prof_id) = "Y") And (perk_array(i).MatchesBreed(breed_id) = "Y") And ai_title >= perk_array(i).AITitle Then
                    valid(PostIncr(idx)) = 1
                End If
            Else
                If matched_perk Then
                    Exit For
                End If
            End If
        Next

        Return valid
    End Function

    ''' <summary>
    ''' Gives one perk per ten levels up to 200 and one per level above that: level 150 gives 15,
    ''' 200 gives 20, and 205 gives 25.
    ''' </summary>
    Public Function GetNumberOfSLPerks(lvl As Integer) As Integer
        If lvl <= 200 Then
            Return Math.Floor(lvl / 10)
        End If

        Return 20 + (lvl - 200)

    End Function
    ''' <summary>
    ''' Cuts the " (selected/total)" suffix added by ConstructPerkListName, so "Name (2/5)" becomes
    ''' "Name". A match at position 0 is ignored and the string is returned whole.
    ''' </summary>
    Private Function GetPerkNamePart(strItem As String) As String
        Dim n As Integer = strItem.IndexOf(" (", StringComparison.Ordinal)
        Return If(n > 0, strItem.Substring(0, n), strItem)
    End Function

    Private Function ConstructPerkListName(strItem As String, intSelected As Integer, intTotal As Integer) As String
        Return strItem & " (" & CStr(intSelected).Trim & "/" & CStr(intTotal).Trim & ")"
    End Function

    ''' <summary>
    ''' Counts selected entries in the run of this name, bounded by name only and without a
    ''' profession test.
    ''' </summary>
    Public Function CountSelectedPerks(ByRef perk_array As PerkArray, perk As String) As Integer
        Dim count As Integer = 0
        Dim matched_perk As Boolean = False
        For i As Integer = 0 To perk_array.Count - 1
            If (perk_array(i).Name = perk) Then
                matched_perk = True
                If perk_array(i).Selected Then
                    count += 1
                End If
            Else
                If matched_perk Then
                    Exit For
                End If
            End If
        Next
        Return count
    End Function

    ''' <summary>
    ''' Counts from the flags themselves, independent of NumSelectedPerks.
    ''' </summary>
    Public Function CountAllSelectedPerks(ByRef perk_array As PerkArray) As Integer
        Dim count As Integer = 0
        For i As Integer = 0 To perk_array.Count - 1
            If perk_array(i).Selected Then
                count += 1
            End If
        Next

        Return count
    End Function
    ''' <summary>
    ''' Rewrites one list box item as the name plus (selected/total), where total is the
    ''' profession-filtered run from GetNumberOfEntriesByPerk.
    ''' </summary>
    Public Sub UpdatePerkLabel(ByRef perk_listbox As ListBox, ByRef perk_array As PerkArray, intIndex As Integer)
        Dim total, selected As Integer
        Dim perk_name = GetPerkNamePart(perk_listbox.Items(intIndex))

        total = GetNumberOfEntriesByPerk(perk_array, perk_name)
        selected = CountSelectedPerks(perk_array, perk_name)
        perk_name = ConstructPerkListName(perk_name, selected, total)

        ' While the flag is set, UpdateCheckboxes returns at once, so any call it receives during
        ' the item replacement does nothing.
        suspendUpdatePerks = True
        perk_listbox.Items(intIndex) = perk_name
        suspendUpdatePerks = False
    End Sub

    Private Sub UpdatePerkLabels(ByRef perk_listbox As ListBox, ByRef perk_array As PerkArray)
        ' Deal with Perk Selection Label
        For k As Integer = 0 To perk_listbox.Items.Count - 1
            UpdatePerkLabel(perk_listbox, perk_array, k)
        Next
    End Sub
    ''' <summary>
    ''' Rebuilds the checkboxes for the perk chosen in the list box; with no choice, it only removes
    ''' all checkboxes and refreshes the labels. Otherwise it removes the old checkboxes and adds
    ''' one per rank of the run. Ranks that GetValidPerks did not flag are disabled and deselected
    ''' through RemPerk. It then sets each check state from the Selected flags and refreshes all
    ''' labels.
    ''' </summary>
    Public Sub UpdateCheckboxes(ByRef perk_listbox As ListBox, ByRef perk_checkboxes As aosPerkCheckboxArray, ByRef perk_array As PerkArray)
        Dim tmpCHK As aosPerkCheckbox
        Dim total, selected As Integer
        Dim valid() As Integer
        Dim indices() As Integer
        If suspendUpdatePerks Then
            Exit Sub
        End If
        ' No perk is selected in the top left box
        If perk_listbox.SelectedIndex = -1 Then
            If Not perk_checkboxes Is Nothing Then
                While perk_checkboxes.Count > 0
                    perk_checkboxes.Remove()
                End While
            End If
            Call UpdatePerkLabels(perk_listbox, perk_array)
            Exit Sub
        End If

        Dim perk_name = GetPerkNamePart(perk_listbox.Items(perk_listbox.SelectedIndex))

        total = GetNumberOfEntriesByPerk(perk_array, perk_name)
        selected = CountSelectedPerks(perk_array, perk_name)

        fmMain.SuspendLayout()
        ' The For bound is evaluated once, so every existing checkbox is removed even as Count
        ' falls.
        For j As Integer = 1 To perk_checkboxes.Count
            perk_checkboxes.Remove()
        Next
        indices = GetIndicesByPerk(perk_array, perk_name)
        valid = GetValidPerks(perk_array, perk_name, fmMain.NudLevelValue, fmMain.ProfIndex, fmMain.BreedIndex, fmMain.NudAlienTitleValue)

        For j As Integer = 1 To total
            tmpCHK = perk_checkboxes.AddNewCHK(perk_checkboxes.TabPage, perk_array(indices(j - 1)).Name & " " & perk_array(indices(j - 1)).Number, indices(j - 1), perk_listbox, perk_array)
            ' Checkboxes stack 26 pixels apart starting at 24, so the third sits at 74, and they
            ' are placed 20 pixels to the right of the list box.
            tmpCHK.Top = 24 + (j - 1) * 26
            tmpCHK.Left = perk_listbox.Left + perk_listbox.Width + 20
            If valid(j - 1) = 0 Then
                If perk_array(indices(j - 1)).Selected Then
                    RemPerk(perk_array, indices(j - 1))
                End If
                tmpCHK.Enabled = False
            Else
                tmpCHK.Enabled = True
            End If
        Next
        numPerkCheckboxes = total
        ' Everything is unchecked first, then the second pass checks only selected entries;
        ' noRecalc is True during that pass and is set to False at the end.
        For l As Integer = 0 To numPerkCheckboxes - 1
            perk_checkboxes.Item(l).chkControl.Checked = False
        Next
        noRecalc = True
        ' Second, handle the 'Selected' checkboxes
        For l As Integer = 0 To numPerkCheckboxes - 1
            If perk_array(perk_checkboxes.Item(l).ItemID).Selected Then
                perk_checkboxes.Item(l).chkControl.Checked = True
            End If
        Next
        Call UpdatePerkLabels(perk_listbox, perk_array)
        noRecalc = False
        Call fmMain.ResumeLayout()
    End Sub
End Module
