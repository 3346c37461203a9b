''' <summary>
''' Wraps a display label for a list entry, keeps a QL beside it, and derives a Name from the text
''' after the label's colon. IEquatable equality compares only that Name, so lookups using this type
''' match entries whose labels share the part after the colon.
''' </summary>
Public Class clsOrgBenefitListItem
    Implements IEquatable(Of clsOrgBenefitListItem)
    ' Private variables to hold property values
    Private prv_Label As String
    Private prv_QL As Integer

    ' The constructor takes the item's label
    Sub New(ByRef label As String)
        prv_Label = label
        prv_QL = 0
    End Sub

    Public ReadOnly Property Label() As String
        Get
            Return prv_Label
        End Get
    End Property

    Public ReadOnly Property Name() As String
        Get
            ' A colon at position zero means the label carries no name, so an empty string is
            ' returned.
            If (prv_Label.IndexOf(":", StringComparison.Ordinal) = 0) Then
                Return ""
            Else
                ' Skips the colon and the one character after it. For "Benefit: Armor", IndexOf
                ' gives 7 and Substring(9) yields "Armor".
                Return prv_Label.Substring(prv_Label.IndexOf(":", StringComparison.Ordinal) + 2)
            End If
        End Get
    End Property

    ' Define some read/write properties to access the item's data
    Public Property QL() As Integer
        Get
            Return prv_QL
        End Get
        Set(ByVal value As Integer)
            prv_QL = value
        End Set
    End Property

    ' Display the item's label
    Public Overrides Function ToString() As String
        Return prv_Label
    End Function

    Public Overloads Function Equals(ByVal other As clsOrgBenefitListItem) As Boolean Implements IEquatable(Of clsOrgBenefitListItem).Equals
        ' The label prefix and QL are ignored, so "A: X" and "B: X" compare as equal.
        If (Me.Name = other.Name) Then
            Return True
        Else
            Return False
        End If
    End Function


End Class
