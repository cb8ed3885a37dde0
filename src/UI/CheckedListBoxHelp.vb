Namespace UI
  Public Class CheckedListBoxHelp

#Region "Move selected item up"

    Public Shared Sub MoveSelectedItemUp(ByVal clb As CheckedListBox)
      Dim i As Integer = clb.SelectedIndex
      If i > 0 Then ' We can only move up if selected index greater than 0
        ' Checked state belongs to the index, not the item, so it is read before the move and set
        ' again at the new index.
        Dim c As Boolean = clb.GetItemChecked(i)
        clb.Items.Insert(i - 1, clb.SelectedItem) ' Insert item before index
        ' The insert pushed the original down by one, so it now sits at i + 1.
        clb.Items.RemoveAt(i + 1)
        clb.SelectedIndex = i - 1 ' Reselect item
        clb.SetItemChecked(clb.SelectedIndex, c)
      End If
    End Sub

#End Region

#Region "Move selected item down"

    Public Shared Sub MoveSelectedItemDown(ByVal clb As CheckedListBox)
      Dim i As Integer = clb.SelectedIndex
      If i >= 0 AndAlso i < clb.Items.Count - 1 Then ' We can only move down if an item is selected and its index is lower than items.count - 1
        Dim c As Boolean = clb.GetItemChecked(i)
        ' Example: A,B,C moving A (i = 0) becomes A,B,A,C after the insert, then B,A,C after
        ' removing index 0.
        clb.Items.Insert(i + 2, clb.SelectedItem) ' Insert item after index
        clb.Items.RemoveAt(i)
        clb.SelectedIndex = i + 1 ' Reselect item
        clb.SetItemChecked(clb.SelectedIndex, c)
      End If
    End Sub

#End Region

#Region "Remove selected item"
    Public Shared Sub RemoveSelection(ByVal clb As CheckedListBox)
      Dim index As Integer = clb.SelectedIndex
      clb.Items.Remove(clb.SelectedItem)
      ' The next item takes over the removed index. If the last item was removed, the new last is
      ' selected. An empty list is left with no selection.
      If clb.Items.Count > index Then
        clb.SelectedIndex = index
      ElseIf clb.Items.Count > 0 Then
        clb.SelectedIndex = clb.Items.Count - 1
      End If
    End Sub
#End Region

  End Class
End Namespace
