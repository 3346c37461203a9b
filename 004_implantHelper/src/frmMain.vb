''' <summary>
''' Main window of an implant planner. The constructor opens the database before the form loads.
''' Load then adds 13 implant panels (impA) and 13 shopping panels (shopA), indexed 0 to 12, and
''' most handlers walk these in a loop. Each implant panel reports edits through ChangeHandler to
''' evtHandler, which clears the result lists and calls doBuild again. The menus load and save XML
''' through currentFile, set QL or type on every panel, and print a layout with a merged shopping
''' list. The Suggest tab turns the ability checkboxes into a quoted list for doSuggest, and Select
''' writes a chosen suggestion back into the matching panel.
''' </summary>
Public Class frmMain

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        dbPath = AppDomain.CurrentDomain.BaseDirectory
        ' The database is looked for in the program's folder, whatever the working directory.
        ' On failure End stops the process at once, before the form ever loads.
        If Not openConnection(dbPath) Then
            MsgBox("Unable to open database, check ihData.db is in same folder as this program", MsgBoxStyle.Critical, My.Application.Info.Title)
            End
        End If

    End Sub

    ''' <summary>
    ''' Runs after the constructor has opened the database, so the panels can load their cluster
    ''' lists here.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim i As Integer

        Me.Text = My.Application.Info.Title

        For i = 0 To 12
            ' shopA(i) is read straight after AddNewShop, so AddNewShop must make the new panel
            ' reachable at index i.
            shopA.AddNewShop(tpShopping, i)
            shopA(i).clearAll()

            impA.AddNewImp(tpImplants, i)
            impA(i).loadClusters()
            ' ChangeHandler is assigned only after loadClusters, so whatever loadClusters does
            ' happens before the panel is wired to evtHandler; from then on every reported edit
            ' clears the results and rebuilds.
            impA(i).ChangeHandler = AddressOf evtHandler
        Next i

        ' layoutLabels reads the positions of impA(0..12) and shopA(0), so it has to run after the
        ' loop has added every panel.
        layoutLabels()

        'load the profession names
        cmbProfession.Items.add("<select profession>")
        For i = 0 To profNames.length - 1
            cmbProfession.Items.add(profNames(i))
        Next i
        ' Moving from no selection (-1) to 0 raises SelectedIndexChanged, which sets ProfessionID
        ' 0 on every panel and disables miAllSymbs before the user touches anything.
        cmbProfession.SelectedIndex = 0

        'load the find combobox
        loadFind(cmbFind)

        lblSuggestInfo.Text = "Select one or more Abilities using the Preferred Abilities checkboxes and press the Suggest button." & vbLf & vbLf & _
            "For a specific Implant Slot and Cluster Type combination, select the line containing the Skill, Ability or Statistic you wish to use at that location and press the Select button." & vbLf & vbLf & _
            "This will enter that Skill, Ability or Statistic into that location and rebuild the suggestions list."


        ' If this changes the form's size, frmMain_Resize refits tcMain to the restored size.
        loadWinSize()

    End Sub

    Private Sub cmdSetQL_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSetQL.Click
        'set button clicked for the all-implant QL control
        Dim i As Integer

        For i = 0 To 12
            ' The control's Decimal value is converted with Convert.ToInt32, which rounds a
            ' fraction to the nearest integer, with ties going to the even number.
            impA(i).QL = Convert.ToInt32(nudSetQL.Value)
        Next i

    End Sub

    Private Sub cmbProfession_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbProfession.SelectedIndexChanged
        'this changes all implant panels when the profession combo is changed
        Dim i As Integer


        For i = 0 To 12
            ' The combo index is passed unchanged: 0 is the placeholder (no profession), and index
            ' n stands for profNames(n - 1).
            impA(i).ProfessionID = cmbProfession.SelectedIndex
        Next i


        'set the spirits menu option
        If cmbProfession.SelectedIndex > 0 Then
            miAllSymbs.Enabled = True
        Else
            miAllSymbs.Enabled = False
        End If

    End Sub

    Private Sub cmbFind_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbFind.SelectedIndexChanged
        Dim i As Integer
        'highligh the chosen skill, and activate the Set button

        For i = 0 To 12
            ' The selected item object itself is passed to each panel, first to highlight matches
            ' and then to filter on them.
            impA(i).highlightSpecified(cmbFind.Items(cmbFind.SelectedIndex))
            impA(i).filterSpecified(cmbFind.Items(cmbFind.SelectedIndex))
        Next i

    End Sub

    Private Sub cmdBuild_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdBuild.Click

        doBuild()

        ' The tab is switched only after doBuild returns, so the Benefits page opens on the new
        ' results.
        objFrmMain.tcMain.SelectedTab = objFrmMain.tpBenefits

    End Sub

