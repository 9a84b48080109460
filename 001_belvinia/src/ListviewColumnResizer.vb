' Keeps a ListView's columns filling its visible width. The constructor hooks the control's
' ColumnWidthChanging and SizeChanged events. A resize only arms a 66 ms timer, so a burst of
' SizeChanged events produces one pass, and the timer tick calls Resize when Auto is on. Resize
' scales every column by the ratio of available width to the current total. Dragging a column edge
' gives the difference to the next column, and dragging the last column is refused. ColSkip stops
' the drag handler from reacting to widths that this class sets itself.
Imports System.Windows.Forms

Namespace belvinia
Public Class ListviewColumnResizer
    Sub New(ByRef Listview As ListView)
        Target = Listview
        AddHandler Target.ColumnWidthChanging, AddressOf ListView_ColumnWidthChanging
        AddHandler Target.SizeChanged, AddressOf ListView_SizeChanged
    End Sub

    Private WithEvents ReDrawTimer As New Timer With {.Interval = 66, .Enabled = False}
    Private RedrawLib As Boolean, RedrawStat As Boolean = False, ColSkip As Boolean = False
    Friend Target As ListView

    Private Sub ListView1_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnWidthChangedEventArgs)
    End Sub

    Private Sub ListView_ColumnWidthChanging(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnWidthChangingEventArgs)
        If ColSkip Then Exit Sub
        ColSkip = True

        Dim cc As Integer = Target.Columns.Count
        ' Available width is the control width minus the vertical scrollbar and a fixed 6 px.
        Dim CurWidth = Target.Width - SystemInformation.VerticalScrollBarWidth - 6
        ' A drag is refused if it would leave less than 80 px for the other columns.
        If e.NewWidth > CurWidth - 80 Then
            e.Cancel = True
        End If
        If e.ColumnIndex < Target.Columns.Count - 1 Then
            Target.BeginUpdate()
            ' Every column except the one to the right of the dragged one is subtracted. If the
            ' drag was cancelled, the dragged column's old width is subtracted instead of
            ' NewWidth. Example: 400 px available, column 0 dragged to 150 and column 2 at 100
            ' gives column 1 a width of 400-150-100 = 150.
            For i As Integer = 0 To cc - 1
                If i = e.ColumnIndex AndAlso Not e.Cancel Then
                    CurWidth -= e.NewWidth
                ElseIf i <> e.ColumnIndex + 1 Then
                    CurWidth -= Target.Columns.Item(i).Width
                End If
            Next
            Target.Columns(e.ColumnIndex + 1).Width = CurWidth
            Target.EndUpdate()
        Else
            e.Cancel = True
        End If
        ColSkip = False
    End Sub

    Private Sub ListView_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' While a resize is already pending, further size changes add nothing; the running timer
        ' covers them.
        If RedrawLib And ReDrawTimer.Enabled Then Exit Sub
        RedrawLib = True
        ReDrawTimer.Enabled = True
    End Sub

    Private Sub ReDrawTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReDrawTimer.Tick
        ReDrawTimer.Enabled = False
        ReDrawTimer.Stop()
        ' RedrawLib is still true here, so Resize does the scaling without Force.
        If Auto Then Resize()
    End Sub

    Private _Auto As Boolean = True
    Public Property Auto() As Boolean
        Get
            Return _Auto
        End Get
        Set(ByVal value As Boolean)
            If _Auto <> value Then
                _Auto = value
                ' Turning Auto on scales right away only when a size change is still pending,
                ' because Force is left False.
                If Auto Then Resize()
            End If
        End Set
    End Property
    Public Sub Resize(Optional ByVal Force As Boolean = False)
        If RedrawLib Or Force Then
            Dim sum As Integer
            Dim newsum As Integer = Target.Width - SystemInformation.VerticalScrollBarWidth - 6
            For Each Column As ColumnHeader In Target.Columns
                sum += Column.Width
            Next
            ' Setting Width below raises ColumnWidthChanging, so the drag handler is muted for the
            ' loop.
            ColSkip = True
            ' Example: columns summing to 300 with 450 px available give a ratio of 1.5, so a 100
            ' px column becomes 150.
            Dim Ratio As Single = newsum / sum
            Target.BeginUpdate()
            For Each Column As ColumnHeader In Target.Columns
                Column.Width = CSng(Column.Width * Ratio)
            Next
            Target.EndUpdate()
            ColSkip = False
            RedrawLib = False
        End If
        ' Stops any pending tick, so a manual Resize also cancels the timer's later pass.
        ReDrawTimer.Enabled = False
    End Sub
End Class
End Namespace
