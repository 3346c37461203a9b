''' <summary>
''' Holds the aosPerkCheckbox controls of one perk chain in chain order, tagged with an ID string
''' that the checkbox handler reads to pick its point check ("SL", "AI", or none for any other
''' value). AddNewCHK builds a checkbox linked to this collection, puts it on the tab page at a
''' fixed position, records its list position in Tag, and sets its name and ID, which builds its
''' tooltip. Remove takes only the last checkbox off its tab page and the list, and does nothing
''' when the list is empty.
''' </summary>
Friend Class aosPerkCheckboxArray
    Inherits CollectionBase

    Private prvID As String
    Private prvTabPage As TabPage

    Public Sub New(ByRef id As String, ByRef tp As TabPage)
        prvID = id
        prvTabPage = tp
    End Sub
    Public Function AddNewCHK(ByVal tp As TabPage, ByRef nm As String, ByVal id As Integer, ByRef perk_listbox As ListBox, ByRef perk_array As PerkArray) As aosPerkCheckbox
        Dim new_aocb As New aosPerkCheckbox(perk_listbox, perk_array, Me)
        List.Add(new_aocb)
        tp.Controls.Add(new_aocb)
        new_aocb.ControlTabPage = tp
        new_aocb.Top = 28
        new_aocb.Left = 200
        new_aocb.Width = 336
        new_aocb.Height = 24
        new_aocb.Tag = Count - 1
        new_aocb.ItemName = nm
        new_aocb.ItemID = id
        Return new_aocb
    End Function
    Public Sub Remove()
        If Count > 0 Then
            Me.Item(Count - 1).ControlTabPage.Controls.Remove(Me.Item(Count - 1))
            List.RemoveAt(Count - 1)
        End If
    End Sub
    Default Public ReadOnly Property Item(ByVal Index As Integer) As aosPerkCheckbox
        Get
            Return DirectCast(List(Index), aosPerkCheckbox)
        End Get
    End Property

    ReadOnly Property ID() As String
        Get
            Return prvID
        End Get
    End Property
    ReadOnly Property TabPage() As TabPage
        Get
            Return prvTabPage
        End Get
    End Property
End Class
