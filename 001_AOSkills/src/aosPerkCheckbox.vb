' A checkbox control for one perk in an ordered chain, kept consistent with the others in its
' aosPerkCheckboxArray. Checking a box first tests perk points for the "SL" and "AI" sets, then
' checks every earlier box in the chain and adds each perk to the PerkArray. Unchecking clears
' every later box and removes those perks. A shared noRecalc flag stops the other boxes' handlers
' from running while this one changes them. After each change the perks are reconfigured, the
' listbox label is refreshed and hasChanges is set.
Option Explicit On
Option Strict On

Friend Class aosPerkCheckbox
    Inherits UserControl

#Region "private vars"

    Private prvItemName As String = "Name"
    Private prvItemID As Int32 = 9999

    Private prvTabPage As TabPage
    Private prvPerkListbox As ListBox
    Private prvPerkArray As PerkArray
    Private prvCheckboxArray As aosPerkCheckboxArray
#End Region

#Region "constructors"
        ''' <summary>
        ''' The handler indexes checkbox_array by chain position, so position Number - 1 in that
        ''' array must hold this chain's perk with that Number.
        ''' </summary>
        Public Sub New(ByRef perk_listbox As ListBox, ByRef perk_array As PerkArray, ByRef checkbox_array As aosPerkCheckboxArray)
            InitializeComponent()
            prvPerkListbox = perk_listbox
            prvPerkArray = perk_array
            prvCheckboxArray = checkbox_array
        End Sub
#End Region

#Region "properties"
        Public Property ItemName() As String
            Get
            Return prvItemName
        End Get
        Set(ByVal Value As String)
            prvItemName = Value
            chkControl.Text = prvItemName
        End Set
    End Property

    Public Property ItemID() As Int32
        Get
            Return prvItemID
        End Get
        Set(ByVal Value As Int32)
            ' The tooltip is rebuilt from prvPerkArray, so the constructor must have set it first;
            ' it appears after 750 ms and stays for 6 seconds.
            prvItemID = Value
            Me.aocbTooltip.AutoPopDelay = 6000
                Me.aocbTooltip.InitialDelay = 750
                Me.aocbTooltip.SetToolTip(chkControl, ShowPerk(prvPerkArray, Value))
        End Set
    End Property

    Public Property ControlTabPage() As TabPage
        Get
            Return prvTabPage
        End Get
        Set(ByVal Value As TabPage)
            prvTabPage = Value
        End Set
    End Property
#End Region


