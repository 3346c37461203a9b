''' <summary>
''' Keeps a list of ihControl1 rows and stacks each new row on the given tab page. Row height is 24
''' pixels scaled by the parent's DPI, and the gap between rows is 8 pixels, starting from a top of
''' 32. At 96 DPI, id 2 lands at 32 + 2 × 32 = 96. Remove takes off only the last row, from both the
''' page and the list.
''' </summary>
Public Class impArray
    Inherits CollectionBase
    Public Function AddNewImp(ByVal tp As TabPage, ByVal id As Integer) As ihControl1
        Dim itm As New ihControl1
        List.Add(itm)
        tp.Controls.Add(itm)
        itm.ControlTabPage = tp

        ' this function uses your DPI settings to set proper size and location
        Dim dpix As Integer
        Using gr As Graphics = tp.Parent.CreateGraphics()
            dpix = gr.DpiX()
        End Using
        Const DPI96 As Integer = 96
        ' dimensions are calculated for 96 dpi and then rescaled if need be
        Const HTDF = 24
        Dim ht As Double = CInt(HTDF * (dpix / DPI96))
        Const OFST = 8
        Const TOPSTART = 32
        itm.Top = TOPSTART + (id * (ht + OFST))
        itm.Left = 88
        itm.Width = 680
        itm.Height = ht
        itm.ItemIdx = id
        ' Tag holds the row's position in the list, while ItemIdx holds the caller's id, and the
        ' two can differ.
        itm.Tag = Count - 1
        Return itm
    End Function

    Public Sub Remove()
        If Count > 0 Then
            Me(Count - 1).ControlTabPage.Controls.Remove(Me(Count - 1))
            List.RemoveAt(Count - 1)
        End If
    End Sub

    Default Public ReadOnly Property Item(ByVal Index As Integer) As ihControl1
        Get
            Return CType(List.Item(Index), ihControl1)
        End Get
    End Property

End Class