#Region " Menu Handlers "

    Private Sub miNew_Click(ByVal sender As Object, ByVal e As EventArgs) Handles miNew.Click

        doReset()
        ' With currentFile empty, the title ends in " : " with nothing after it, and Save does
        ' nothing until Save As picks a file.
        currentFile = ""
        Me.Text = My.Application.Info.Title & " : " & currentFile

    End Sub

    Private Sub miOpen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles miOpen.Click

        Dim answer As DialogResult

        answer = fdOpen.ShowDialog(Me)

        If answer = Windows.Forms.DialogResult.OK Then
            ' currentFile is the path a later Save writes back to.
            currentFile = fdOpen.FileName
            loadXML(currentFile)
            Me.Text = My.Application.Info.Title & " : " & currentFile
        End If

    End Sub

    Private Sub miOpenIM_Click(ByVal sender As Object, ByVal e As EventArgs) Handles miOpenIM.Click

        Dim answer As DialogResult

        answer = Me.fdOpenIM.ShowDialog(Me)

        If answer = Windows.Forms.DialogResult.OK Then
            loadIMatrixXML(fdOpenIM.FileName)
            ' Clearing currentFile means a later Save does nothing until Save As chooses a file,
            ' so the imported file is never written back by Save.
            currentFile = ""
            Me.Text = My.Application.Info.Title & " : " & currentFile
        End If


    End Sub

    Private Sub miSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles miSave.Click

        ' An empty currentFile makes Save silently do nothing, with no prompt.
        If Not currentFile = "" Then
            saveXML(currentFile)
        End If

    End Sub

    Private Sub miSaveAs_Click(ByVal sender As Object, ByVal e As EventArgs) Handles miSaveAs.Click

        Dim answer As DialogResult

        answer = fdSave.ShowDialog(Me)

        If answer = Windows.Forms.DialogResult.OK Then
            currentFile = fdSave.FileName
            saveXML(currentFile)
            Me.Text = My.Application.Info.Title & " : " & currentFile
        End If

    End Sub

    Private Sub miSaveAsAOSkills_Click(ByVal sender As Object, ByVal e As EventArgs) Handles miSaveAsAOSkills.Click

        Dim answer As DialogResult

        answer = fdSaveAOSkills.ShowDialog(Me)

        If answer = Windows.Forms.DialogResult.OK Then
            ' The export leaves currentFile and the title as they are, so a later Save still goes
            ' to the XML file.
            saveAOSkillsXML(fdSaveAOSkills.FileName)
        End If

    End Sub

    Private Sub miPrintPreview_Click(ByVal sender As Object, ByVal e As EventArgs) Handles miPrintPreview.Click

        Dim ppd As New PrintPreviewDialog
        Dim pSetup As New System.Drawing.Printing.PageSettings

        ' Margins are in hundredths of an inch, so 35 gives 0.35 inch top and bottom and 50 gives
        ' 0.5 inch at the sides, on a landscape page.
        pSetup.Margins.Top = 35
        pSetup.Margins.Bottom = 35
        pSetup.Margins.Left = 50
        pSetup.Margins.Right = 50
        pSetup.Landscape = True
        Me.sePrintDocument.DefaultPageSettings = pSetup

        ppd.Document = Me.sePrintDocument
        ppd.ShowDialog()
        ppd.Dispose()
        ' StandardPrintController prints without the progress dialog that the default controller
        ' shows, and it applies to every later print of this document.
        sePrintDocument.PrintController = New System.Drawing.Printing.StandardPrintController

    End Sub

    Private Sub miPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles miPrint.Click

        Dim pd As New PrintDialog
        Dim pa As DialogResult
        Dim pSetup As New System.Drawing.Printing.PageSettings

        pSetup.Margins.Top = 35
        pSetup.Margins.Bottom = 35
        pSetup.Margins.Left = 50
        pSetup.Margins.Right = 50
        pSetup.Landscape = True
        sePrintDocument.DefaultPageSettings = pSetup

        pd.Document = Me.sePrintDocument
        ' The page settings are applied before the dialog opens, and the document prints only when
        ' the user confirms with OK.
        pa = pd.ShowDialog()
        If pa = Windows.Forms.DialogResult.OK Then
            sePrintDocument.Print()
            sePrintDocument.PrintController = New System.Drawing.Printing.StandardPrintController
        End If

    End Sub

    Private Sub miExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles miExit.Click

        ' End ends the process without raising the form's Closing event, so frmMain_Closing would
        ' not run; the window size has to be saved here first.
        saveWinSize()

        End

    End Sub

    Private Sub miSetQL1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles miSetQL1.Click
        Dim i As Integer

        ' This and the next four handlers are presets: each sets one fixed QL on all 13 panels, as
        ' cmdSetQL_Click does with the typed value.
        For i = 0 To 12
            impA(i).QL = 1
        Next i

    End Sub

    Private Sub miSetQL100_Click(ByVal sender As Object, ByVal e As EventArgs) Handles miSetQL100.Click
        Dim i As Integer

        For i = 0 To 12
            impA(i).QL = 100
        Next i

    End Sub

    Private Sub miSetQL200_Click(ByVal sender As Object, ByVal e As EventArgs) Handles miSetQL200.Click
        Dim i As Integer

        For i = 0 To 12
            impA(i).QL = 200
        Next i

    End Sub

    Private Sub miSetQL250_Click(ByVal sender As Object, ByVal e As EventArgs) Handles miSetQL250.Click
        Dim i As Integer

        For i = 0 To 12
            impA(i).QL = 250
        Next i

    End Sub

    Private Sub miSetQL300_Click(ByVal sender As Object, ByVal e As EventArgs) Handles miSetQL300.Click
        Dim i As Integer

        For i = 0 To 12
            impA(i).QL = 300
        Next i

    End Sub

    Private Sub miAllImplants_Click(ByVal sender As Object, ByVal e As EventArgs) Handles miAllImplants.Click
        Dim i As Integer

        For i = 0 To 12
            ' getImpLine treats SorI "I" as an implant and any other value as a symbiant or
            ' spirit.
            impA(i).setType("I")
        Next i

    End Sub

    Private Sub miAllSymbs_Click(ByVal sender As Object, ByVal e As EventArgs) Handles miAllSymbs.Click
        Dim i As Integer

        For i = 0 To 12
            impA(i).setType("S")
        Next i

    End Sub

    Private Sub miAbout_Click(ByVal sender As Object, ByVal e As EventArgs) Handles miAbout.Click

        MsgBox(My.Application.Info.Title & vbLf & My.Application.Info.Copyright & vbLf & "Database derived from iMatrix by Kewlpack Software, used with kind permission.", MsgBoxStyle.Information, My.Application.Info.Title)

    End Sub

