''' <summary>
''' Moves the selected items of a list view by drag and drop. The list's InsertionMark shows the
''' drop place: before or after the item under the pointer.
''' </summary>
Public Module MdlDragDrop

    Public Sub LV_ItemDrag(sender As Object)
        Dim lv As ListView = sender
        lv.DoDragDrop(lv.SelectedItems, DragDropEffects.Move)
    End Sub

    Public Sub LV_DragEnter(e As DragEventArgs)
        If e.Data.GetDataPresent(GetType(ListView.SelectedListViewItemCollection)) Then e.Effect = DragDropEffects.Move
    End Sub

    Public Sub LV_DragOver(sender As Object, e As DragEventArgs)
        Dim lv As ListView = sender
        Dim pt As Point = lv.PointToClient(New Point(e.X, e.Y))
        Dim lvi As ListViewItem = lv.GetItemAt(pt.X, pt.Y)
        If lvi Is Nothing Then
            lv.InsertionMark.Index = -1
            Exit Sub
        End If
        ' The lower half of an item puts the mark after it.
        Dim r As Rectangle = lvi.Bounds
        lv.InsertionMark.AppearsAfterItem = pt.Y > r.Top + r.Height \ 2
        lv.InsertionMark.Index = lvi.Index
        lvi.EnsureVisible()
    End Sub

    Public Sub LV_DragLeave(sender As Object)
        CType(sender, ListView).InsertionMark.Index = -1
    End Sub

    ''' <summary>
    ''' Moves the dragged items, in their order, to the marked place. Without a mark nothing changes.
    ''' </summary>
    Public Sub LV_DragDrop(sender As Object, e As DragEventArgs)
        Dim lv As ListView = sender
        Dim Target As Integer = lv.InsertionMark.Index
        If Target < 0 Then Exit Sub
        If lv.InsertionMark.AppearsAfterItem Then Target += 1
        Dim Moved As New List(Of ListViewItem)
        For Each lvi As ListViewItem In e.Data.GetData(GetType(ListView.SelectedListViewItemCollection))
            Moved.Add(lvi)
        Next
        lv.BeginUpdate()
        For Each lvi In Moved
            If lvi.Index < Target Then Target -= 1
            lvi.Remove()
        Next
        For Each lvi In Moved
            lv.Items.Insert(Target, lvi)
            Target += 1
        Next
        lv.EndUpdate()
        lv.InsertionMark.Index = -1
    End Sub
End Module
