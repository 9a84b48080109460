' Turns a toolstrip button into a horizontal volume slider drawn as a wedge that rises from left
' to right. A left mouse press sets Volume from the click's position within ContentRectangle and
' starts sliding. Moves with the left button held keep updating Volume, and any mouse release ends
' sliding. The Volume setter clamps the value, then raises VolumeChanged and repaints only when
' the value actually changes. OnBoundsChanged rebuilds the outline path that OnPaint draws, and
' OnPaint also fills a partial wedge for the current level.
Imports System.Drawing.Drawing2D

Namespace belvinia.userinterface

    Friend Class VolumeToolstripItem
        Inherits ToolStripButton

        Private VolPath As GraphicsPath

        ''' <summary>
        ''' Size in pixels of the corner arcs. Both MyPath and FillPath use it, so the fill lines up
        ''' with the outline.
        ''' </summary>
        Private rRad As Integer = 7


#Region "Volume"

        Private _vol As Single
        Friend Property Volume() As Single
            Get
                Return _vol
            End Get
            Set(Value As Single)
                ' NaN fails both range comparisons and so reaches the third branch, where it
                ' becomes 0.
                If Value > 1 Then
                    Value = 1
                ElseIf Value < 0 Then
                    Value = 0
                ElseIf Single.IsNaN(Value) Then
                    Value = 0
                End If

                ' Assigning the current value raises no event. Because _vol starts at 0, the
                ' constructor's Volume = 1 does raise VolumeChanged.
                If _vol <> Value Then
                    _vol = Value
                    RaiseEvent VolumeChanged()
                    Invalidate()
                End If
            End Set
        End Property

        Friend Event VolumeChanged()

#End Region


        Friend Slide As Boolean = False

        Protected Overrides Sub OnMouseDown(mea As MouseEventArgs)
            If mea.Button = Windows.Forms.MouseButtons.Left Then
                Dim X As Integer = mea.Location.X - ContentRectangle.Left
                If X < 0 Then X = 0
                If X > ContentRectangle.Width Then X = ContentRectangle.Width

                ' For a width of 100, a click 25 pixels from the left gives 0.25. With a width of
                ' 0, the division is 0/0, which yields NaN, and the setter turns that into 0.
                Volume = X / ContentRectangle.Width
                Slide = True
            End If
        End Sub

        Protected Overrides Sub OnMouseMove(mea As MouseEventArgs)
            If Slide And mea.Button = Windows.Forms.MouseButtons.Left Then
                Dim X As Integer = mea.Location.X - ContentRectangle.Left
                If X < 0 Then X = 0
                If X > ContentRectangle.Width Then X = ContentRectangle.Width

                Volume = X / ContentRectangle.Width
            End If
        End Sub

        ''' <summary>
        ''' Any button release ends sliding, not just the left button.
        ''' </summary>
        Protected Overrides Sub OnMouseUp(mea As MouseEventArgs)
            Slide = False
        End Sub

        Sub New()
            AutoSize = False
            Size = New Size(100, 32)

            Volume = 1
        End Sub

        Protected Overrides Sub OnBoundsChanged()
            MyBase.OnBoundsChanged()
            VolPath = MyPath(ContentRectangle, rRad)
        End Sub

        Protected Overrides Sub OnPaint(e As System.Windows.Forms.PaintEventArgs)
            Dim g As Graphics = e.Graphics
            Dim r As Rectangle = ContentRectangle
            g.SmoothingMode = SmoothingMode.AntiAlias

            Dim p As New Pen(Brushes.Gray, 1)
            ' FillPath can return VolPath itself when the volume is above 0.98. The fill is
            ' therefore disposed only when it is a new path, because disposing VolPath would break
            ' later paints.
            If Volume > 0.001 Then
                Dim bgrd As New LinearGradientBrush(r, Color.LightGreen, Color.OrangeRed, 0)
                Dim fp As GraphicsPath = FillPath(r, rRad, Volume)
                g.FillPath(bgrd, fp)
                If fp IsNot VolPath Then fp.Dispose()
                bgrd.Dispose()
            End If
            g.DrawPath(p, VolPath)
            p.Dispose()

            ' The "0%" format multiplies by 100 and rounds, so 0.254 is shown as "25%".
            Dim vs As String = Volume.ToString("0%")
            Dim f As New Font(Font.Name, 8)
            Dim sizeF As SizeF = g.MeasureString(vs, f)
            Dim loc As New PointF
            ' Centres the text horizontally and places it one pixel above the content's bottom
            ' edge.
            loc.X = r.Location.X + (r.Width / 2) - (sizeF.Width / 2)
            loc.Y = r.Bottom - sizeF.Height - 1
            g.DrawString(vs, f, Brushes.Black, loc)
            f.Dispose()

            If Image IsNot Nothing Then
                g.DrawImage(Image, New Point(r.X, 1))
            End If
        End Sub

        ''' <summary>
        ''' Builds a bottom-left arc, a line up to the top-right corner, a top-right arc, a line
        ''' down the right side, and a bottom-right arc. Closing the figure then joins the end back
        ''' along the bottom, which gives the wedge outline.
        ''' </summary>
        Private Function MyPath(r As Rectangle, rRadius As Integer) As GraphicsPath
            Dim Path As New GraphicsPath()
            Dim rad As Integer = rRadius

            Path.AddArc(r.Left, r.Bottom - rad, rad, rad, 90, 150)
            Path.AddLine(Path.GetLastPoint, New PointF(r.Right - rad, r.Top))
            Path.AddArc(Path.GetLastPoint.X, Path.GetLastPoint.Y, rad, rad, 270, 90)
            Path.AddLine(Path.GetLastPoint, New PointF(r.Right, r.Bottom - rad))
            Path.AddArc(Path.GetLastPoint.X - rad, Path.GetLastPoint.Y, rad, rad, 0, 90)

            Path.CloseFigure()
            Path.FillMode = FillMode.Winding

            Return Path
        End Function

        ''' <summary>
        ''' The top edge of the fill follows the outline's slope. For example, take a rectangle at x
        ''' 0..100 and y 0..32 with rad 7 and Value 0.5. That gives locX = 50 and locY = 32 - 12.5 -
        ''' 7 = 12.5, and the tweak lowers locY to 11.5. The result is a triangle from the left arc,
        ''' up to (50, 11.5), and down to (50, 32).
        ''' </summary>
        Private Function FillPath(r As Rectangle, rRadius As Integer, ByVal Value As Single) As GraphicsPath
            ' Above 0.98 the full outline is reused, so a near-full fill matches the drawn border
            ' exactly.
            If Value > 0.98 Then Return VolPath '<-explicit tweak

            Dim Path As New GraphicsPath()
            Dim rad As Integer = rRadius

            Dim locX As Single = r.Left + (r.Width * Value)
            Dim locY As Single = r.Bottom - ((r.Height - rad) * Value) - rad
            If Value > 0.333 Then
                locY -= 1 '<-explicit tweak
            End If

            Path.AddArc(r.Left, r.Bottom - rad, rad, rad, 90, 150)
            Path.AddLine(Path.GetLastPoint, New PointF(locX, locY))
            Path.AddLine(Path.GetLastPoint, New PointF(locX, r.Bottom))

            Path.CloseFigure()
            Return Path
        End Function
    End Class

End Namespace
