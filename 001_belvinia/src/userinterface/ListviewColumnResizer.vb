' Keeps a ListView's columns filling its usable width. When the user drags a column edge, the next
' column absorbs the difference. When the list is resized, a short timer gathers the burst of size
' events and then, if Auto is on, scales every column by one ratio. ColSkip stops the drag handler
' from reacting to widths this class sets, and RedrawLib marks a resize still owed.
Namespace belvinia.userinterface
Public Class ListviewColumnResizer
    Private WithEvents ReDrawTimer As New Timer() With {.Interval = 66, .Enabled = False}
    Private RedrawLib As Boolean
    Private RedrawStat As Boolean = False
    Friend Target As ListView
    Private ColSkip As Boolean = False

    Public Sub New(ByRef Listview As ListView)
        Target = Listview
        AddHandler Target.ColumnWidthChanging, AddressOf ListView_ColumnWidthChanging
        AddHandler Target.SizeChanged, AddressOf ListView_SizeChanged
    End Sub

    Private Sub ListView1_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnWidthChangedEventArgs)
    End Sub

    Private Sub ListView_ColumnWidthChanging(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnWidthChangingEventArgs)
        If ColSkip Then Return
        ColSkip = True
        Dim colcount As Integer = Target.Columns.Count - 1
        ' Usable width is the list width less a vertical scrollbar and 6 pixels, and a drag
        ' leaving under 80 of it is cancelled, e.g. Width 500 and a 17-pixel scrollbar give 477,
        ' so widths above 397 are refused.
        Dim newsize As Integer = Target.Width - SystemInformation.VerticalScrollBarWidth - 6
        If e.NewWidth > (newsize - 80) Then
            e.Cancel = True
        End If
        If e.ColumnIndex < Target.Columns.Count - 1 Then
            Target.BeginUpdate()
            ' Subtracts every column but the next one, the dragged one at its new width unless
            ' cancelled, and gives the rest to the next column: with 100, 150, 200 and 477 usable,
            ' dragging the first to 120 makes the second 157.
            For col = 0 To colcount
                If col <> e.ColumnIndex + 1 Then
                    newsize = newsize - If(col = e.ColumnIndex AndAlso Not e.Cancel, e.NewWidth, Target.Columns(col).Width)
                End If
            Next
            Target.Columns(e.ColumnIndex + 1).Width = newsize
            Target.EndUpdate()
        Else
            ' The last column has no right neighbour to absorb the change, so its edge cannot be
            ' dragged.
            e.Cancel = True
        End If
        ColSkip = False
    End Sub

    Private Sub ListView_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If RedrawLib And ReDrawTimer.Enabled Then Return
        RedrawLib = True
        ReDrawTimer.Enabled = True
    End Sub

    Private Sub ReDrawTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReDrawTimer.Tick
        ReDrawTimer.Enabled = False
        ReDrawTimer.Stop()
        ' With Auto off, RedrawLib stays True, so turning Auto on later still performs the owed
        ' resize.
        If Auto Then Resize()
    End Sub

    Dim _Auto As Boolean = True
    Public Property Auto As Boolean
        Get
            Return _Auto
        End Get
        Set(value As Boolean)
            If _Auto <> value Then
                _Auto = value
                If Auto Then Resize()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Resize columns
    ''' </summary>
    Public Sub Resize(Optional ByVal Force As Boolean = False)
        ' Scales each column by usable width over total width, e.g. 100 and 200 into 450 gives
        ' ratio 1.5 and widths 150 and 300. The total width must be nonzero.
        If RedrawLib Or Force = True Then
            Dim TotalWidth As Integer
            Dim lvw As Integer = Target.Width - SystemInformation.VerticalScrollBarWidth - 6
            For Each CH As ColumnHeader In Target.Columns
                TotalWidth += CH.Width
            Next
            ColSkip = True
            Dim ColRatio As Single = lvw / TotalWidth
            Target.BeginUpdate()
            For Each CH As ColumnHeader In Target.Columns
                CH.Width = CH.Width * ColRatio
            Next
            Target.EndUpdate()
            ColSkip = False
            RedrawLib = False
        End If
        ReDrawTimer.Enabled = False
    End Sub

End Class
End Namespace