#Region "control clicks"
        Private Sub chkControl_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkControl.CheckedChanged
        Dim prereqsMet As Boolean = True
            'quick exit for recursive calls
            If noRecalc Then Exit Sub

            Dim myPerkID As Int32 = Me.ItemID
            ' Number is the perk's 1-based place in its chain; myIndex is that place as a 0-based
            ' index into the checkbox array.
            Dim myIndex As Integer = prvPerkArray.Item(myPerkID).Number - 1
            Dim myPointCost As Integer
            Dim myNumPerksInSet As Integer
            If Me.chkControl.Checked Then
            myNumPerksInSet = myIndex + 1

            'n.b.: if it is already checked then it represents a free perk wasted
            ' - subtract one from myPointCost if it already gives a freebie
                myPointCost = 0
                ' Counts earlier perks already checked, so myNumPerksInSet becomes the number of
                ' perks this check would newly add: for the fourth perk (myIndex 3) with boxes 0
                ' and 2 checked, 4 - 2 = 2.
                For i As Integer = 0 To myIndex - 1
                    If Me.prvCheckboxArray.Item(i).chkControl.Checked Then
                        myPointCost = myPointCost + 1
                    End If
                Next
            myNumPerksInSet = myNumPerksInSet - myPointCost

            'check perk point availability
                If prvCheckboxArray.ID = "SL" Then
                    ' The points available at the current level must cover the new perks plus
                    ' those already selected: with 10 available and 8 selected, adding 2 passes
                    ' but adding 3 is refused.
                    If Not (GetNumberOfSLPerks(fmMain.NudLevelValue)) >= (myNumPerksInSet + prvPerkArray.NumSelectedPerks) Then
                        ' Unchecked under the flag, so the handler does not run again to remove it.
                        noRecalc = True
                        Me.chkControl.Checked = False
                        noRecalc = False
                        prereqsMet = False
                        Call MsgBox("Insufficient Perk Points Available", MsgBoxStyle.OkOnly, "AOSkills")
                    End If
                Else
                    If prvCheckboxArray.ID = "AI" Then
                        ' For the "AI" set the alien title value is used as the number of points
                        ' available.
                        If Not (CInt(fmMain.NudAlienTitleValue)) >= (myNumPerksInSet + prvPerkArray.NumSelectedPerks) Then
                            ' Unchecked under the flag, so the handler does not run again to remove it.
                            noRecalc = True
                            Me.chkControl.Checked = False
                            noRecalc = False
                            prereqsMet = False
                            MsgBox("Insufficient Alien Perk Points Available", MsgBoxStyle.OkOnly, "AOSkills")
                        End If
                    Else
                ' Long Event Perk has no prereqs

            End If
            End If
            ' When the points check fails, the box was already unchecked under noRecalc, so no
            ' perks are added or removed, but the refresh below still runs.
            If prereqsMet Then

                    ' Holding noRecalc while earlier boxes are checked keeps their own handlers
                    ' from adding perks or running point checks a second time.
                    noRecalc = True
                    ' add points for previous branch
                    For myPrereqIndex As Integer = 0 To myIndex
                        If Not prvCheckboxArray.Item(myPrereqIndex).chkControl.Checked Then
                            prvCheckboxArray.Item(myPrereqIndex).chkControl.Checked = True
                            If Not IsNothing(fmMain.LoggingHandle) Then fmMain.LoggingHandle.LogPerk(prvCheckboxArray.Item(myPrereqIndex).ItemName, False, True)
                            AddPerk(prvPerkArray, prvCheckboxArray.Item(myPrereqIndex).ItemID)
                        End If
                    Next

                    ' add the point for this branch
                    If Not IsNothing(fmMain.LoggingHandle) Then fmMain.LoggingHandle.LogPerk(prvItemName, False, True)
                ' This perk is added only after all of its earlier perks in the chain.
                AddPerk(prvPerkArray, myPerkID)
                noRecalc = False
            End If
            Else
            ' remove this perk
                noRecalc = True
                ' Every later perk in the chain depends on this one, so each checked later box is
                ' cleared and its perk removed before this perk itself.
                For myPrereqIndex As Integer = (myIndex + 1) To prvCheckboxArray.Count - 1
                If Me.prvCheckboxArray.Item(myPrereqIndex).chkControl.Checked Then
                    prvCheckboxArray.Item(myPrereqIndex).chkControl.Checked = False
                    If Not IsNothing(fmMain.LoggingHandle) Then fmMain.LoggingHandle.LogPerk(prvCheckboxArray.Item(myPrereqIndex).ItemName, True, False)
                    RemPerk(prvPerkArray, prvCheckboxArray.Item(myPrereqIndex).ItemID)
                End If
                Next

            If Not IsNothing(fmMain.LoggingHandle) Then fmMain.LoggingHandle.LogPerk(prvItemName, True, False)
            RemPerk(prvPerkArray, myPerkID)
            noRecalc = False
        End If

        ' Logging is paused while the perk configuration and label are refreshed, then resumed
        ' afterwards.
        If Not IsNothing(fmMain.LoggingHandle) Then fmMain.LoggingHandle.DisableLogging()
        ConfigurePerks()
            ' The label is updated for whichever entry is currently selected in the perk listbox.
            UpdatePerkLabel(prvPerkListbox, prvPerkArray, prvPerkListbox.SelectedIndex)
            If Not IsNothing(fmMain.LoggingHandle) Then fmMain.LoggingHandle.EnableLogging()
        ' This is set on every change that gets past the noRecalc check, even when a check was
        ' refused for lack of points.
        hasChanges = True
    End Sub
#End Region

End Class
