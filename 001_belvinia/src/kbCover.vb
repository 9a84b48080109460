' Supplies the program's cover and thumbnail images. DefCover builds the default cover once, from
' default.jpg in the application folder or, failing that, from an embedded resource read by
' ExtractResource. CreateThumb resizes an image according to the Images settings and encodes it
' through SaveJpg. The SaveJpg overloads share one JPEG path: the filename overload opens a file
' and passes the stream to the stream overload, which uses GetEncoder when a quality level is
' given.
Imports System.IO
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Windows.Forms

Namespace belvinia
Module kbCover
    Private _defcover As MemoryImage
    ''' <summary>
    ''' Lazily built and cached in _defcover, so later calls return the same instance without
    ''' touching the disk.
    ''' </summary>
    Public ReadOnly Property DefCover() As MemoryImage
        Get
            If _defcover Is Nothing Then
                _defcover = New MemoryImage
                ' A missing file and a file that fails to load both fall back to the embedded
                ' logo.
                If File.Exists(Path.Combine(kbDataFolder.appPath, "default.jpg")) Then
                    Try
                        _defcover.LoadFile(Path.Combine(kbDataFolder.appPath, "default.jpg"))
                    Catch ex As Exception
                        loadembeddedcover()
                    End Try
                Else
                    loadembeddedcover()
                End If
            End If
            Return _defcover
        End Get
    End Property

    Private Sub loadembeddedcover()
        _defcover.Load(ExtractResource("belvinia.logo_480_bright.jpg"))
    End Sub

    Public Function ExtractResource(ByVal filename As String) As Byte()
        Dim executingAssembly As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Using resFilestream As Stream = executingAssembly.GetManifestResourceStream(filename)
            ' A resource name that is not in the assembly yields Nothing instead of an exception.
            If resFilestream Is Nothing Then Return Nothing
            ' The buffer is sized to the whole stream, so the resource is returned as one byte
            ' array.
            Dim buffer(resFilestream.Length - 1) As Byte
            resFilestream.Read(buffer, 0, buffer.Length)
            Return buffer
        End Using
    End Function

    ''' <summary>
    ''' Creates thumbnail from image
    ''' </summary>
    ''' <param name="img">Image</param>
    ''' <returns>thumbnail memoryimage</returns>
    Public Function CreateThumb(img As Image) As MemoryImage
        Dim Bimg As New Bitmap(img)
        ' The "(Оригинал)" setting skips resizing and only re-encodes at the configured quality.
        If SettingsContainer.Settings.Images.thumbSize = "(Оригинал)" Then
            Dim memstream As New MemoryStream()
            SaveJpg(Bimg, memstream, SettingsContainer.Settings.Images.thumbQuality)
            Bimg.Dispose()
            Return New MemoryImage(memstream)
        End If
        Dim W As Integer, H As Integer
        Dim d As String()
        ' The size setting is read as "WxH" and the split ignores case, so "160x120" and "160X120"
        ' both give W=160, H=120. A malformed value falls back to 120x120.
        Try
            d = Split(SettingsContainer.Settings.Images.thumbSize, "x", 2, CompareMethod.Text)
            W = CInt(d(0))
            H = CInt(d(1))
        Catch ex As Exception
            W = 120
            H = 120
        End Try
        ' In shrink-only mode, an image that already fits inside W by H is re-encoded unscaled.
        ' The check uses the requested size before the 2048 clamp below.
        If SettingsContainer.Settings.Images.thumbShrinkOnly Then
            If W >= img.Size.Width And H >= img.Size.Height Then
                Dim memstream As New MemoryStream()
                SaveJpg(Bimg, memstream, SettingsContainer.Settings.Images.thumbQuality)
                Bimg.Dispose()
                Return New MemoryImage(memstream)
            End If
        End If
        If W > 2048 Then W = 2048
        If H > 2048 Then H = 2048
        Dim w1 As Integer, h1 As Integer
        ' Aspect mode first fits the width and then fits the height if needed. For example,
        ' 800x600 into 120x120 gives h1 = 600/(800/120) = 90, so the result is 120x90. For
        ' 600x800, the width fit gives h1 = 160, which is above 120, so w1 = 600/(800/120) = 90
        ' and h1 = 120. The results are rounded to integers on assignment.
        If SettingsContainer.Settings.Images.thumbAspect Then
            w1 = Bimg.Width
            h1 = Bimg.Height
            h1 = h1 / (w1 / W)
            w1 = W
            If h1 > H Then
                w1 = Bimg.Width
                h1 = Bimg.Height
                w1 = w1 / (h1 / H)
                h1 = H
            End If
        Else
            w1 = W
            h1 = H
        End If
        Dim bmp As New Bitmap(w1, h1)
        Dim g As Graphics
        g = Graphics.FromImage(bmp)
        ' Bicubic interpolation is used to draw the whole source onto the target size, which
        ' stretches the image when aspect mode is off.
        g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
        g.DrawImage(Bimg, New Rectangle(0, 0, w1, h1), New Rectangle(0, 0, Bimg.Width, Bimg.Height), GraphicsUnit.Pixel)
        g.Dispose()
        Bimg.Dispose()
        Dim thumbstream As New MemoryStream()
        SaveJpg(bmp, thumbstream, SettingsContainer.Settings.Images.thumbQuality)
        bmp.Dispose()
        Return New MemoryImage(thumbstream)
    End Function

    Public Sub SaveThumbnail(img As MemoryImage, Filename As String)
        Dim thumbimg As MemoryImage = CreateThumb(img.Image)
        SaveJpg(thumbimg, Filename)
        thumbimg.Dispose()
    End Sub

    ''' <summary>
    ''' Конвертирование изображения в Base64-строку
    ''' </summary>
    ''' <param name="Img">Изображение System.Drawing.Image</param>
    ''' <returns>Строка Base64</returns>
    Public Function Imageb64(Img As Image) As String
        Dim ms As New MemoryStream
        ' Save errors are swallowed, so a failed save returns the Base64 of whatever was written,
        ' possibly an empty string.
        Try
            Img.Save(ms, Img.RawFormat)
        Catch ex As Exception
        End Try
        Return Convert.ToBase64String(ms.ToArray)
    End Function

    ''' <summary>
    ''' Returns False without writing when the stream is missing or read-only. Encoding errors are
    ''' shown to the user in a message box and also return False.
    ''' </summary>
    Private Function SaveJpg(img As Bitmap, outstream As Stream, Optional Q As Integer = -1) As Boolean
        If outstream Is Nothing OrElse Not outstream.CanWrite Then
            Return False
        End If
        Try
            ' A quality of 0 to 100 is passed to the JPEG codec as an encoder parameter. Any other
            ' value, including the default -1, uses the default JPEG settings.
            If Q >= 0 And Q <= 100 Then
                ' Setting QualityLevel
                Dim JGPencoder As ImageCodecInfo, myEncoder As Encoder, myEncoderParameter As EncoderParameter
                Dim myEncoderParameters As EncoderParameters
                JGPencoder = GetEncoder(ImageFormat.Jpeg)
                myEncoder = Encoder.Quality
                myEncoderParameters = New EncoderParameters(1)
                ' Set QualityLevel 
                myEncoderParameter = New EncoderParameter(myEncoder, CLng(Q))
                myEncoderParameters.Param(0) = myEncoderParameter
                ' The image is copied into a fresh Bitmap, and only that copy is saved and then
                ' disposed.
                Dim jpgimg As New Bitmap(img)
                ' Save jpeg
                jpgimg.Save(outstream, JGPencoder, myEncoderParameters)
                jpgimg.Dispose()
            Else
                Dim jpgimg As New Bitmap(img)
                jpgimg.Save(outstream, ImageFormat.Jpeg)
                jpgimg.Dispose()
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show("Ошибка при сохраниении JPEG файла:" & vbNewLine & ex.ToString, "BelviNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Finally
        End Try
    End Function

    Public Function SaveJpg(img As MemoryImage, outstream As Stream, Optional Q As Integer = -1) As Boolean
        If outstream Is Nothing OrElse Not outstream.CanWrite Then
            Return False
        End If
        Try
            If Q >= 0 And Q <= 100 Then
                ' Setting QualityLevel
                Dim JGPencoder As ImageCodecInfo, myEncoder As Encoder, myEncoderParameter As EncoderParameter
                Dim myEncoderParameters As EncoderParameters
                JGPencoder = GetEncoder(ImageFormat.Jpeg)
                myEncoder = Encoder.Quality
                myEncoderParameters = New EncoderParameters(1)
                ' Set QualityLevel 
                myEncoderParameter = New EncoderParameter(myEncoder, CLng(Q))
                myEncoderParameters.Param(0) = myEncoderParameter
                ' Rewinds the image's backing stream to its start before img.Image is read for the
                ' copy.
                img.MemoryStream.Seek(0, SeekOrigin.Begin)
                Dim jpgimg As New Bitmap(img.Image)
                ' Save jpeg
                jpgimg.Save(outstream, JGPencoder, myEncoderParameters)
                jpgimg.Dispose()
            Else
                img.MemoryStream.Seek(0, SeekOrigin.Begin)
                Dim jpgimg As New Bitmap(img.Image)
                jpgimg.Save(outstream, ImageFormat.Jpeg)
                jpgimg.Dispose()
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show("Ошибка при сохраниении JPEG файла:" & vbNewLine & ex.ToString, "BelviNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Finally
        End Try
    End Function

    ''' <summary>
    ''' FileMode.Create overwrites an existing file. If the file cannot be opened, the method
    ''' returns False with no message, and the stream is closed in every case.
    ''' </summary>
    Public Function SaveJpg(img As MemoryImage, filename As String, Optional Q As Integer = -1) As Boolean
        If img Is Nothing Then Return False

        Dim fs As FileStream = Nothing
        Try
            fs = New FileStream(filename, FileMode.Create, FileAccess.ReadWrite)
            Return SaveJpg(img, fs, Q)
        Catch ex As Exception
            Return False
        Finally
            If Not fs Is Nothing Then
                fs.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Returns the first codec in the list whose FormatID matches the format's Guid, or Nothing
    ''' when none matches.
    ''' </summary>
    Private Function GetEncoder(ByVal format As ImageFormat) As ImageCodecInfo
        Dim codecs As ImageCodecInfo() = ImageCodecInfo.GetImageDecoders()
        Dim codec As ImageCodecInfo
        For Each codec In codecs
            If codec.FormatID = format.Guid Then
                Return codec
            End If
        Next codec
        Return Nothing
    End Function
End Module
End Namespace
