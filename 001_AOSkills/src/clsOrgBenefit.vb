''' <summary>
''' MinQL and MaxQL are not set by the constructor. They stay 0 until assigned.
''' </summary>
Public Class clsOrgBenefit
    ' Private variables to hold property values
    Private prv_BenefitAOID As Int32
    Private prv_BenefitName As String
    Private prv_BenefitMinQL As Int32
    Private prv_BenefitMaxQL As Int32
    Private prv_BenefitQL As Int32
    Private prv_BenefitType As String


    ' The constructor takes the benefit's id, name, QL and type
    Sub New(ByVal aoid As Integer, ByRef name As String, ByVal ql As Integer, ByRef type As String)
        prv_BenefitAOID = aoid
        prv_BenefitName = name
        prv_BenefitQL = ql
        prv_BenefitType = type

    End Sub

    ' Define some read only properties to access the benefit's data
    Public ReadOnly Property AOID() As Int32
        Get
            Return prv_BenefitAOID
        End Get
    End Property

    Public ReadOnly Property Name() As String
        Get
            Return prv_BenefitName
        End Get
    End Property

    ''' <summary>
    ''' This is writable, unlike the other properties, so the range can be filled in after
    ''' construction.
    ''' </summary>
    Public Property MinQL() As Int32
        Get
            Return prv_BenefitMinQL
        End Get
        Set(ByVal value As Int32)
            prv_BenefitMinQL = value
        End Set
    End Property

    Public Property MaxQL() As Int32
        Get
            Return prv_BenefitMaxQL
        End Get
        Set(ByVal value As Int32)
            prv_BenefitMaxQL = value
        End Set
    End Property

    Public ReadOnly Property QL() As Int32
        Get
            Return prv_BenefitQL
        End Get
    End Property

    Public ReadOnly Property Type() As String
        Get
            Return prv_BenefitType
        End Get
    End Property

End Class

''' <summary>
''' The list only grows at the end and Remove only drops the last entry.
''' </summary>
Class clsOrgBenefitArray
    Inherits CollectionBase
    ' Declare a collection to hold the structures
    ' Define a method to add structures to the collection
    Public Function AddNew(ByVal aoid As Integer, ByRef name As String, ByVal ql As Integer, ByRef type As String) As clsOrgBenefit
        Dim leCloser As New clsOrgBenefit(aoid, name, ql, type)

        List.Add(leCloser)
        Return leCloser
    End Function

    ' Define a method to delete structures from the collection
    Public Sub Remove()
        ' Does nothing when the list is empty.
        If Count > 0 Then
            List.RemoveAt(Count - 1)
        End If
    End Sub

    ' Return a reference to an item in the list using the Item property
    Default ReadOnly Property Item(ByVal Index As Integer) As clsOrgBenefit
        Get
            ' An index outside 0 to Count-1 throws, because the underlying list does not return
            ' Nothing.
            Item = CType(List(Index), clsOrgBenefit)
        End Get
    End Property
End Class
