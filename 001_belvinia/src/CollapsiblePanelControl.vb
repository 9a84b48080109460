Namespace belvinia
''' <summary>
''' Panel with a rounded header strip. Clicking the header toggles Collapsed, which shrinks the
''' control to the header and hides MainPanel.
''' </summary>
Class CollapsiblePanelControl
    Public Property bordercolor As Color = Color.FromKnownColor(KnownColor.ControlDarkDark)
    Dim rr As Integer = 9 'круглота
    Dim hh As Integer = 24 'высо заголовка
    Private _Collapsed As Boolean = False
    Dim StoredAnchors As New Dictionary(Of Control, AnchorStyles)
    Public Property MainPanel As Panel = Nothing
    Public Event CollapsedChanged(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>
    ''' Height to restore on expand. It is saved when collapsing or set through FullHeight.
    ''' </summary>
    Dim fullh As Integer
    Dim _HeaderText As String = "123"
    Public Property PanelBackColor As Color = Color.FromKnownColor(KnownColor.Control)
    Dim HeaderBrush As Drawing2D.LinearGradientBrush
    Dim FooterBrush As Drawing2D.LinearGradientBrush
    ' Initial creation of the CollapsiblePanelControl
    Public Sub New()
        ' This control (panel) draws its own background
        ' so the BackgroundColor is not applied so no use setting it
        InitializeComponent()

        ' This control does a deal of drawing so this helps to avoid flicker
        Me.ResizeRedraw = True
        ' Applies ResizeRedraw so every resize repaints the whole control, since the rounded
        ' outline depends on the size.
        Me.UpdateStyles()
    End Sub

    Public Property RoundRadius As Integer
        Get
            Return rr
        End Get
        Set(value As Integer)
            rr = value
        End Set
    End Property

    Public Property HeaderHeight As Integer
        Get
            Return hh
        End Get
        Set(value As Integer)
            ' Values outside 1..99 are ignored and the previous height is kept.
            If value > 0 AndAlso value < 100 Then hh = value
        End Set
    End Property

    Public Property Collapsed As Boolean
        Get
            Return _Collapsed
        End Get
        Set
            If Value = _Collapsed Then Exit Property
            _Collapsed = Value
            If Value Then
                ' Must be read before Height is changed, or expanding would restore the collapsed
                ' height.
                fullh = Height
                ' One extra row keeps the header's bottom line at y = hh inside the client area,
                ' e.g. hh 24 gives Height 25.
                Height = hh + 1
                If MainPanel IsNot Nothing Then
                    MainPanel.Visible = False
                End If
            Else
                ' If no full height was ever stored (fullh 0), expanding falls back to the header
                ' height.
                If fullh < hh Then fullh = hh
                Height = fullh
                If MainPanel IsNot Nothing Then MainPanel.Visible = True
            End If
            Invalidate()
            ' Raised only on a real change, after Height and MainPanel visibility are updated.
            RaiseEvent CollapsedChanged(Me, New EventArgs)
        End Set
    End Property

    Protected Overrides Sub OnResize(eventargs As EventArgs)
        MyBase.OnResize(eventargs)
        If Collapsed Then
            ' Keeps a collapsed panel at header size even when anchoring or docking tries to
            ' resize it.
            Height = hh + 1
        Else
            If MainPanel IsNot Nothing Then
                ' MainPanel stops 1 pixel short of the right edge for the border, and rr pixels
                ' above the bottom for the rounded corners.
                MainPanel.Width = Width - MainPanel.Left - 1
                MainPanel.Height = Height - MainPanel.Top - rr
            End If
        End If
    End Sub

    Public Property FullHeight As Integer
        Get
            Return fullh
        End Get
        Set(value As Integer)
            fullh = value
            ' While collapsed the value is only stored and is applied on the next expand.
            If Collapsed = False Then Height = fullh
        End Set
    End Property

    ' Toggles Collapsed property if header clicked
    Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
        ' Header clicks are consumed here. Only clicks below the header reach the base MouseUp.
        If e.Y < hh Then
            Collapsed = Not Collapsed
        Else
            MyBase.OnMouseUp(e)
        End If
    End Sub

    ' A public property for the header, forces redraw as the
    ' title changes when set
    Public Property HeaderText As String
        Get
            Return _HeaderText
        End Get
        Set(value As String)
            _HeaderText = value
            Me.Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        ' --------------------------------------------------------------
        ' This part draws the background so that the panel rounds at the
        ' corners
        ' --------------------------------------------------------------
        Dim rc As Rectangle = Me.ClientRectangle
        Dim g As Graphics = e.Graphics
        ' --------------------------------------------------------------
        ' Draw the background including an elliptical rounded rectangle
        ' --------------------------------------------------------------
        Dim p As Pen = New Pen(bordercolor, 1)
        ' Let the elliptical arc span out from the corners
        Dim rcTopLeft As Rectangle = New Rectangle(rc.Left, rc.Top, RoundRadius * 2, RoundRadius * 2)
        ' rc.Right is exclusive, so arcs are placed against the last visible column, Right - 1.
        Dim rcTopRight As Rectangle = New Rectangle(rc.Right - 1 - (RoundRadius * 2), rc.Top, RoundRadius * 2, RoundRadius * 2)
        Dim backgroundPath As Drawing2D.GraphicsPath = New Drawing2D.GraphicsPath()
        If Collapsed Then
            ' When collapsed, the arcs are squeezed to the header height so the two half-ellipses
            ' form the whole outline.
            rcTopLeft.Height = hh
            rcTopRight.Height = hh
            ' The following forces the path to draw the ellipse from the bottom
            ' up so that pointy curve gives the app a nice "kick" when collapsing.
            backgroundPath.AddArc(rcTopLeft, 90, 180)
            backgroundPath.AddArc(rcTopRight, 270, 180)
            backgroundPath.CloseFigure()
        Else
            ' Normal full height panel display so draw as normal from the top left
            backgroundPath.AddArc(rcTopLeft, 180, 90)
            backgroundPath.AddArc(rcTopRight, 270, 90)
            backgroundPath.AddLine(rc.Right - 1, rc.Top + (RoundRadius * 2), rc.Right - 1, rc.Top + hh)
            backgroundPath.AddLine(rc.Right - 1, rc.Top + hh, rc.Left, rc.Top + hh)
        End If

        Dim hf As Font, sz As SizeF
        ' Both brushes are built on the first paint and reused, the footer brush being rebuilt when
        ' PanelBackColor changes. Their gradient spans rows 0..hh as they were at that time.
        If FooterBrush IsNot Nothing AndAlso FooterBrush.LinearColors(0).ToArgb() <> PanelBackColor.ToArgb() Then
            FooterBrush.Dispose()
            FooterBrush = Nothing
        End If
        If HeaderBrush Is Nothing Then HeaderBrush = New Drawing2D.LinearGradientBrush(New Point(rc.Left, rc.Top), New Point(rc.Left, rc.Top + hh),
                                                                  Color.FromKnownColor(KnownColor.ControlLightLight),
                                                                  Color.FromKnownColor(KnownColor.ControlLight))
        If FooterBrush Is Nothing Then FooterBrush = New Drawing2D.LinearGradientBrush(New Point(rc.Left, rc.Top), New Point(rc.Left, rc.Top + hh),
                                                                       PanelBackColor,
                                                                       Color.FromKnownColor(KnownColor.ControlLight))
        g.FillPath(HeaderBrush, backgroundPath)

        ' Reset the path so that it defines the main panel body path.
        Dim headerPath As Drawing2D.GraphicsPath = backgroundPath
        backgroundPath = New Drawing2D.GraphicsPath()
        ' Only the two bottom corner arcs, closed into one figure.
        backgroundPath.AddArc(New Rectangle(rc.Right - 1 - (rr * 2), rc.Bottom - 1 - (rr * 2), RoundRadius * 2, RoundRadius * 2), 0, 90) ' Bottom Right
        backgroundPath.AddArc(New Rectangle(rc.Left, rc.Bottom - 1 - (rr * 2), RoundRadius * 2, RoundRadius * 2), 90, 90) ' Bottom Left
        backgroundPath.CloseFigure()
        ' Draw the background to the graphics provided in the event    
        g.FillPath(FooterBrush, backgroundPath)
        ' Draw the border
        ' Apply "soft edges" to the frame border
        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        ' Close the path as the background and draw it
        If Collapsed = False Then
            Dim pathBorder As Drawing2D.GraphicsPath = New Drawing2D.GraphicsPath()
            pathBorder.AddArc(rcTopLeft, 180, 90)
            pathBorder.AddArc(rcTopRight, 270, 90)
            pathBorder.AddArc(New Rectangle(rc.Right - 1 - (rr * 2), rc.Bottom - 1 - (rr * 2), RoundRadius * 2, RoundRadius * 2), 0, 90) ' Bottom Right
            pathBorder.AddArc(New Rectangle(rc.Left, rc.Bottom - 1 - (rr * 2), RoundRadius * 2, RoundRadius * 2), 90, 90) ' Bottom Left
            pathBorder.CloseFigure()
            g.DrawPath(p, pathBorder)
            pathBorder.Dispose()
        Else
            g.DrawPath(p, headerPath)
        End If
        p.Dispose()
        headerPath.Dispose()
        backgroundPath.Dispose()

        ' Now draw a little header image in the top left of the title
        If ImageList1 IsNot Nothing Then
            ' Image 1 is shown while collapsed, 0 while expanded. y = (2*rr - 6) / 2, e.g. rr 9
            ' gives 6.
            g.DrawImage(ImageList1.Images(IIf(Collapsed = True, 1, 0)), RoundRadius + 1, CInt(((RoundRadius * 2) - 6) / 2))
        End If

        hf = Me.Font
        sz = g.MeasureString(HeaderText, hf)
        ' Centres the title between x = rr+14 and Width-rr, e.g. Width 200, rr 9: x = 23 + 84 -
        ' textWidth/2. It is also centred vertically in the header.
        g.DrawString(HeaderText, hf, Brushes.Black, New PointF((RoundRadius + 14) + (((rc.Right - rc.Left - (RoundRadius * 2) - 14) / 2) - (sz.Width / 2)), (hh - sz.Height) / 2), StringFormat.GenericDefault)
        MyBase.OnPaint(e)

    End Sub
End Class
End Namespace
