''' <summary>
''' A row control for one attribute or skill that splits its total into a base value, a trickle-down
''' bonus, an IP-bought improvement and five modifier fields (buff, implant, other, perk, misc). The
''' spin box holds base plus trickle-down plus improvement, and updateMinMaxVal keeps its range
''' between base plus trickle-down and that sum plus MaxImprove. Each spin-box change derives the
''' improvement back from the box and prices any raise through modSkills, undoing it when it costs
''' more than IPLeft. It then logs the change, refreshes the total label through changed, runs the
''' optional ChangeHandler and sets modMain.hasChanges. Hovering the control or its labels raises
''' doStatus with the item ID, and leaving raises it with -1.
''' </summary>
Public Class aosSkillAttrItem
    Dim prvBaseValue As Integer = 0
    ''' <summary>
    ''' Improvement above base plus trickle-down, in value units, as last read from the spin box.
    ''' </summary>
    Dim prvIPTracker As Integer = 0
    ''' <summary>
    ''' Improvement as of the last accepted change; it is the baseline for the IP check and for
    ''' logging.
    ''' </summary>
    Dim prvLastIPTracker As Integer = 0
    Dim prvMaxImprove As Integer = INIT_MAX_IMPROVE
    Dim prvTrickleDown As Integer = 0
    Dim prvItemName As String = "Name"
    ''' <summary>
    ''' Below 100 the item is priced as an attribute with this ID; from 100 up it is priced as a
    ''' skill with ID minus 100.
    ''' </summary>
    Dim prvItemID As Integer = -1
    Dim prvBreedID As Integer = 0
    Dim prvProfID As Integer = 0
    Dim prvIPLeft As Integer = INIT_AVAIL_IP
    Dim prvUseHandler As Boolean = False
    Dim prvTabPage As TabPage
    Dim prvHandler As EventHandler
    ''' <summary>
    ''' Spin-box value recorded when the box gains focus, compared when it loses focus.
    ''' </summary>
    Dim prvTrackValue As Integer
    Public Event doStatus(ByVal en As Integer)

    Public Sub New()

        InitializeComponent()
        ' Each modifier setter calls changed, so the total label is filled in before first
        ' display.
        Me.Implant = 0
        Me.Buff = 0
        Me.Other = 0
        Me.Perk = 0
        Me.Misc = 0
        SetScale()
    End Sub

    Public Property ItemName() As String
        Get
            Return prvItemName
        End Get
        Set(ByVal value As String)
            prvItemName = value
            lblName.Text = prvItemName
        End Set
    End Property

    Public Property ItemID() As Integer
        Get
            Return prvItemID
        End Get
        Set(ByVal value As Integer)
            prvItemID = value
        End Set
    End Property

    Public Property BaseValue() As Integer
        Get
            Return prvBaseValue
        End Get
        Set(ByVal value As Integer)
            prvBaseValue = value
            ' The spin-box range is rebuilt from the stored improvement, so a new base shifts the
            ' shown value. For example, base 5 to 7 with trickle-down 3 and improvement 4 moves
            ' the value from 12 to 14.
            updateMinMaxVal()
            changed()
        End Set
    End Property

    Public Property TrickleDown() As Integer
        Get
            Return prvTrickleDown
        End Get
        Set(ByVal value As Integer)
            prvTrickleDown = value
            updateMinMaxVal()
            changed()
        End Set
    End Property

    Public Property MaxImprove() As Integer
        Get
            Return prvMaxImprove
        End Get
        Set(ByVal value As Integer)
            prvMaxImprove = value
            updateMinMaxVal()
            changed()
        End Set
    End Property

    Public Property Improvement() As Integer
        Get
            Return prvIPTracker
        End Get
        Set(ByVal value As Integer)
            ' Only the stored improvement and the label change here; the spin box, its range and
            ' the last accepted improvement keep their values.
            prvIPTracker = value
            changed()
        End Set
    End Property

    Public Property Buff() As Integer
        Get
            ' The field text is converted to Integer on read, so non-numeric text raises a
            ' conversion error.
            Return nudBuff.Text
        End Get
        Set(ByVal value As Integer)
            ' Buff is written to both the spin field and the text box, but it is read back from
            ' the spin field only.
            nudBuff.Text = value
            txtBuff.Text = value
            changed()
        End Set
    End Property

    Public Property Implant() As Integer
        Get
            Return nudImplant.Text
        End Get
        Set(ByVal value As Integer)
            nudImplant.Text = value
            changed()
        End Set
    End Property

    Public Property Other() As Integer
        Get
            Return nudOther.Text
        End Get
        Set(ByVal value As Integer)
            nudOther.Text = value
            changed()
        End Set
    End Property

    Public Property Perk() As Integer
        Get
            Return nudPerk.Text
        End Get
        Set(ByVal value As Integer)
            nudPerk.Text = value
            changed()
        End Set
    End Property

    Public Property Misc() As Integer
        Get
            Return nudMisc.Text
        End Get
        Set(ByVal value As Integer)
            nudMisc.Text = value
            changed()
        End Set
    End Property

    Public ReadOnly Property Value() As String
        Get
            Return prvIPTracker + prvBaseValue + prvTrickleDown + CInt(nudBuff.Text) + CInt(nudImplant.Text) + CInt(nudOther.Text) + Me.Perk + CInt(nudMisc.Text)
        End Get
    End Property

    ''' <summary>
    ''' Same sum as Value but without the implant and other modifiers.
    ''' </summary>
    Public ReadOnly Property NakedValue() As String
        Get
            Return prvIPTracker + prvBaseValue + prvTrickleDown + CInt(nudBuff.Text) + Me.Perk + CInt(nudMisc.Text)
        End Get
    End Property

    Public ReadOnly Property LastValue() As String
        Get
            ' Same sum as Value but using the improvement from before the latest accepted change.
            Return prvLastIPTracker + prvBaseValue + prvTrickleDown + CInt(nudBuff.Text) + CInt(nudImplant.Text) + CInt(nudOther.Text) + Me.Perk + CInt(nudMisc.Text)
        End Get
    End Property

    Public ReadOnly Property Unbuffed() As Integer
        Get
            Return prvIPTracker + prvBaseValue + prvTrickleDown
        End Get
    End Property

    Public Property BreedID() As Integer
        Get
            Return prvBreedID
        End Get
        Set(ByVal value As Integer)
            prvBreedID = value
        End Set
    End Property

    Public Property ProfID() As Integer
        Get
            Return prvProfID
        End Get
        Set(ByVal value As Integer)
            prvProfID = value
        End Set
    End Property

    Public Property IPLeft() As Integer
        Get
            Return prvIPLeft
        End Get
        Set(ByVal value As Integer)
            prvIPLeft = value
        End Set
    End Property

    Public Property UseHandler() As Boolean
        Get
            Return prvUseHandler
        End Get
        Set(ByVal value As Boolean)
            prvUseHandler = value
        End Set
    End Property

    Public Property ControlTabPage() As TabPage
        Get
            Return prvTabPage
        End Get
        Set(ByVal value As TabPage)
            prvTabPage = value
        End Set
    End Property




    Public Property ChangeHandler() As EventHandler
        Get
            Return prvHandler
        End Get
        Set(ByVal value As EventHandler)
            prvHandler = value
        End Set
    End Property

    Private Sub nudBasicSkill_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudBasicSkill.Enter
        prvTrackValue = nudBasicSkill.Value
    End Sub

    Private Sub nudBasicSkill_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudBasicSkill.Leave
        ' If the box lost focus with a different value than it had on entry, the full change logic
        ' is run directly.
        If prvTrackValue <> nudBasicSkill.Value Then
            nudBasicSkill_ValueChanged(sender, e)
        End If
    End Sub

    Private Sub nudBasicSkill_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudBasicSkill.Click
        ' Selects the whole text so typing replaces the number.
        nudBasicSkill.Select(0, nudBasicSkill.Text.Length)
    End Sub

    Private Function checkIP(ByVal currentVal As Integer, ByVal newValue As Integer) As Boolean
        ' Lowering or keeping the value is always allowed; only a raise is priced.
        If newValue > currentVal Then
            Dim IPDiff, ucid As Integer
            If Me.ItemID < 100 Then
                ucid = Me.ItemID
                ' The cost of the step is the difference between the total costs of both levels.
                ' For example, totals of 40 and 25 give an IPDiff of 15, which passes only if
                ' IPLeft is at least 15.
                IPDiff = modSkills.calcTotalAttrCost(newValue, Me.BreedID, ucid) - modSkills.calcTotalAttrCost(currentVal, Me.BreedID, ucid)
            Else
                ucid = Me.ItemID - 100
                IPDiff = modSkills.calcTotalSkillCost(newValue, Me.ProfID, ucid) - modSkills.calcTotalSkillCost(currentVal, Me.ProfID, ucid)
            End If

            ' IPLeft is only compared here; nothing in this control lowers it after a spend.
            If IPDiff > Me.IPLeft Then
                Return False
            Else
                Return True
            End If
        Else
            Return True
        End If
    End Function

    Private Sub nudBasicSkill_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudBasicSkill.ValueChanged
        ' The improvement is whatever the box holds above base plus trickle-down.
        prvIPTracker = System.Convert.ToInt32(nudBasicSkill.Value - prvBaseValue - prvTrickleDown)
        If Not checkIP(prvLastIPTracker, prvIPTracker) Then
            prvIPTracker = prvLastIPTracker
            ' Putting the old value back raises ValueChanged again. That nested run sees no
            ' difference and passes, and the warning is shown after it finishes.
            nudBasicSkill.Value = prvIPTracker + prvBaseValue + prvTrickleDown
            MsgBox("Insufficient IP available.", vbOKOnly, "Warning")
        End If
        If Not IsNothing(modMain.fmMain.LoggingHandle) And Not (prvLastIPTracker = prvIPTracker) Then
            modMain.fmMain.LoggingHandle.LogIP(prvItemName, prvLastIPTracker, prvIPTracker)
        End If

        changed()
        If prvUseHandler Then
            prvHandler.Invoke(Me, e)
        End If
        modMain.hasChanges = True
        ' Updated last, so the check and the log above compare against the value from before this
        ' change.
        prvLastIPTracker = prvIPTracker
    End Sub

    Private Sub updateMinMaxVal()
        Dim curVal As Decimal = nudBasicSkill.Value
        Dim oldMin As Decimal = nudBasicSkill.Minimum
        Dim oldMax As Decimal = nudBasicSkill.Maximum
        ' The value to show is the stored improvement on top of base plus trickle-down, clamped
        ' into [minVal, valX] below. For example, base 5, trickle-down 3, MaxImprove 10 and
        ' improvement 15 give minVal 8, valX 18 and maxVal 23 clamped to 18.
        Dim maxVal As Decimal = prvIPTracker + prvBaseValue + prvTrickleDown
        Dim minVal As Decimal = prvBaseValue + prvTrickleDown
        Dim valX As Decimal = prvBaseValue + prvMaxImprove + prvTrickleDown

        If maxVal > valX Then
            maxVal = valX
        End If

        If maxVal < minVal Then
            maxVal = minVal
        End If

        ' The order of assignments keeps Value inside the current Minimum and Maximum at every
        ' step, since the spin box rejects a Value outside its range. Each Value assignment raises
        ' ValueChanged, so the IP check, logging and handler also run for the in-between values.
        If oldMin < minVal And oldMax < valX Then
            nudBasicSkill.Maximum = valX
            nudBasicSkill.Value = minVal
            nudBasicSkill.Minimum = minVal
            nudBasicSkill.Value = maxVal
        ElseIf oldMin > minVal And oldMax > valX Then
            nudBasicSkill.Minimum = minVal
            nudBasicSkill.Value = valX
            nudBasicSkill.Maximum = valX
            nudBasicSkill.Value = maxVal
        ElseIf oldMin < minVal And oldMax > valX Then
            nudBasicSkill.Value = minVal
            nudBasicSkill.Minimum = minVal
            nudBasicSkill.Maximum = valX
            nudBasicSkill.Value = maxVal
        ElseIf oldMin > minVal And oldMax < valX Then
            nudBasicSkill.Minimum = minVal
            nudBasicSkill.Maximum = valX
            nudBasicSkill.Value = maxVal
        Else
            nudBasicSkill.Minimum = minVal
            nudBasicSkill.Maximum = valX
            nudBasicSkill.Value = maxVal
        End If
    End Sub


    Public Sub changed()
        ' Same total as Value, shown in the label.
        lblValue.Text = prvIPTracker + prvBaseValue + prvTrickleDown + CInt(nudBuff.Text) + CInt(nudImplant.Text) + CInt(nudOther.Text) + Me.Perk + CInt(nudMisc.Text)
    End Sub

    Private Sub cmdMin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMin.Click
        ' Moving to the minimum drops the improvement to zero and so is never blocked by the IP
        ' check.
        nudBasicSkill.Value = nudBasicSkill.Minimum
    End Sub

    Private Sub cmdMax_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMax.Click
        ' Both figures are improvements above base plus trickle-down, matching what checkIP is
        ' given elsewhere.
        Dim maxAttr As Integer = nudBasicSkill.Maximum - prvBaseValue - prvTrickleDown
        Dim curSk As Integer = nudBasicSkill.Value - prvBaseValue - prvTrickleDown

        If Not checkIP(curSk, maxAttr) Then
            Dim add As Integer = 0
            ' When the full jump is too costly, the improvement grows one point at a time while
            ' the next point is still affordable. For example, with current 2 and points up to 5
            ' affordable, add ends at 3.
            Do While checkIP(curSk, curSk + add + 1)
                add += 1
            Loop
            add = curSk + add + prvBaseValue + prvTrickleDown
            ' The stepwise search is not bounded by the range, so the result is capped at the box
            ' maximum.
            If add > CInt(nudBasicSkill.Maximum) Then add = nudBasicSkill.Maximum
            nudBasicSkill.Value = add
        Else
            nudBasicSkill.Value = nudBasicSkill.Maximum
        End If
    End Sub

    Private Sub aoskillControl_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.MouseEnter
        ' The control itself and its two labels each report the item ID on enter and -1 on leave.
        RaiseEvent doStatus(prvItemID)
    End Sub

    Private Sub aoskillControl_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.MouseLeave
        RaiseEvent doStatus(-1)
    End Sub

    Private Sub lblName_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblName.MouseEnter
        RaiseEvent doStatus(prvItemID)
    End Sub

    Private Sub lblName_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblName.MouseLeave
        RaiseEvent doStatus(-1)
    End Sub

    Private Sub lblValue_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblValue.MouseEnter
        RaiseEvent doStatus(prvItemID)
    End Sub

    Private Sub lblValue_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblValue.MouseLeave
        RaiseEvent doStatus(-1)
    End Sub

    Private Sub SetScale()
        ' Widths scale by how much taller the control is than its minimum. For example, a height
        ' of 30 against a minimum of 20 makes each listed width 1.5 times its minimum.
        Dim sizeRatio As Double = Size.Height / MinimumSize.Height
        Me.Width = MinimumSize.Width * sizeRatio
        lblValue.Width = lblValue.MinimumSize.Width * sizeRatio
        nudBasicSkill.Width = nudBasicSkill.MinimumSize.Width * sizeRatio
        nudImplant.Width = nudImplant.MinimumSize.Width * sizeRatio
        txtBuff.Width = txtBuff.MinimumSize.Width * sizeRatio
        nudOther.Width = nudOther.MinimumSize.Width * sizeRatio
        nudPerk.Width = nudPerk.MinimumSize.Width * sizeRatio
        nudMisc.Width = nudMisc.MinimumSize.Width * sizeRatio
        cmdMin.Width = cmdMin.MinimumSize.Width * sizeRatio
        cmdMax.Width = cmdMax.MinimumSize.Width * sizeRatio
    End Sub
End Class
