' Shows one cover image in its own window, owned by an import form whose cover, prev/next buttons
' and unch flag it reads and updates. LoadPic supplies the image. The toolbar then saves its
' original bytes, loads a replacement from a file or clears it. The previous/next buttons step
' through the owner's images.
Namespace belvinia
Friend Class frmShowPic
    Friend Cover As MemoryImage
    Private fName As String
    Private Sub frmShowPic_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

    End Sub

    Private Sub frmShowPic_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    Private Sub frmShowPic_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Caps the form at the working area of its current screen, so a large picture cannot push
        ' it past the taskbar or screen edges.
        Dim WorkingArea As Rectangle = Screen.GetWorkingArea(Me)
        Me.MaximumSize = WorkingArea.Size

        modMisc.CenterFrm(Me)
        ' Previous/next appear only when the owner shows its own buttons, because these clicks
        ' just forward to the owner's handlers.
        tPrev.Visible = fi.tPicPrev.Visible
        tNext.Visible = fi.tPicNext.Visible
    End Sub
    Public Sub LoadPic(ByVal img As MemoryImage, Optional ByVal pname As String = "")
        Cover = img
        PictureBox1.Image = img.Image
        fName = pname
    End Sub
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        If IsNothing(PictureBox1.Image) Then Return

        Dim dlg As New SaveFileDialog
        ' The filter follows the decoded format of the shown image, so a PNG offers only *.png,
        ' matching the bytes that are copied out unchanged.
        Dim ImageFmt As Imaging.ImageFormat = PictureBox1.Image.RawFormat
        Select Case ImageFmt.Guid
            Case Imaging.ImageFormat.Jpeg.Guid
                dlg.Filter = "JPEG (*.jpg)|*.jpg"
            Case Imaging.ImageFormat.Png.Guid
                dlg.Filter = "PNG (*.png)|*.png"
            Case Imaging.ImageFormat.Bmp.Guid
                dlg.Filter = "Bitmap (*.bmp)|*.bmp"
        End Select
        dlg.FileName = fName
        If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
            Using f As New IO.FileStream(dlg.FileName, IO.FileMode.Create, IO.FileAccess.Write)
            ' Rewinds before copying so the whole stream is written whatever its position, and
            ' again afterwards so later readers of Cover start at the beginning.
            Cover.MemoryStream.Seek(0, IO.SeekOrigin.Begin)
            Cover.MemoryStream.CopyTo(f)
            Cover.MemoryStream.Seek(0, IO.SeekOrigin.Begin)
            End Using
        End If
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        PictureBox1.Image = Nothing
        ' Clearing also empties the owner's cover, and sets unch to False just as loading a new
        ' file does.
        fi.Cover.Clear()
        fi.unch = False
    End Sub

    Private Sub PictureBox1_Click(sender As Object, e As System.EventArgs) Handles PictureBox1.Click

    End Sub
    ''' <summary>
    ''' Assumes the form was shown with a frmImport as Owner, since every access converts Owner to
    ''' that type.
    ''' </summary>
    Private ReadOnly Property fi As frmImport
        Get
            Return Owner
        End Get
    End Property
    Private Sub ToolStripButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        Dim dlg As New OpenFileDialog
        dlg.Filter = "Изображения (*.jpg;*.jpeg;*.png)|*.jpg;*.jpeg;*.png"

        With dlg
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                ' Loads into the existing Cover rather than replacing it, then reshows its image.
                Cover.Load(.FileName)
                PictureBox1.Image = Cover.Image
                fi.unch = False
            End If
        End With
    End Sub

    Private Sub PictureBox1_LoadCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs) Handles PictureBox1.LoadCompleted

    End Sub

    Private Sub PictureBox1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDoubleClick
        Me.Close()
    End Sub

    Private Sub PictureBox1_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.SizeChanged
        ' Recentres the window whenever the picture box resizes, so a new image keeps it centred.
        modMisc.CenterFrm(Me)
    End Sub

    Private Sub tPrev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tPrev.Click
        ' The owner does the stepping; its current cover is then read back and shown here.
        fi.tPicPrev_Click(sender, e)
        Cover = fi.Cover
        PictureBox1.Image = Cover.Image
    End Sub

    Private Sub tNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tNext.Click
        fi.tPicNext_Click(sender, e)
        Cover = fi.Cover
        PictureBox1.Image = Cover.Image
    End Sub
End Class
End Namespace
