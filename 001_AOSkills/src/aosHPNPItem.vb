' A control that shows one stat as a base value plus buff, implant, other, perk and misc modifiers
' held in child fields, with their sum shown in lblValue. Setting the base or any modifier through
' its property writes the field text, recomputes the total and, when UseHandler is True, invokes
' ChangeHandler with the control as sender. Value adds every part, while NakedValue leaves out
' implant and other. The constructor zeroes the modifiers and then widens the control and its
' fields to match its height.
Partial Public Class aosHPNPItem
    Private prvBaseValue As Integer = 0
    Private prvItemName As String = "Name"
    Private prvItemID As Integer = -1
    Private prvHandler As EventHandler
    Private prvTabPage As TabPage
    Private prvUseHandler As Boolean = False
    Private prvTrackValue As Long

    Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Default Values
        Me.Implant = 0
        Me.Buff = 0
        Me.Other = 0
        Me.Perk = 0
        Me.Misc = 0

        SetScale()
    End Sub

    Public ReadOnly Property Value As String
        Get
            ' The modifier fields are parsed from their text with CInt, which throws if a field
            ' holds non-numeric text; the numeric sum is then returned as a string.
            Return prvBaseValue + nudBuff.Value + CInt(nudImplant.Text) + CInt(nudOther.Text) + CInt(nudPerk.Text) + CInt(nudMisc.Text)
        End Get
    End Property

    Public ReadOnly Property NakedValue As String
        Get
            ' For example, base 100, buff 5, implant 20, other 3, perk 10 and misc 0 gives Value
            ' 138 but NakedValue 115.
            Return prvBaseValue + nudBuff.Value + CInt(nudPerk.Text) + CInt(nudMisc.Text)
        End Get
    End Property

    Public Property UseHandler() As Boolean
        Get
            Return prvUseHandler
        End Get
        Set(ByVal value As Boolean)
            prvUseHandler = value
        End Set
    End Property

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
            changed()
        End Set
    End Property

    Public Property Buff() As Long
        Get
            Return Me.nudBuff.Text
        End Get
        Set(value As Long)

            ' The buff is written to both nudBuff and txtBuff, but the getter and the totals read
            ' only nudBuff.
            Me.nudBuff.Text = value
            Me.txtBuff.Text = value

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

    Private Sub changed()
        lblValue.Text = CStr(prvBaseValue + nudBuff.Value + CInt(nudImplant.Text) + CInt(nudOther.Text) + CInt(nudPerk.Text) + CInt(nudMisc.Text))
        ' The handler gets Nothing as its EventArgs, and ChangeHandler must be assigned before
        ' UseHandler is set to True.
        If prvUseHandler Then prvHandler.Invoke(Me, Nothing)
    End Sub

    Private Sub SetScale()
        ' For example, a height of 60 against a minimum height of 40 gives a scale of 1.5, so a
        ' minimum width of 200 becomes 300.
        Dim scale As Double = Me.Size.Height / Me.MinimumSize.Height

        Me.Width = Me.MinimumSize.Width * scale
        Me.lblValue.Width = Me.lblValue.MinimumSize.Width * scale
        Me.nudImplant.Width = Me.nudImplant.MinimumSize.Width * scale
        Me.txtBuff.Width = Me.txtBuff.MinimumSize.Width * scale
        Me.nudOther.Width = Me.nudOther.MinimumSize.Width * scale
        Me.nudPerk.Width = Me.nudPerk.MinimumSize.Width * scale
        Me.nudMisc.Width = Me.nudMisc.MinimumSize.Width * scale

    End Sub

End Class
