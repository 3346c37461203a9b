''' <summary>
''' A buff read from data, plus a Selected flag that the user can change. Every other value is fixed
''' at construction.
''' </summary>
Public Class clsBuff
    ' Private variables to hold property values
    Private prv_BuffAOID As Int32
    Private prv_BuffName As String
    Private prv_BuffProf As Int32
    Private prv_BuffSelf As Boolean
    Private prv_IsSelected As Boolean
    Private prv_IsFPAble As Boolean

    ' The constructor takes the buff's id, name, profession and flags
    Sub New(ByVal aoid As Integer, ByRef name As String, ByVal prof As Integer, ByVal self As Integer, ByVal fpable As Integer)
        prv_BuffAOID = aoid
        prv_BuffName = name
        prv_BuffProf = prof
        ' Any nonzero value counts as true, so both 1 and 2 become True. The same applies to
        ' fpable.
        prv_BuffSelf = (self <> 0)
        ' New buffs always start unselected.
        prv_IsSelected = False
        prv_IsFPAble = (fpable <> 0)
    End Sub

    ' Define some read only properties to access the buff's data
    Public ReadOnly Property AOID() As Int32
        Get
            Return prv_BuffAOID
        End Get
    End Property

    Public ReadOnly Property Name() As String
        Get
            Return prv_BuffName
        End Get
    End Property

    Public ReadOnly Property Prof() As Integer
        Get
            Return prv_BuffProf
        End Get
    End Property

    Public ReadOnly Property IsSelf() As Boolean
        Get
            Return prv_BuffSelf
        End Get
    End Property

    Public ReadOnly Property IsFPAble() As Boolean
        Get
            Return prv_IsFPAble
        End Get
    End Property

    ' Define Read/Write properties to change the buff's data
    Public Property Selected() As Boolean
        Get
            Selected = prv_IsSelected
        End Get
        Set(ByVal Value As Boolean)
            prv_IsSelected = Value
        End Set
    End Property

End Class

''' <summary>
''' The list only grows at the end and Remove only drops the last entry.
''' </summary>
Class clsBuffArray
    Inherits CollectionBase
    ' Declare a collection to hold the structures
    ' Define a method to add structures to the collection
    Public Function AddNew(ByVal aoid As Int32, ByRef name As String, ByVal prof As Integer, ByVal target As Integer, ByVal fpable As Integer) As clsBuff
        ' The value passed as target becomes the buff's self flag.
        Dim newBuff As New clsBuff(aoid, name, prof, target, fpable)

        List.Add(newBuff)
        Return newBuff
    End Function

    ' Define a method to delete structures from the collection
    Public Sub Remove()
        If Count > 0 Then
            List.RemoveAt(Count - 1)
        End If
    End Sub

    ' Return a reference to an item in the list using the Item property
    Default ReadOnly Property Item(ByVal Index As Integer) As clsBuff
        Get
            Item = CType(List(Index), clsBuff)
        End Get
    End Property

    ''' <summary>
    ''' A linear scan that returns the first buff with a matching AOID, so later duplicates are
    ''' never found. Returns Nothing when there is no match.
    ''' </summary>
    Public Function Find(ByVal aoid As Integer) As clsBuff
        Dim tmpBuff As clsBuff
        Find = Nothing
        For Each tmpBuff In Me
            If tmpBuff.AOID = aoid Then
                Find = tmpBuff
                Exit For
            End If
        Next
    End Function
End Class
