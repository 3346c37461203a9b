''' <summary>
''' Shows one implant as a name label plus three checkboxes for the shiny, bright and faded
''' clusters, and lets the owner fill, clear and read them. setLabel fills a slot with a cluster
''' caption and a QL figure and enables it. clearAll resets the captions and disables every slot.
''' ShoppingStatus packs the three check states into a three-letter Y/N string and can restore them
''' from one. ItemIdx and ControlTabPage only hold values handed in by the owner so it can find the
''' control again.
''' </summary>
Public Class ihControl2
    ' the following properties have exactly the same names as in ihControl1
    ' they are used to identify/work with the control in the array
    ' but do not have to all be used

    Private prvItemIdx As Integer = -1          ' the tag of the control will help here

    Private prvTabPage As TabPage               ' the tab on which you will find the control

    Public Property ItemIdx() As Integer
        Get
            Return prvItemIdx
        End Get
        Set(ByVal Value As Integer)
            prvItemIdx = Value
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

    ''' <summary>
    ''' Goes through getShoppingStatus and setShoppingStatus, so a value read here can be written
    ''' back later to restore the same three checks.
    ''' </summary>
    Public Property ShoppingStatus() As String
        Get
            Return getShoppingStatus()
        End Get
        Set(ByVal Value As String)
            setShoppingStatus(Value)
        End Set
    End Property

    Public Property ImpName() As String
        Get
            Return lblName.Text
        End Get
        Set(ByVal Value As String)
            lblName.Text = Value
        End Set
    End Property

    Public ReadOnly Property ShinyCluster() As String
        Get
            Return chkShiny.Text
        End Get
    End Property

    Public ReadOnly Property BrightCluster() As String
        Get
            Return chkBright.Text
        End Get
    End Property

    Public ReadOnly Property FadedCluster() As String
        Get
            Return chkFaded.Text
        End Get
    End Property

    Private Function getShoppingStatus() As String
        ' Letters follow the order shiny, bright, faded; for example, only bright checked gives
        ' "NYN".
        Dim v As String = IIf(chkShiny.Checked, "Y", "N")
        v &= IIf(chkBright.Checked, "Y", "N")
        v &= IIf(chkFaded.Checked, "Y", "N")
        Return v
    End Function

    Private Sub setShoppingStatus(ByVal v As String)
        ' A string that is not exactly three characters long unchecks all three boxes rather than
        ' applying part of it.
        If v.Length <> 3 Then
            chkShiny.Checked = False
            chkBright.Checked = False
            chkFaded.Checked = False
            Exit Sub
        End If
        ' Only an uppercase Y checks a box; any other character, including a lowercase y, unchecks
        ' it.
        If v.Substring(0, 1) = "Y" Then
            chkShiny.Checked = True
        Else
            chkShiny.Checked = False
        End If
        If v.Substring(1, 1) = "Y" Then
            chkBright.Checked = True
        Else
            chkBright.Checked = False
        End If
        If v.Substring(2, 1) = "Y" Then
            chkFaded.Checked = True
        Else
            chkFaded.Checked = False
        End If
        Exit Sub
    End Sub

    ''' <summary>
    ''' Unlike clearOne, this also replaces the captions and disables the boxes, so each must be
    ''' refilled through setLabel before it can be ticked again.
    ''' </summary>
    Public Sub clearAll()
        chkShiny.Checked = False
        chkBright.Checked = False
        chkFaded.Checked = False
        chkShiny.Text = "<no cluster>"
        chkBright.Text = "<no cluster>"
        chkFaded.Text = "<no cluster>"
        chkShiny.Enabled = False
        chkBright.Enabled = False
        chkFaded.Enabled = False
    End Sub

    ''' <summary>
    ''' n is 1, 2 or 3 for shiny, bright or faded, and any other value changes nothing; the caption
    ''' and enabled state are left as they are.
    ''' </summary>
    Public Sub clearOne(ByVal n As Integer)
        If n = 1 Then
            chkShiny.Checked = False
        ElseIf n = 2 Then
            chkBright.Checked = False
        ElseIf n = 3 Then
            chkFaded.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' SEL_STRING is handled the same as "&lt;no cluster&gt;", which unchecks and disables the
    ''' slot. A real label also unchecks the box, but enables it and gets ql scaled by 0.86, 0.84 or
    ''' 0.82 for slots 1 to 3, rounded up, appended in brackets; for example, ql 125 in slot 1 gives
    ''' 107.5, shown as "(108)".
    ''' </summary>
    Public Sub setLabel(ByVal n As Integer, ByVal l As String, ByVal ql As Integer)
        If l = SEL_STRING Then l = "<no cluster>"
        If n = 1 Then
            If l = "<no cluster>" Then
                chkShiny.Checked = False
                chkShiny.Enabled = False
            Else
                chkShiny.Checked = False
                chkShiny.Enabled = True
                l &= " (" & Math.Ceiling(ql * 0.86) & ")"
            End If
            chkShiny.Text = l
        ElseIf n = 2 Then
            If l = "<no cluster>" Then
                chkBright.Checked = False
                chkBright.Enabled = False
            Else
                chkBright.Checked = False
                chkBright.Enabled = True
                l &= " (" & Math.Ceiling(ql * 0.84) & ")"
            End If
            chkBright.Text = l
        ElseIf n = 3 Then
            If l = "<no cluster>" Then
                chkFaded.Checked = False
                chkFaded.Enabled = False
            Else
                chkFaded.Checked = False
                chkFaded.Enabled = True
                l &= " (" & Math.Ceiling(ql * 0.82) & ")"
            End If
            chkFaded.Text = l
        End If
    End Sub

End Class
