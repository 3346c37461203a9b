''' <summary>
''' Holds the shared state and routines behind the main window: thirteen slot objects in impA and
''' shopA, lookup tables of names, and the procedures that turn slot contents into list views.
''' doBuild sums each selected bonus by name into a SortedList and spreads the totals over three
''' 27-row benefit lists, then fills the requirements list. doSortBenefits re-sorts those three
''' lists in place by reading their rows back, doSuggest fills the suggestion list, and doReset
''' clears slots and views. Every routine works on the form in objFrmMain, so main must create it
''' before any of them runs. loadWinSize and saveWinSize keep the window size in ih_windows.ini in
''' the dbPath folder.
''' </summary>
Module modMain
    Public objFrmMain As frmMain
    ''' <summary>
    ''' Indexed 0 to 12 like impSlots; doBuild, doSuggest and doReset each walk all thirteen
    ''' entries.
    ''' </summary>
    Public impA As New impArray()
    Public shopA As New shopArray()
    Public currentFile As String = ""
    ''' <summary>
    ''' Folder that holds ih_windows.ini; it is joined with a backslash and the file name, so it
    ''' should not end in a backslash.
    ''' </summary>
    Public dbPath As String = ""

    ''' <summary>
    ''' Appended to a benefit column header to show that the column is sorted ascending; STR_DN
    ''' marks descending.
    ''' </summary>
    Public Const STR_UP As String = "Λ"
    Public Const STR_DN As String = "V"

    ''' <summary>
    ''' Placeholder text for an empty cluster or symbiant choice; doBuild skips any field still
    ''' equal to it, so it must match the placeholder exactly, spaces included.
    ''' </summary>
    Public Const SEL_STRING As String = "                   ...                   "

    Public Const FIND_SEL_STRING As String = "<select cluster to find>"

    Public profNames() As String = {"Adventurer", _
                                    "Agent", _
                                    "Bureaucrat", _
                                    "Doctor", _
                                    "Enforcer", _
                                    "Engineer", _
                                    "Fixer", _
                                    "Keeper", _
                                    "Martial Artist", _
                                    "Meta-Physicist", _
                                    "Nano-Technician", _
                                    "Shade", _
                                    "Soldier", _
                                    "Trader"}

    Public Const SHADE_ID As Integer = 12

    Public abilityAbrev() As String = {"Str", _
                                       "Agl", _
                                       "Sta", _
                                       "Int", _
                                       "Sen", _
                                       "Psy"}

    Public abilityFull() As String = {"Strength", _
                                      "Agility", _
                                      "Stamina", _
                                      "Intelligence", _
                                      "Sense", _
                                      "Psychic"}

    Public impSlots() As String = {"Eye", _
                                   "Head", _
                                   "Ear", _
                                   "Right Arm", _
                                   "Chest", _
                                   "Left Arm", _
                                   "Right Wrist", _
                                   "Waist", _
                                   "Left Wrist", _
                                   "Right Hand", _
                                   "Legs", _
                                   "Left Hand", _
                                   "Feet"}

    ''' <summary>
    ''' Holds thirteen numbers, one per entry of impSlots, each of 1 to 13 appearing once.
    ''' </summary>
    Public impMap() As Integer = {1, 2, 3, 11, 4, 8, 12, 5, 9, 13, 6, 10, 7}

    ''' <summary>
    ''' Used by doSortBenefits for descending order: negating String.Compare flips every comparison,
    ''' so a SortedList built with it enumerates its keys from last to first.
    ''' </summary>
    Public Class ReverseItemComparer
        Implements System.Collections.IComparer
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            Return 0 - String.Compare(CStr(x), CStr(y))
        End Function
    End Class

    ''' <summary>
    ''' Integer used as a Boolean: -1 is True (ascending) and 0 is False. Starting at -1 with
    ''' lastBenefitCol 0 matches the ascending name order doBuild produces, so the first click on
    ''' the name column turns it descending.
    ''' </summary>
    Public benefitSortAsc As Integer = -1
    Public lastBenefitCol As Integer = 0

    <STAThread()> _
    Public Sub main()
        objFrmMain = New frmMain
        ' ShowDialog blocks until the form closes, so the program ends when the main window does.
        objFrmMain.ShowDialog()
    End Sub

    ''' <summary>
    ''' Needs all thirteen impA entries filled. The totals are kept as strings in the SortedList and
    ''' converted with CInt at each addition, so every bonus must be an integer string.
    ''' </summary>
    Public Sub doBuild()
        Dim idx As Integer = 1, sortList As New SortedList(), entry As DictionaryEntry, aoe As String, tokens() As String,
            i As Integer, j As Integer, lvi As ListViewItem, reqsTemp As String, reqsTokens() As String, npReqs As Integer, pos As Integer, bonus As String
        objFrmMain.Cursor = Cursors.WaitCursor

        ' A fresh build is in ascending name order, so the sort state and headers are put back to
        ' match it.
        benefitSortAsc = -1
        lastBenefitCol = 0

        objFrmMain.chBenefits1A.Text = "Skill, Ability or Statistic " & STR_UP
        objFrmMain.chBenefits1B.Text = "Benefit"
        objFrmMain.chBenefits2A.Text = "Skill, Ability or Statistic " & STR_UP
        objFrmMain.chBenefits2B.Text = "Benefit"
        objFrmMain.chBenefits3A.Text = "Skill, Ability or Statistic " & STR_UP
        objFrmMain.chBenefits3B.Text = "Benefit"

        objFrmMain.lstBenefits.Items.Clear()

        objFrmMain.lvBenefit1.Items.Clear()
        objFrmMain.lvBenefit2.Items.Clear()
        objFrmMain.lvBenefit3.Items.Clear()

        'First go through all the implant and spirit/symbiant slots, building up one big sorted list of all the benefits:
        For i = 0 To 12
            'for implants, add the benefits sepperatly for each cluster:
            If impA(i).SorI = "I" Then
                ' Each of the three clusters adds to the running total for its name. For example,
                ' Shiny bonus 20 in one slot and Faded bonus 12 in another, on the same name, give
                ' the single entry "32".
                If impA(i).ShinyCluster <> SEL_STRING Then
                    If sortList.ContainsKey(impA(i).ShinyCluster) Then
                        sortList(impA(i).ShinyCluster) = CStr(CInt(sortList(impA(i).ShinyCluster)) + impA(i).ShinyClusterBonus)
                    Else
                        sortList.Add(impA(i).ShinyCluster, CStr(impA(i).ShinyClusterBonus))
                    End If
                End If

                If impA(i).BrightCluster <> SEL_STRING Then
                    If sortList.ContainsKey(impA(i).BrightCluster) Then
                        sortList(impA(i).BrightCluster) = CStr(CInt(sortList(impA(i).BrightCluster)) + impA(i).BrightClusterBonus)
                    Else
                        sortList.Add(impA(i).BrightCluster, CStr(impA(i).BrightClusterBonus))
                    End If
                End If

                If impA(i).FadedCluster <> SEL_STRING Then
                    If sortList.ContainsKey(impA(i).FadedCluster) Then
                        sortList(impA(i).FadedCluster) = CStr(CInt(sortList(impA(i).FadedCluster)) + impA(i).FadedClusterBonus)
                    Else
                        sortList.Add(impA(i).FadedCluster, CStr(impA(i).FadedClusterBonus))
                    End If
                End If
            ElseIf impA(i).SorI = "A" Then
                'handle alien armor differently
                'get the implant category and value:
                aoe = getAlienEyeBonuses(impA(i).QL)
                ' The returned text is "#"-separated tokens of the form "name : value". Each token
                ' must contain " : ", or IndexOf returns -1 and Substring throws; the value after
                ' it must convert with CInt.
                tokens = aoe.Split("#"c)
                For j = 0 To tokens.Length - 1
                    pos = tokens(j).IndexOf(" : ")
                    reqsTemp = tokens(j).Substring(0, pos)
                    bonus = tokens(j).Substring(pos + 3)
                    If sortList.ContainsKey(reqsTemp) Then
                        sortList(reqsTemp) = CStr(CInt(sortList(reqsTemp)) + CInt(bonus))
                    Else
                        sortList.Add(reqsTemp, bonus)
                    End If
                Next j
            Else
                ' Non-implant slots are skipped unless a symbiant or spirit has been chosen; the
                ' chosen one's bonus string is parsed the same way as the alien tokens above.
                If impA(i).SymbiantOrSpirit <> SEL_STRING Then
                    'for spirits/symbiants, add the benefits at once:
                    aoe = impA(i).SymbSpiritBonuses
                    tokens = aoe.Split("#"c)
                    For j = 0 To tokens.Length - 1
                        pos = tokens(j).IndexOf(" : ")
                        reqsTemp = tokens(j).Substring(0, pos)
                        bonus = tokens(j).Substring(pos + 3)
                        If sortList.ContainsKey(reqsTemp) Then
                            sortList(reqsTemp) = CStr(CInt(sortList(reqsTemp)) + CInt(bonus))
                        Else
                            sortList.Add(reqsTemp, bonus)
                        End If
                    Next j
                End If
            End If
        Next i

        'Now go through the sorted list adding items to the UI seamlessly:
        For Each entry In sortList
            objFrmMain.lstBenefits.Items.Add(entry.Key & " : " & entry.Value)

            lvi = New ListViewItem(CStr(entry.Key))
            lvi.SubItems.Add(CStr(entry.Value))

            ' Rows 1 to 27 go to the first list, 28 to 54 to the second and the rest to the third;
            ' 60 names fill them 27, 27 and 6. doSortBenefits uses the same split.
            If idx > 54 Then
                objFrmMain.lvBenefit3.Items.Add(lvi)
            ElseIf idx > 27 Then
                objFrmMain.lvBenefit2.Items.Add(lvi)
            Else
                objFrmMain.lvBenefit1.Items.Add(lvi)
            End If
            idx += 1
        Next

        objFrmMain.lvReqs.Items.Clear()

        For i = 0 To 12
            reqsTemp = impA(i).Requisites
            npReqs = impA(i).NPRequisites
            lvi = New ListViewItem(impSlots(i))
            ' "ERROR" and an empty string are both shown as four "n/a" cells, so every row keeps
            ' the same column count.
            If reqsTemp = "ERROR" Then
                lvi.SubItems.Add("n/a")
                lvi.SubItems.Add("n/a")
                lvi.SubItems.Add("n/a")
                lvi.SubItems.Add("n/a")
            ElseIf reqsTemp = "" Then
                lvi.SubItems.Add("n/a")
                lvi.SubItems.Add("n/a")
                lvi.SubItems.Add("n/a")
                lvi.SubItems.Add("n/a")
            Else
                If impA(i).SorI = "I" Then
                    ' Implant requisites need at least three "|"-separated fields: the first goes
                    ' to column one, the second and third are joined with a space in column three,
                    ' and column two is "n/a".
                    reqsTokens = reqsTemp.Split("|"c)
                    lvi.SubItems.Add(reqsTokens(0))
                    lvi.SubItems.Add("n/a")
                    lvi.SubItems.Add(reqsTokens(1) & " " & reqsTokens(2))
                    ' -1 in NPRequisites is shown as "unknown" rather than as a number.
                    If npReqs = -1 Then
                        lvi.SubItems.Add("unknown")
                    Else
                        lvi.SubItems.Add(CStr(npReqs))
                    End If
                Else
                    ' For other slot types the first two fields swap places and the third stands
                    ' alone; column four is "n/a".
                    reqsTokens = reqsTemp.Split("|"c)
                    lvi.SubItems.Add(reqsTokens(1))
                    lvi.SubItems.Add(reqsTokens(0))
                    lvi.SubItems.Add(reqsTokens(2))
                    lvi.SubItems.Add("n/a")
                End If
            End If
            objFrmMain.lvReqs.Items.Add(lvi)
        Next i
        ' Export is only allowed once a build has filled the lists; doReset turns it off again.
        objFrmMain.miSaveAsAOSkills.Enabled = True

        objFrmMain.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Only implant slots get suggestions. getSuggestions must return "|"-separated groups of
    ''' ","-separated entries, each with at least three "="-separated values, which fill the three
    ''' columns after the slot name.
    ''' </summary>
    Public Sub doSuggest(ByVal abl As String)
        Dim result As String, tokens() As String, entries() As String, values() As String, i As Integer, j As Integer, k As Integer, lvi As ListViewItem

        objFrmMain.lvSuggest.Items.Clear()

        For i = 0 To 12

            'for implants, build the suggestions
            If impA(i).SorI = "I" Then
                result = getSuggestions(impA(i).ShinyCluster, impA(i).BrightCluster, impA(i).FadedCluster, abl)
                If result <> "" Then
                    tokens = result.Split("|"c)
                    For j = 0 To tokens.Length - 1
                        ' Empty groups, as from a leading, trailing or doubled "|", are skipped
                        ' rather than making blank rows.
                        If tokens(j).Length > 0 Then
                            entries = tokens(j).Split(","c)
                            For k = 0 To entries.Length - 1
                                values = entries(k).Split("="c)
                                lvi = New ListViewItem(impSlots(i))
                                lvi.SubItems.Add(values(0))
                                lvi.SubItems.Add(values(1))
                                lvi.SubItems.Add(values(2))
                                objFrmMain.lvSuggest.Items.Add(lvi)
                            Next k
                        End If
                    Next j
                End If
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Returns every slot and shop entry to its empty state and clears each result view, so doBuild
    ''' has to run again before anything is shown.
    ''' </summary>
    Public Sub doReset()
        Dim i As Integer
        For i = 0 To 12
            impA(i).resetAll()
            shopA(i).clearAll()
        Next i
        objFrmMain.cmbProfession.SelectedIndex = 0
        objFrmMain.cmbFind.SelectedIndex = 0

        objFrmMain.lvReqs.Items.Clear()

        objFrmMain.lvBenefit1.Items.Clear()
        objFrmMain.lvBenefit2.Items.Clear()
        objFrmMain.lvBenefit3.Items.Clear()
        objFrmMain.lstBenefits.Items.Clear()

        objFrmMain.miSaveAsAOSkills.Enabled = False
    End Sub

    ''' <summary>
    ''' Re-sorts the three benefit lists by column 0 (name) or any other column (benefit value),
    ''' reading the rows back from the lists rather than from impA, so it only reflects the last
    ''' doBuild.
    ''' </summary>
    Public Sub doSortBenefits(ByVal col As Integer)
        Dim i As Integer, counter As Integer = 1, lvi As ListViewItem, entry As DictionaryEntry, sortList As SortedList, valInt As Integer, valString As String,
            addToList As String, splitList() As String, strZero As String = "0"

        ' Clicking the same column again flips the order: Not -1 is 0 and Not 0 is -1.
        If lastBenefitCol = col Then
            benefitSortAsc = Not benefitSortAsc
        Else
            ' A new column starts ascending for names and descending for benefits, since True
            ' converts to -1 and False to 0.
            benefitSortAsc = CType(IIf(col = 0, True, False), Integer)
        End If

        If benefitSortAsc Then
            'ascending order
            sortList = New SortedList()
            If col = 0 Then
                objFrmMain.chBenefits1A.Text = "Skill, Ability or Statistic " & STR_UP
                objFrmMain.chBenefits1B.Text = "Benefit"
                objFrmMain.chBenefits2A.Text = "Skill, Ability or Statistic " & STR_UP
                objFrmMain.chBenefits2B.Text = "Benefit"
                objFrmMain.chBenefits3A.Text = "Skill, Ability or Statistic " & STR_UP
                objFrmMain.chBenefits3B.Text = "Benefit"
            Else
                objFrmMain.chBenefits1A.Text = "Skill, Ability or Statistic"
                objFrmMain.chBenefits1B.Text = STR_UP & " Benefit"
                objFrmMain.chBenefits2A.Text = "Skill, Ability or Statistic"
                objFrmMain.chBenefits2B.Text = STR_UP & " Benefit"
                objFrmMain.chBenefits3A.Text = "Skill, Ability or Statistic"
                objFrmMain.chBenefits3B.Text = STR_UP & " Benefit"
            End If
        Else
            'descending order:
            sortList = New SortedList(New ReverseItemComparer)
            If col = 0 Then
                objFrmMain.chBenefits1A.Text = "Skill, Ability or Statistic " & STR_DN
                objFrmMain.chBenefits1B.Text = "Benefit"
                objFrmMain.chBenefits2A.Text = "Skill, Ability or Statistic " & STR_DN
                objFrmMain.chBenefits2B.Text = "Benefit"
                objFrmMain.chBenefits3A.Text = "Skill, Ability or Statistic " & STR_DN
                objFrmMain.chBenefits3B.Text = "Benefit"
            Else
                objFrmMain.chBenefits1A.Text = "Skill, Ability or Statistic"
                objFrmMain.chBenefits1B.Text = STR_DN & " Benefit"
                objFrmMain.chBenefits2A.Text = "Skill, Ability or Statistic"
                objFrmMain.chBenefits2B.Text = STR_DN & " Benefit"
                objFrmMain.chBenefits3A.Text = "Skill, Ability or Statistic"
                objFrmMain.chBenefits3B.Text = STR_DN & " Benefit"
            End If
        End If
        lastBenefitCol = col

        ' Names are unique, since they were keys of doBuild's SortedList, so Add cannot meet a
        ' duplicate here.
        If col = 0 Then
            'sort by ability name:
            For i = 0 To objFrmMain.lvBenefit1.Items.Count - 1
                sortList.Add(objFrmMain.lvBenefit1.Items(i).SubItems(0).Text, objFrmMain.lvBenefit1.Items(i).SubItems(1).Text)
            Next i
            For i = 0 To objFrmMain.lvBenefit2.Items.Count - 1
                sortList.Add(objFrmMain.lvBenefit2.Items(i).SubItems(0).Text, objFrmMain.lvBenefit2.Items(i).SubItems(1).Text)
            Next i
            For i = 0 To objFrmMain.lvBenefit3.Items.Count - 1
                sortList.Add(objFrmMain.lvBenefit3.Items(i).SubItems(0).Text, objFrmMain.lvBenefit3.Items(i).SubItems(1).Text)
            Next i

            objFrmMain.lvBenefit1.Items.Clear()
            objFrmMain.lvBenefit2.Items.Clear()
            objFrmMain.lvBenefit3.Items.Clear()
            For Each entry In sortList
                lvi = New ListViewItem(CStr(entry.Key))
                lvi.SubItems.Add(CStr(entry.Value))

                If counter > 54 Then
                    objFrmMain.lvBenefit3.Items.Add(lvi)
                ElseIf counter > 27 Then
                    objFrmMain.lvBenefit2.Items.Add(lvi)
                Else
                    objFrmMain.lvBenefit1.Items.Add(lvi)
                End If
                counter += 1
            Next
        Else
            'sort by benefit:
            For i = 0 To objFrmMain.lvBenefit1.Items.Count - 1
                ' Values are zero-padded to five digits so that text order matches numeric order,
                ' and the name is appended after "|" to keep each key unique when two benefits
                ' tie. For example 7 on "Agility" becomes "00007|Agility", which sorts before
                ' "00012|Aimed Shots".
                valInt = CInt(objFrmMain.lvBenefit1.Items(i).SubItems(1).Text)
                valString = CStr(valInt).PadLeft(5, "0"c)
                addToList = valString & "|" & objFrmMain.lvBenefit1.Items(i).SubItems(0).Text
                sortList.Add(addToList, objFrmMain.lvBenefit1.Items(i).SubItems(0).Text)
            Next i
            For i = 0 To objFrmMain.lvBenefit2.Items.Count - 1
                valInt = CInt(objFrmMain.lvBenefit2.Items(i).SubItems(1).Text)
                valString = CStr(valInt).PadLeft(5, "0"c)
                addToList = valString & "|" & objFrmMain.lvBenefit2.Items(i).SubItems(0).Text
                sortList.Add(addToList, objFrmMain.lvBenefit2.Items(i).SubItems(0).Text)
            Next i
            For i = 0 To objFrmMain.lvBenefit3.Items.Count - 1
                valInt = CInt(objFrmMain.lvBenefit3.Items(i).SubItems(1).Text)
                valString = CStr(valInt).PadLeft(5, "0"c)
                addToList = valString & "|" & objFrmMain.lvBenefit3.Items(i).SubItems(0).Text
                sortList.Add(addToList, objFrmMain.lvBenefit3.Items(i).SubItems(0).Text)
            Next i

            objFrmMain.lvBenefit1.Items.Clear()
            objFrmMain.lvBenefit2.Items.Clear()
            objFrmMain.lvBenefit3.Items.Clear()

            For Each entry In sortList
                ' The padding is removed before display; "00000" is handled on its own because
                ' trimming every zero would leave an empty cell.
                splitList = CStr(entry.Key).Split("|"c)
                lvi = New ListViewItem(CStr(entry.Value))
                If splitList(0) = "00000" Then
                    lvi.SubItems.Add("0")
                Else
                    lvi.SubItems.Add(splitList(0).TrimStart(strZero.ToCharArray))
                End If

                If counter > 54 Then
                    objFrmMain.lvBenefit3.Items.Add(lvi)
                ElseIf counter > 27 Then
                    objFrmMain.lvBenefit2.Items.Add(lvi)
                Else
                    objFrmMain.lvBenefit1.Items.Add(lvi)
                End If
                counter += 1
            Next
        End If
    End Sub

    ''' <summary>
    ''' Expects at least two "key=value" lines, width first and then height, in the order
    ''' saveWinSize writes them. The file lies beside the database, in the program's folder. If it
    ''' is missing, the constructor throws.
    ''' </summary>
    Public Sub loadWinSize()
        ' Throws if the file is missing, so a caller that runs before the first save has to deal
        ' with that.
        Dim sr As New System.IO.StreamReader(dbPath & "\ih_windows.ini"), line As String

        line = sr.ReadLine()
        ' Only the text after the first "=" is used, so "MainW=800" gives 800 whatever the key is
        ' called.
        objFrmMain.Width = CInt(line.Split("="c)(1))

        line = sr.ReadLine()
        objFrmMain.Height = CInt(line.Split("="c)(1))

        sr.Close()
    End Sub

    ''' <summary>
    ''' Overwrites ih_windows.ini with width then height, the order loadWinSize reads them.
    ''' </summary>
    Public Sub saveWinSize()
        Dim sw As New System.IO.StreamWriter(dbPath & "\ih_windows.ini")

        sw.WriteLine("MainW=" & objFrmMain.Width)
        sw.WriteLine("MainH=" & objFrmMain.Height)

        sw.Close()
    End Sub
End Module
