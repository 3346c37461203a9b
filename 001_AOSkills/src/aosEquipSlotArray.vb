''' <summary>
''' A typed list of equipment slots: AddNew builds a slot from a 1-based page and slot and appends
''' it, while Remove drops the last entry from the list only.
''' </summary>
Friend Class aosEquipSlotArray
    Inherits CollectionBase

    Default Public ReadOnly Property Item(ByVal Index As Integer) As aosEquipSlot
        Get
            Return CType(List.Item(Index), aosEquipSlot)
        End Get
    End Property

    Public Function AddNew(ByVal page As Integer, ByVal slot As Integer) As aosEquipSlot

        Dim eiNew As New aosEquipSlot(page, slot)
        List.Add(eiNew)
        AddNew = eiNew

    End Function

    Public Sub Remove()

        If Count > 0 Then
            List.RemoveAt(Count - 1)
        End If

    End Sub

End Class
