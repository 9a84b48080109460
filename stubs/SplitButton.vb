' Stand-in for the outside control wyDay.Controls.SplitButton, which the forms name
' belvinia.wyDay.Controls.SplitButton (its source was compiled into the program). Written from
' BelviNia's callers only: a Button whose right edge, while ShowSplit is on, is a split part that
' drops down SplitMenuStrip; a click elsewhere is a plain Click.
Namespace belvinia.wyDay.Controls

    Public Class SplitButton
        Inherits Button

        Private Const SplitWidth As Integer = 16
        Private splitPressed As Boolean

        Private _showSplit As Boolean
        ''' <summary>Whether the split part is shown; setting a SplitMenuStrip turns it on.</summary>
        Public Property ShowSplit As Boolean
            Get
                Return _showSplit
            End Get
            Set(value As Boolean)
                _showSplit = value
                Invalidate()
            End Set
        End Property

        Private _splitMenuStrip As ContextMenuStrip
        Public Property SplitMenuStrip As ContextMenuStrip
            Get
                Return _splitMenuStrip
            End Get
            Set(value As ContextMenuStrip)
                _splitMenuStrip = value
                ShowSplit = value IsNot Nothing
            End Set
        End Property

        Private ReadOnly Property SplitRect As Rectangle
            Get
                Return New Rectangle(Width - SplitWidth, 0, SplitWidth, Height)
            End Get
        End Property

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            splitPressed = ShowSplit AndAlso _splitMenuStrip IsNot Nothing AndAlso e.Button = MouseButtons.Left AndAlso SplitRect.Contains(e.Location)
            If splitPressed Then
                Focus()
                _splitMenuStrip.Show(Me, New Point(0, Height))
                Return
            End If
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            If splitPressed Then
                splitPressed = False
                Return
            End If
            MyBase.OnMouseUp(e)
        End Sub

        Protected Overrides Sub OnClick(e As EventArgs)
            If splitPressed Then Return
            MyBase.OnClick(e)
        End Sub

        Protected Overrides Sub OnPaint(pevent As PaintEventArgs)
            MyBase.OnPaint(pevent)
            If Not ShowSplit Then Return
            Dim r = SplitRect
            Dim c = If(Enabled, ForeColor, SystemColors.GrayText)
            Using p As New Pen(SystemColors.ControlDark)
                pevent.Graphics.DrawLine(p, r.Left, r.Top + 4, r.Left, r.Bottom - 5)
            End Using
            Dim mx = r.Left + r.Width \ 2, my = r.Top + r.Height \ 2
            Using b As New SolidBrush(c)
                pevent.Graphics.FillPolygon(b, {New Point(mx - 4, my - 2), New Point(mx + 4, my - 2), New Point(mx, my + 2)})
            End Using
        End Sub
    End Class

End Namespace