#End Region

    Private Sub cmdSuggest_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSuggest.Click

        doSuggestClick()

    End Sub

    Private Sub chkSuggestStr_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkSuggestStr.CheckedChanged

        ' Any change to a preferred ability empties the suggestions, so rows built for the old
        ' choice can't be placed with Select. The five handlers below do the same.
        lvSuggest.Items.Clear()

    End Sub

    Private Sub chkSuggestAgl_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkSuggestAgl.CheckedChanged

        lvSuggest.Items.Clear()

    End Sub

    Private Sub chkSuggestSta_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkSuggestSta.CheckedChanged

        lvSuggest.Items.Clear()

    End Sub

    Private Sub chkSuggestInt_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkSuggestInt.CheckedChanged

        lvSuggest.Items.Clear()

    End Sub

    Private Sub chkSuggestSen_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkSuggestSen.CheckedChanged

        lvSuggest.Items.Clear()

    End Sub

    Private Sub chkSuggestPsy_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkSuggestPsy.CheckedChanged

        lvSuggest.Items.Clear()

    End Sub

    ''' <summary>
    ''' yPos starts at the top margin, and each printLine call moves it down one line of its font.
    ''' The page gets a heading, 13 layout lines, then the shopping list, all on this one page.
    ''' </summary>
    Private Sub sePrintDocument_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles sePrintDocument.PrintPage

        Dim h1fnt, h2fnt As Font
        Dim yPos As Double = 0
        Dim i As Integer
        Dim d As DictionaryEntry
        Dim ss As SortedList
        Dim q As Integer

        h1fnt = New Font("Arial", 10)
        h2fnt = New Font("Courier New", 8)

        ss = New SortedList

        yPos = e.MarginBounds.Top

        printLine("Implant Layout", h1fnt, yPos, e)
        printLine("", h2fnt, yPos, e)
        For i = 0 To 12
            printLine(getImpLine(i), h2fnt, yPos, e)
        Next i

        printLine("", h2fnt, yPos, e)
        printLine("Shopping List", h1fnt, yPos, e)
        printLine("", h2fnt, yPos, e)

        'for each implant, generate a shopping list string, and add it to a sorted list along with the minimum QL
        For i = 0 To 12
            If Not impA(i).ShinyCluster = SEL_STRING Then
                ' Minimum cluster QLs are fractions of the implant QL, rounded up: Shiny 86%,
                ' Bright 84%, Faded 82%. For QL 200 that gives 172, 168 and 164; for QL 125 the
                ' Shiny value 107.5 becomes 108.
                q = Math.Ceiling(impA(i).QL * 0.86)
                ' A trailing "*" on the cluster name marks a Jobe cluster, and the name keeps its
                ' asterisk in the printed line.
                If impA(i).ShinyCluster.Substring(impA(i).ShinyCluster.Length - 1, 1) = "*" Then
                    ' The "A) ", "B) " and "C) " prefixes make the SortedList group Shiny before
                    ' Bright before Faded, with names alphabetical within each group.
                    addShoppingLine(ss, "A) Shiny Jobe Cluster (" & impA(i).ShinyCluster & ")", q)
                Else
                    addShoppingLine(ss, "A) Shiny Cluster (" & impA(i).ShinyCluster & ")", q)
                End If
            End If
            If Not impA(i).BrightCluster = SEL_STRING Then
                q = Math.Ceiling(impA(i).QL * 0.84)
                If impA(i).BrightCluster.Substring(impA(i).BrightCluster.Length - 1, 1) = "*" Then
                    addShoppingLine(ss, "B) Bright Jobe Cluster (" & impA(i).BrightCluster & ")", q)
                Else
                    addShoppingLine(ss, "B) Bright Cluster (" & impA(i).BrightCluster & ")", q)
                End If
            End If
            If Not impA(i).FadedCluster = SEL_STRING Then
                q = Math.Ceiling(impA(i).QL * 0.82)
                If impA(i).FadedCluster.Substring(impA(i).FadedCluster.Length - 1, 1) = "*" Then
                    addShoppingLine(ss, "C) Faded Jobe Cluster (" & impA(i).FadedCluster & ")", q)
                Else
                    addShoppingLine(ss, "C) Faded Cluster (" & impA(i).FadedCluster & ")", q)
                End If
            End If
        Next i

        'enumerate our list of shopping cluster requirements, adding the QL level to the string, and print each line
        For Each d In ss
            ' Substring(3) removes the "A) ", "B) " or "C) " sorting prefix. The value is the
            ' comma-joined QL list, giving for example "Shiny Cluster (name) at least QL 172, 86".
            printLine(CType(d.Key, String).Substring(3) & " at least QL " & CType(d.Value, String), h2fnt, yPos, e)
        Next d
        ' The fonts are created on every PrintPage call, so they are disposed here once the page
        ' is drawn.
        h1fnt.Dispose()
        h2fnt.Dispose()


    End Sub

    ''' <summary>
    ''' A cluster that several slots need is listed once, with each slot's minimum QL.
    ''' </summary>
    Private Sub addShoppingLine(ByVal ss As SortedList, ByVal key As String, ByVal q As Integer)
        If ss.Contains(key) Then
            ' The QLs are stored as text in slot order. For example, a first 172 is stored as
            ' "172", and a later 86 for the same key makes it "172, 86".
            ss(key) = ss(key) & ", " & q
        Else
            ss.Add(key, CStr(q))
        End If
    End Sub

    ''' <summary>
    ''' Only yPos needs ByRef: it is the caller's cursor and moves down by the font's line height.
    ''' An empty string still moves it, which is how the blank lines are made.
    ''' </summary>
    Private Sub printLine(ByRef line As String, ByRef fnt As Font, ByRef yPos As Double, ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        e.Graphics.DrawString(line, fnt, Brushes.Black, e.MarginBounds.Left, yPos, New StringFormat())
        yPos += fnt.GetHeight(e.Graphics)

    End Sub

    ''' <summary>
    ''' The line starts with the slot name from impSlots(i). An implant then gets its QL and its
    ''' three clusters, with "(Empty)" where a cluster is still SEL_STRING, while a symbiant or
    ''' spirit gets a label and its name.
    ''' </summary>
    Private Function getImpLine(ByVal i As Integer) As String
        Dim s As String
        'take an index from 0 to 12 and use it to retrieve the required information about the implant cluster layout

        s = impSlots(i)
        If impA(i).SorI = "I" Then
            s &= " Implant QL" & impA(i).QL & " : "
            If Not impA(i).ShinyCluster = SEL_STRING Then
                s &= "Shiny (" & impA(i).ShinyCluster & ") "
            Else
                s &= "Shiny (Empty) "
            End If
            If Not impA(i).BrightCluster = SEL_STRING Then
                s &= "Bright (" & impA(i).BrightCluster & ") "
            Else
                s &= "Bright (Empty) "
            End If
            If Not impA(i).FadedCluster = SEL_STRING Then
                s &= "Faded (" & impA(i).FadedCluster & ") "
            Else
                s &= "Faded (Empty) "
            End If
            ' evtHandler disables this menu item whenever a panel changes, so requisites are
            ' printed only once it has been enabled again after the last change.
            If objFrmMain.miSaveAsAOSkills.Enabled Then
                ' An NP value of -1 means there is none, and the tag is left out.
                If Not impA(i).NPRequisites = -1 Then
                    s &= " [NP: " & impA(i).NPRequisites & "]"
                End If
                If Not impA(i).Requisites = "" Then
                    s &= " [Reqs: " & impA(i).Requisites & "]"
                End If
            End If
            ' TrimEnd removes the space left after the last cluster when no requisite tags follow.
            s = s.TrimEnd
        Else
            ' Only the profession at index SHADE_ID gets the Spirit label; every other index, the
            ' placeholder included, prints as a symbiant.
            If cmbProfession.SelectedIndex = SHADE_ID Then
                'must be a spirit
                s &= " Spirit : "
            Else
                'must be a symbiant
                s &= " Symbiant : "
            End If
            If objFrmMain.miSaveAsAOSkills.Enabled Then
                If Not impA(i).Requisites = "" Then
                    s &= " [Reqs: " & impA(i).Requisites & "]"
                End If
            End If
            ' For symbiants and spirits any requisites come before the name, because the name is
            ' appended last.
            s &= impA(i).SymbiantOrSpirit
        End If
        getImpLine = s
    End Function

    ''' <summary>
    ''' If s is longer than w, it is cut to w characters: fixWidth("abcdef", 3) gives "abc".
    ''' Otherwise it is padded with w - s.Length spaces. By default the padding goes in front, so
    ''' fixWidth("ab", 5) gives "   ab"; with before = True it goes after, giving "ab   ".
    ''' </summary>
    Public Function fixWidth(ByVal s As String, ByVal w As Integer, Optional ByVal before As Boolean = False) As String
        'truncate or right-pad a string to a specified width
        If s.Length > w Then
            fixWidth = s.Substring(0, w)
        Else
            If before Then
                fixWidth = s & Space(w).Substring(0, w - s.Length)
            Else
                fixWidth = Space(w).Substring(0, w - s.Length) & s
            End If
        End If
    End Function


    Private Sub cmdSet_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSet.Click
        Dim i As Integer

        For i = 0 To 12
            ' Only panels of type "I" take the change; symbiant and spirit panels are skipped.
            If impA(i).SorI = "I" Then
                impA(i).changeSpecified(cmbFind.Items(cmbFind.SelectedIndex))
            End If
        Next i
        ' Going back to index 0 raises cmbFind_SelectedIndexChanged again (if the index changes),
        ' so the panels highlight and filter on the first item.
        cmbFind.SelectedIndex = 0
        cmbFind.Focus()
    End Sub

    Private Sub lvSuggest_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvSuggest.MouseUp

    End Sub

    Private Sub lvBenefit1_ColumnClick(ByVal o As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvBenefit1.ColumnClick

        ' All three benefit lists share one sort routine, keyed only by the clicked column's
        ' index.
        doSortBenefits(e.Column)

    End Sub

    Private Sub lvBenefit2_ColumnClick(ByVal o As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvBenefit2.ColumnClick

        doSortBenefits(e.Column)

    End Sub

    Private Sub lvBenefit3_ColumnClick(ByVal o As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvBenefit3.ColumnClick

        doSortBenefits(e.Column)

    End Sub
    ''' <summary>
    ''' Builds a quoted, comma-separated list in checkbox order. Strength and Intelligence checked
    ''' give "'Strength','Intelligence'", and a non-zero Length counts as True for the comma test.
    ''' </summary>
    Private Sub doSuggestClick()
        Dim s As String

        s = ""
        If chkSuggestStr.Checked Then s &= "'Strength'"
        If chkSuggestAgl.Checked Then
            If s.Length Then s &= ","
            s &= "'Agility'"
        End If
        If chkSuggestSta.Checked Then
            If s.Length Then s &= ","
            s &= "'Stamina'"
        End If
        If chkSuggestInt.Checked Then
            If s.Length Then s &= ","
            s &= "'Intelligence'"
        End If
        If chkSuggestSen.Checked Then
            If s.Length Then s &= ","
            s &= "'Sense'"
        End If
        If chkSuggestPsy.Checked Then
            If s.Length Then s &= ","
            s &= "'Psychic'"
        End If

        ' With nothing checked, doSuggest is not called and the list keeps whatever it holds.
        If Not s = "" Then doSuggest(s)

    End Sub

    ''' <summary>
    ''' Every implant panel calls this through ChangeHandler. The old requisites and benefits are
    ''' cleared before doBuild runs, and the export stays disabled until something enables it again.
    ''' </summary>
    Private Sub evtHandler(ByVal sender As Object, ByVal e As EventArgs)

        lvReqs.Items.Clear()
        lvBenefit1.Items.Clear()
        lvBenefit2.Items.Clear()
        lvBenefit3.Items.Clear()
        lstBenefits.Items.Clear()
        miSaveAsAOSkills.Enabled = False

        doBuild()

    End Sub

    Private Sub cmdSelect_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSelect.Click
        Dim Slot As String = ""
        Dim Cluster As String = ""
        Dim Type As String = ""
        Dim idx As Integer
        Dim j As Integer

        ' The selected row holds the slot in column 0, the cluster type in column 1 and the
        ' cluster in column 2. With no row or several rows selected, nothing happens.
        If lvSuggest.SelectedIndices.Count = 1 Then
            idx = lvSuggest.SelectedIndices(0)
            Slot = lvSuggest.Items(idx).SubItems(0).Text
            Type = lvSuggest.Items(idx).SubItems(1).Text
            Cluster = lvSuggest.Items(idx).SubItems(2).Text
            For j = 0 To 12
                If impSlots(j) = Slot Then
                    ' If the slot already holds this cluster, Select clears it; pressing Select
                    ' twice on the same row therefore undoes the first press.
                    If impA(j).getElement(Type) = Cluster Then
                        'toggle
                        impA(j).setElement(Type, "")
                    Else
                        impA(j).setElement(Type, Cluster)
                    End If
                    ' The suggestions are rebuilt from the checkboxes after the change, so the
                    ' list reflects the new placement before the Implants tab is shown.
                    Call doSuggestClick()
                    objFrmMain.tcMain.SelectedTab = objFrmMain.tpImplants
                    impA(j).setFocus(Type)
                    ' Slot names are compared against impSlots, and only the first match is
                    ' changed.
                    Exit For
                End If
            Next j
        End If
    End Sub

    Private Sub tcMain_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tcMain.KeyUp
        'shortcut keys
        If e.Control And e.KeyCode = Keys.F Then
            cmbFind.Focus()
        ElseIf e.KeyCode = Keys.Enter And cmbFind.Focused Then
            cmdSet.PerformClick()
        End If
    End Sub

    Private Sub frmMain_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' This covers closing the window; Exit uses End, which skips this event and saves the size
        ' itself.
        Call saveWinSize()
    End Sub

    Private Sub frmMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' The tab control follows the form's size with fixed margins: 74 less in height and 20
        ' less in width.
        tcMain.Height = Me.Height - 74
        tcMain.Width = Me.Width - 20
    End Sub

    Private Sub lblShiny_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblShiny.Click
        Dim i, j As Integer
        Dim sl As List(Of String)

        sl = New List(Of String)
        'build a sorted list of shiny clusters, touse this is the Shopping List and also to sort the implant layout fom highest to lowest symb value
        For i = 0 To 12
            ' Each panel without a cluster gets its own key ("XXX0", "XXX5", ...), so each such
            ' panel matches exactly one sorted row. Among these keys "XXX10" sorts before "XXX2".
            If shopA(i).ShinyCluster = "<no cluster>" Then
                sl.Add("XXX" & i)
            Else
                sl.Add(shopA(i).ShinyCluster)
            End If
        Next i
        sl.Sort()

        'relocate the Shopping List screens
        For i = 0 To 12
            For j = 0 To 12
                If shopA(i).ShinyCluster = sl(j) Then
                    ' Row j is placed at 32 + j * (panel height + 8). If panels are 20 high, row 3
                    ' goes at 32 + 3 * 28 = 116.
                    shopA(i).Top = 32 + (j * (shopA(0).Height + 8))
                    ' The row is taken, so a second panel with the same cluster gets the next one.
                    sl(j) = ""
                    Exit For
                ElseIf shopA(i).ShinyCluster = "<no cluster>" AndAlso sl(j) = "XXX" & i Then
                    shopA(i).Top = 32 + (j * (shopA(0).Height + 8))
                End If
            Next j
        Next i

        ' The "\/" marks the column the panels are sorted by, and the other headers lose theirs.
        lblShiny.Text = "Shiny \/"
        lblBright.Text = "Bright"
        lblFaded.Text = "Faded"
        lblName.Text = "Implant Slot"
    End Sub

    Private Sub lblBright_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblBright.Click
        Dim i, j As Integer
        Dim sl As List(Of String)

        sl = New List(Of String)
        'build a sorted list of bright clusters, to use this is the Shopping List and also to sort the implant layout fom highest to lowest symb value
        For i = 0 To 12
            ' Same procedure as lblShiny_Click, keyed on the Bright cluster.
            If shopA(i).BrightCluster = "<no cluster>" Then
                sl.Add("XXX" & i)
            Else
                sl.Add(shopA(i).BrightCluster)
            End If
        Next i
        sl.Sort()

        'relocate the Shopping List screens
        For i = 0 To 12
            For j = 0 To 12
                If shopA(i).BrightCluster = sl(j) Then
                    shopA(i).Top = 32 + (j * (shopA(0).Height + 8))
                    sl(j) = ""
                    Exit For
                ElseIf shopA(i).BrightCluster = "<no cluster>" AndAlso sl(j) = "XXX" & i Then
                    shopA(i).Top = 32 + (j * (shopA(0).Height + 8))
                End If
            Next j
        Next i

        lblShiny.Text = "Shiny"
        lblBright.Text = "Bright \/"
        lblFaded.Text = "Faded"
        lblName.Text = "Implant Slot"
    End Sub

    Private Sub lblFaded_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblFaded.Click
        Dim i, j As Integer
        Dim sl As List(Of String)

        sl = New List(Of String)
        'build a sorted list of faded clusters, to use this is the Shopping List and also to sort the implant layout fom highest to lowest symb value
        For i = 0 To 12
            ' Same procedure as lblShiny_Click, keyed on the Faded cluster.
            If shopA(i).FadedCluster = "<no cluster>" Then
                sl.Add("XXX" & i)
            Else
                sl.Add(shopA(i).FadedCluster)
            End If
        Next i
        sl.Sort()

        'relocate the Shopping List screens
        For i = 0 To 12
            For j = 0 To 12
                If shopA(i).FadedCluster = sl(j) Then
                    shopA(i).Top = 32 + (j * (shopA(0).Height + 8))
                    sl(j) = ""
                    Exit For
                ElseIf shopA(i).FadedCluster = "<no cluster>" AndAlso sl(j) = "XXX" & i Then
                    shopA(i).Top = 32 + (j * (shopA(0).Height + 8))
                End If
            Next j
        Next i

        lblShiny.Text = "Shiny"
        lblBright.Text = "Bright"
        lblFaded.Text = "Faded \/"
        lblName.Text = "Implant Slot"
    End Sub

    Private Sub lblName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblName.Click
        Dim i As Integer

        'relocate the Shopping List screens
        For i = 0 To 12
            ' Returns the panels to slot order, so panel i is on row i, using the same row formula
            ' as the cluster sorts.
            shopA(i).Top = 32 + (i * (shopA(0).Height + 8))
        Next i

        lblShiny.Text = "Shiny"
        lblBright.Text = "Bright"
        lblFaded.Text = "Faded"
        lblName.Text = "Implant Slot \/"
    End Sub
    ''' <summary>
    ''' A control's X inside impA(0) or shopA(0) plus that panel's Left gives its position on the
    ''' tab page, so each header lines up with its column.
    ''' </summary>
    Private Sub layoutLabels()
        'adjust the position of the header labels
        lblHType.Left = impA(0).lblType.Location.X + impA(0).Left - 2
        lblHShiny.Left = impA(0).cmbShiny.Location.X + impA(0).Left
        lblHBright.Left = impA(0).cmbBright.Location.X + impA(0).Left
        lblHFaded.Left = impA(0).cmbFaded.Location.X + impA(0).Left
        lblHQL.Left = impA(0).nudQL.Location.X + impA(0).Left
        lblHAbility.Left = impA(0).lblAttrib.Location.X + impA(0).Left

        'adjust the Y-values of the left-hand column implant names
        lblEye.Top = impA(0).Top
        lblHead.Top = impA(1).Top
        lblEar.Top = impA(2).Top
        lblRArm.Top = impA(3).Top
        lblChest.Top = impA(4).Top
        lblLArm.Top = impA(5).Top
        lblRWrist.Top = impA(6).Top
        lblWaist.Top = impA(7).Top
        lblLWrist.Top = impA(8).Top
        lblRHand.Top = impA(9).Top
        lblLegs.Top = impA(10).Top
        lblLHand.Top = impA(11).Top
        lblFeet.Top = impA(12).Top

        'adjust the position of the Shopping List column headers
        lblName.Left = shopA(0).lblName.Location.X + shopA(0).Left - 2
        lblShiny.Left = shopA(0).chkShiny.Location.X + shopA(0).Left
        lblBright.Left = shopA(0).chkBright.Location.X + shopA(0).Left
        lblFaded.Left = shopA(0).chkFaded.Location.X + shopA(0).Left

    End Sub

End Class
