' Shows help text in a borderless popup next to a rectangle on an owner form, with a rounded
' outline and an arrow on its left side. ShowHlp fills the rich text box with a header and the
' text, and the box's TextChanged handler resizes the box and the form. ShowHlp then pulls the
' form back inside the working area, clips it to its shape and shows it. ArrowArea is shared:
' CheckBounds may move it, and both CutOut and the Paint-time DrawOutline trace their path from
' it, so CheckBounds must run before CutOut. A timer hides the caret again after each interaction,
' and losing focus disposes the popup.
Imports System.Drawing.Drawing2D

Namespace belvinia
Friend Class frmhlppopup

    Const CS_DROPSHADOW = &H20000

    Dim ArrowArea As Rectangle

    Protected Overrides ReadOnly Property CreateParams As System.Windows.Forms.CreateParams
        Get
            ' Windows versions from major version 5 onward get the drop-shadow class style ORed
            ' in; older versions get the base parameters unchanged.
            If Environment.OSVersion.Version.Major >= 5 Then
                Dim cp As CreateParams = MyBase.CreateParams
                cp.ClassStyle = cp.ClassStyle Or CS_DROPSHADOW
                Return cp
            Else
                Return MyBase.CreateParams
            End If
        End Get
    End Property

    Private Sub frmhlppopup_Deactivate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        ' Focus is handed back to the owner before the popup disposes itself.
        If Owner IsNot Nothing Then Owner.Activate()
        Me.Dispose()
    End Sub

    Private Sub CutOut()
        Dim GP As New GraphicsPath
        Dim CornerSize As Integer
        Dim Client As Rectangle

        ' The region extends 7 px past the text box's right and bottom edges, one pixel beyond the
        ' outline's rectangle, so the stroke is not clipped.
        Client = New Drawing.Rectangle(0, 0, rHelpText.Bounds.Right + 7, rHelpText.Bounds.Bottom + 7)

        CornerSize = 14

        GP.AddArc((Client.Width - CornerSize), Client.X, CornerSize, CornerSize, 270, 90)
        GP.AddArc(Client.Width - CornerSize - 4, Client.Height - CornerSize - 4, CornerSize + 4, CornerSize + 4, 0, 90)
        GP.AddArc(ArrowArea.Right, Client.Height - CornerSize, CornerSize, CornerSize, 90, 90)
        ' These two lines form the arrow, with its tip at x = 0 level with ArrowArea's middle. For
        ' example, Y 10 and Height 20 put the tip at (0, 20).
        GP.AddLine(ArrowArea.Right, ArrowArea.Bottom, Client.X, ArrowArea.Y + (ArrowArea.Height \ 2))
        GP.AddLine(Client.X, ArrowArea.Y + (ArrowArea.Height \ 2), ArrowArea.Right, ArrowArea.Y)
        GP.AddArc(ArrowArea.Right, Client.X, CornerSize, CornerSize, 180, 90)
        GP.CloseFigure()

        Me.Region = New Region(GP)
    End Sub

    Private Sub DrawOutline()
        Dim g As Graphics
        Dim P As Pen
        Dim CornerSize As Integer
        Dim GP As GraphicsPath
        Dim Client As Rectangle

        CornerSize = 14

        ' This rectangle starts at x = 1 and is one pixel smaller than CutOut's, so the drawn path
        ' sits just inside the clipped region.
        Client = New Drawing.Rectangle(1, 0, rHelpText.Bounds.Right + 1 + 5, rHelpText.Bounds.Bottom + 6 + (1 - 1))

        GP = New GraphicsPath

        GP.AddArc(Client.Width - CornerSize, Client.Y, CornerSize, CornerSize, 270, 90)
        GP.AddArc(Client.Width - CornerSize, Client.Height - CornerSize, CornerSize, CornerSize, 0, 90)
        GP.AddArc(ArrowArea.Right, Client.Height - CornerSize, CornerSize, CornerSize, 90, 90)
        ' The arrow ends are inset by 1 px from CutOut's, keeping the stroke inside the region.
        GP.AddLine(ArrowArea.Right, ArrowArea.Bottom - 1, Client.X, ArrowArea.Y + (ArrowArea.Height \ 2))
        GP.AddLine(Client.X, ArrowArea.Y + (ArrowArea.Height \ 2), ArrowArea.Right, ArrowArea.Y + 1)
        GP.AddArc(ArrowArea.Right, Client.Y, CornerSize, CornerSize, 180, 90)
        GP.CloseFigure()

        ' Drawing goes through CreateGraphics rather than the Paint event's Graphics.
        g = Me.CreateGraphics
        g.SmoothingMode = SmoothingMode.AntiAlias
        P = New Pen(Brushes.Black, 1.2)
        g.DrawPath(P, GP)

    End Sub

    Private Sub CheckBounds()
        ' make sure we're not drawing off the screen
        Dim WorkingArea As Rectangle
        Dim FormRight, FormBottom As Integer
        WorkingArea = Screen.GetWorkingArea(Me)
        ' For example, Left 1000 and a text right edge of 343 give 1350. Against a working area
        ' whose right edge is 1280, the form moves 70 px left.
        FormRight = Me.Left + rHelpText.Bounds.Right + 8 - 1
        FormBottom = Me.Top + rHelpText.Bounds.Bottom + 8 - 1

        If FormRight > WorkingArea.Right Then
            Me.Left = Me.Left - (FormRight - WorkingArea.Right)
        End If

        If FormBottom > WorkingArea.Bottom Then
            ' When the form moves up by the overflow, ArrowArea moves down by the same amount, so
            ' the arrow still points at the same screen spot. An overflow of 30 gives Top - 30 and
            ' ArrowArea.Y + 30.
            ArrowArea.Y = ArrowArea.Y + (FormBottom - WorkingArea.Bottom)
            Me.Top = Me.Top - (FormBottom - WorkingArea.Bottom)
        End If

    End Sub

    Private Sub rHelpText_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rHelpText.VScroll, rHelpText.MouseDown, rHelpText.KeyUp, rHelpText.SelectionChanged
        ' Scrolling, clicks, key releases and selection changes can show the caret again, so the
        ' timer hides it once more.
        hctmr.Start()
    End Sub

    Private Sub RichTextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rHelpText.TextChanged
        ' The box takes its preferred size within MaximumSize plus 4 px, and the form adds an 8 px
        ' margin on the right and bottom.
        rHelpText.Size = rHelpText.GetPreferredSize(rHelpText.MaximumSize) + New Size(4, 4)
        Me.Width = rHelpText.Left + rHelpText.Width + 8
        Me.Height = rHelpText.Top + rHelpText.Height + 8
        Pinvoke.HideCaret(rHelpText.Handle)
    End Sub

    Friend Sub ShowHlp(ByRef OwnForm As Form, ByVal Region As Rectangle, ByVal HelpTitle As String, ByVal HelpString As String)
        Owner = OwnForm
        Me.BackColor = Drawing.Color.FromKnownColor(KnownColor.Window)
        ' The popup's left edge sits at the target's right edge, 8 px above its top.
        Me.Location = New Point(Region.Right, Region.Top - 8)
        Try
            rHelpText.Rtf = HelpString
        Catch ex As Exception
            ' Text that is not valid RTF is shown as plain text.
            rHelpText.Text = HelpString
        End Try
        ' Inserting at position 0 puts the rtInfo snippet, a space and the optional bold title
        ' ahead of the help text.
        rHelpText.Select(0, 0)
        rHelpText.SelectedRtf = My.Resources.rtInfo
        rHelpText.SelectedText = " "
        If Not String.IsNullOrEmpty(HelpTitle) Then
            rHelpText.SelectionFont = New Font("Microsoft Sans Serif", 11, FontStyle.Bold)
            rHelpText.SelectionColor = Color.DarkBlue
            rHelpText.SelectedText = HelpTitle & vbCrLf
        End If
        ' Setting the text has already resized the form through TextChanged, so CheckBounds sees
        ' the final size.
        CheckBounds()
        CutOut()
        Pinvoke.HideCaret(rHelpText.Handle)
        Me.Show(OwnForm)

    End Sub

    Private Sub frmhlppopup_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        DrawOutline()
    End Sub

    Private Sub frmhlppopup_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        Pinvoke.HideCaret(rHelpText.Handle)
        hctmr.Start()
    End Sub

    Private WithEvents hctmr As New Windows.Forms.Timer
    Private Sub HideCaret(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles hctmr.Tick
        hctmr.Stop()
        ' The text box is checked before use because the tick may arrive after it is gone.
        If rHelpText IsNot Nothing Then Pinvoke.HideCaret(rHelpText.Handle)
    End Sub

    Private Sub frmhlppopup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub
End Class
End Namespace
