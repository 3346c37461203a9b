''' <summary>
''' Keeps a list of aosImplantItem controls and places each one on a form as it is created, stacking
''' rows by id (id 2 gives Top 16 + 64 = 80) and storing the list position in Tag. Remove takes only
''' the last item off its stored Window and the list, and does nothing when the list is empty.
''' </summary>
Public Class aosImplantItemArray
    Inherits CollectionBase

    Public Function AddNewImp(ByVal wnd As Form, ByVal id As Integer) As AOSkills.aosImplantItem
        Dim new_imai As New AOSkills.aosImplantItem()
        List.Add(new_imai)
        wnd.Controls.Add(new_imai)
        new_imai.Top = 16 + (id * 32)
        new_imai.Left = 88
        new_imai.Width = 742
        new_imai.Height = 24
        new_imai.ItemIdx = id
        new_imai.Tag = Count - 1
        new_imai.Window = wnd
        Return new_imai
    End Function

    Public Sub Remove()
        If Count > 0 Then
            Me.Item(Count - 1).Window.Controls.Remove(Me.Item(Count - 1))
            List.RemoveAt(Count - 1)
        End If
    End Sub
    Default Public ReadOnly Property Item(ByVal Index As Integer) As aosImplantItem
        Get
            Return DirectCast(List(Index), aosImplantItem)
        End Get
    End Property
End Class
