' A CheckedListBox that flips an item's check state on a left click landing within the check-box
' width from the item's left edge, using the index last recorded by OnSelectedIndexChanged to
' decide.
Imports System
Imports System.Windows.Forms
Imports System.Drawing.Printing
Namespace belvinia
Friend Class CheckedListBoxmod
    Inherits CheckedListBox

    Public Sub New()
        MyBase.New()
    End Sub
    Private prevselindex As Integer = -1
    Protected Overrides Sub OnMouseClick(e As MouseEventArgs)
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            ' The toggle happens only when an item is selected and its index differs from
            ' prevselindex. Clicks to the right of SystemInformation.MenuCheckSize.Width are left
            ' to the base control.
            If (SelectedIndex >= 0) AndAlso (SelectedIndex <> prevselindex) Then
                If e.X < SystemInformation.MenuCheckSize.Width Then
                    SetItemChecked(SelectedIndex,
                                   Not GetItemChecked(SelectedIndex))
                End If
            End If
        End If
        MyBase.OnMouseClick(e)
    End Sub

    Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
        prevselindex = SelectedIndex
        MyBase.OnSelectedIndexChanged(e)
    End Sub

End Class
End Namespace
