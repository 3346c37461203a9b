''' <summary>
''' Each entry is a control placed on a tab page and also held in this list, so adding and removing
''' keep the page and the list in step.
''' </summary>
Public Class aosSkillAttrItemArray
    ' Declare a collection to hold the structures
    Inherits CollectionBase

    ' Define a method to add structures to the collection
    Public Function AddNewNUD(ByVal tp As TabPage, ByRef nm As String, ByVal id As Integer) As aosSkillAttrItem
        Dim newItem As New aosSkillAttrItem

        List.Add(newItem)
        tp.Controls.Add(newItem)
        newItem.ControlTabPage = tp
        newItem.Top = 4
        newItem.Left = 4
        newItem.Width = 648
        newItem.Height = 30
        ' This is set after List.Add, so Tag equals the item's index in the list. Remove only
        ' takes the last item, so the remaining tags stay correct.
        newItem.Tag = Me.Count - 1

        newItem.ItemName = nm
        newItem.ItemID = id

        Return newItem
    End Function

    ' Define a method to delete structures from the collection
    Public Sub Remove()
        ' Does nothing when the list is empty. Otherwise the control leaves its tab page before it
        ' leaves the list.
        If Count > 0 Then
            With Item(Count - 1)
                .ControlTabPage.Controls.Remove(Item(Me.Count - 1))
            End With
            List.RemoveAt(Count - 1)
        End If
    End Sub

    ' Return a reference to an item in the list using the Item property
    Default Public ReadOnly Property Item(ByVal Index As Integer) As aosSkillAttrItem
        Get
            Return CType(List(Index), aosSkillAttrItem)
        End Get
    End Property

End Class
