''' <summary>
''' Keeps a typed list of stat rows and places each new row on a given tab page. Rows are looked up
''' by StatID. They are removed from the end, and Remove detaches each row from its page's controls
''' as it goes.
''' </summary>
Public Class aosDisplayItemArray
    Inherits CollectionBase

    Default Public ReadOnly Property Item(ByVal Index As Integer) As aosDisplayItem
        Get
            Return CType(List.Item(Index), aosDisplayItem)
        End Get
    End Property

    Public Function AddNewStat(ByVal TabPage As TabPage, ByRef StatName As String, ByRef StatValue As String, ByVal StatID As Integer, ByVal id As Integer) As aosDisplayItem

        Dim DisplayItemNew As New aosDisplayItem
        List.Add(DisplayItemNew)
        TabPage.Controls.Add(DisplayItemNew)
        DisplayItemNew.ControlTabPage = TabPage
        DisplayItemNew.Top = 2
        DisplayItemNew.Left = 6
        ' Count already includes the new row, so Tag becomes its list index: the first row gets 0
        ' and the third gets 2.
        DisplayItemNew.Tag = Count - 1
        DisplayItemNew.StatName = StatName
        DisplayItemNew.StatValue = StatValue
        DisplayItemNew.StatID = StatID
        DisplayItemNew.ItemID = id
        Return DisplayItemNew

    End Function

    ''' <summary>
    ''' Matches on StatID, not ItemID. The first match wins and -1 means none, so callers must check
    ''' before indexing.
    ''' </summary>
    Public Function findById(ByRef id As Integer) As Integer

        Dim ind As Integer

        For ind = 0 To List.Count - 1
            If DirectCast(List.Item(ind), aosDisplayItem).StatID = id Then
                Return ind
            End If
        Next
        Return -1

    End Function

    ''' <summary>
    ''' Only the last row is removed. The control leaves its tab page before the list entry goes,
    ''' while Item(Count - 1) still finds it.
    ''' </summary>
    Public Sub Remove()

        If Count > 0 Then
            Me.Item(Count - 1).ControlTabPage.Controls.Remove(Me.Item(Count - 1))
            List.RemoveAt(Count - 1)
        End If

    End Sub

End Class
