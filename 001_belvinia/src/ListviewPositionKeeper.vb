' Remembers and restores a ListView's scroll position and selection around changes to its items.
' Snap records the item objects from the top visible item to the end, and from the first selected
' item to the end. Restore scrolls to the first recorded top item still in the list, then selects
' the first surviving recorded selection item and scrolls it into view. Snap must run before
' Restore, and both ignore any exception.
Namespace belvinia
Public Class ListviewPositionKeeper
    Friend lw As ListView
    Private TopItmes As New List(Of ListViewItem)
    Private NextItems As New List(Of ListViewItem)

    Sub New(ByVal lw As ListView)
        Me.lw = lw
    End Sub

    Sub Snap()
        TopItmes.Clear()
        NextItems.Clear()
        If lw.Items.Count = 0 Then Exit Sub

        Dim n As Integer, i As Integer, i2 As Integer
        Try
            ' IndexOf returns -1 when there is no TopItem, which leaves the top list empty.
            n = lw.Items.IndexOf(lw.TopItem)
            If n >= 0 Then
                For i = n To lw.Items.Count - 1
                    TopItmes.Add(lw.Items(i))
                Next
            End If

            If lw.SelectedIndices.Count = 0 Then Exit Sub
            ' Only the first selected index is used; keeping every later item lets Restore fall
            ' back to the next surviving one if the selected item was removed.
            n = lw.SelectedIndices.Item(0)
            For i2 = n To lw.Items.Count - 1
                NextItems.Add(lw.Items(i2))
            Next
        Catch ex As Exception
        End Try

    End Sub

    Sub Restore()
        Try
            For Each lwitem In TopItmes
                ' ListViewItem keeps the default Equals, so only the same item instances match,
                ' not new items with equal text.
                If lw.Items.Contains(lwitem) Then
                    lw.TopItem = lwitem
                    Exit For
                End If
            Next

            For Each lwitem In NextItems
                If lw.Items.Contains(lwitem) Then
                    lwitem.Selected = True
                    lwitem.EnsureVisible()
                    Exit For
                End If
            Next

        Catch ex As Exception
        End Try
    End Sub
End Class
End Namespace
