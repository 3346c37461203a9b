Public Class clsBuffListItem
    ' Private variables to hold property values
    Private prv_Name As String
    Private prv_AOID As Integer

    ' The constructor takes the item's id and name
    Sub New(ByVal aoid As Integer, ByRef name As String)
        prv_Name = name
        prv_AOID = aoid
    End Sub

    ' Define some read only properties to access the item's data
    Public ReadOnly Property Name() As String
        Get
            Return prv_Name
        End Get
    End Property

    Public ReadOnly Property AOID() As Int32
        Get
            Return prv_AOID
        End Get
    End Property

    ' Display the item's name
    Public Overrides Function ToString() As String
        ' Lists that show this item display its name.
        Return prv_Name
    End Function

    ''' <summary>
    ''' Adds this item's modifiers, scaled to its QL, into tmpMods.
    ''' </summary>
    Public Sub GetModifiers(ByRef tmpMods() As Integer)
        Dim btaType2 As String
        Dim btaType1 As String
        Dim intQL As Integer
        ' Get Item QL
        intQL = getQL(prv_AOID)
        ' Items with a QL of 0 or less leave tmpMods untouched.
        If intQL > 0 Then
            ' There Is a QL for this item
            ' Get Type2 Modifier
            btaType2 = getStrModifiersByType(prv_AOID, 2, True)
            btaType1 = getStrModifiersByType(prv_AOID, 2, True)
            ParseInterpolateAndAppend(prv_AOID, prv_AOID, btaType2, btaType1, intQL, tmpMods)
        End If
    End Sub

End Class
