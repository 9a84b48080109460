' Holds one image together with the in-memory byte stream it was decoded from, so the original
' encoded bytes can be saved, cloned or turned into Base64 unchanged. Each Load overload and
' LoadFile disposes the previous image and stream, stores the new bytes in MemoryStream, decodes
' Image from them, rewinds the stream and raises Updated. Clear does the same but leaves both
' empty. The stream stays open as long as the image, because System.Drawing images decoded from a
' stream need it. SaveToFile, ToBase64String and Clone read the kept stream and do not re-encode
' Image.
Imports System.Drawing.Imaging
Imports System.IO

Namespace belvinia
Friend Class MemoryImage
    Implements IDisposable
    Implements ICloneable

    Public Image As Image
    Public MemoryStream As MemoryStream
    Public id As String
    Public index As Integer

    ''' <summary>
    ''' True unless both the stream and the image are set; SaveToFile checks this before touching
    ''' either.
    ''' </summary>
    Public ReadOnly Property IsEmpty As Boolean
        Get
            If MemoryStream IsNot Nothing AndAlso Image IsNot Nothing Then Return False
            Return True
        End Get
    End Property

    Public Sub New()
    End Sub

    Public Sub Clear()
        If Image IsNot Nothing Then Image.Dispose()
        If MemoryStream IsNot Nothing Then MemoryStream.Dispose()
        Image = Nothing
        MemoryStream = Nothing
        RaiseEvent Updated()
    End Sub

    Public Sub New(MemoryStream As IO.MemoryStream)
        Load(MemoryStream)
    End Sub

    ''' <summary>
    ''' Keeps the given stream itself rather than a copy, so the next load, Clear or Dispose
    ''' disposes it. Decoding errors are not caught here and reach the caller.
    ''' </summary>
    Public Sub Load(MemoryStream As IO.MemoryStream)
        If Image IsNot Nothing Then Image.Dispose()
        If Me.MemoryStream IsNot Nothing Then Me.MemoryStream.Dispose()
        Me.MemoryStream = MemoryStream
        Me.MemoryStream.Seek(0, SeekOrigin.Begin)
        Image = System.Drawing.Image.FromStream(Me.MemoryStream)
        ' Rewinds after decoding so the CopyTo in SaveToFile starts from the first byte.
        Me.MemoryStream.Seek(0, SeekOrigin.Begin)
        RaiseEvent Updated()
    End Sub

    Public Sub New(data As Byte())
        Load(data)
    End Sub

    Public Sub Load(data As Byte())
        If Image IsNot Nothing Then Image.Dispose()
        If MemoryStream IsNot Nothing Then MemoryStream.Dispose()
        MemoryStream = New IO.MemoryStream(data)
        MemoryStream.Seek(0, SeekOrigin.Begin)
        Image = System.Drawing.Image.FromStream(MemoryStream)
        MemoryStream.Seek(0, SeekOrigin.Begin)
        RaiseEvent Updated()
    End Sub

    Public Sub New(Base64string As String)
        Load(Base64string)
    End Sub

    ''' <summary>
    ''' A null or empty string clears the object. Invalid Base64, or bytes that are not an image,
    ''' leave both fields Nothing instead of throwing, and Updated is raised in every case.
    ''' </summary>
    Public Sub Load(Base64string As String)
        If Image IsNot Nothing Then Image.Dispose()
        If MemoryStream IsNot Nothing Then MemoryStream.Dispose()
        If String.IsNullOrEmpty(Base64string) Then
            Image = Nothing
            MemoryStream = Nothing
            RaiseEvent Updated()
            Return
        End If
        Dim data() As Byte = TryLoadBase64(Base64string)
        If data.Length > 0 Then
            Try
                MemoryStream = New IO.MemoryStream(data)
                MemoryStream.Seek(0, SeekOrigin.Begin)
                Image = System.Drawing.Image.FromStream(MemoryStream)
                MemoryStream.Seek(0, SeekOrigin.Begin)
            Catch ex As Exception
                Image = Nothing
                MemoryStream = Nothing
            End Try
        Else
            Image = Nothing
            MemoryStream = Nothing
        End If
        RaiseEvent Updated()
    End Sub

    ''' <summary>
    ''' Tries up to three readings and returns the first that decodes: the text with CR and LF
    ''' removed, then the text padded with '=' to a multiple of four, then the text with its last
    ''' four characters dropped. With 10 characters, 10 Mod 4 = 2, so two '=' are added to make 12,
    ''' and the last try uses the first 8. Returns an empty array when all three fail.
    ''' </summary>
    Private Function TryLoadBase64(b64 As String) As Byte()
        Dim ar As Byte() = New Byte() {}
        b64 = Replace(b64, vbCr, "")
        b64 = Replace(b64, vbLf, "")
        Try
            ar = Convert.FromBase64String(b64)
            Return ar
        Catch ex As Exception
        End Try
        If b64.Length Mod 4 <> 0 Then
            b64 &= StrDup(4 - b64.Length Mod 4, "=")
            Try
                ar = Convert.FromBase64String(b64)
                Return ar
            Catch ex As Exception
            End Try
        End If
        If b64.Length > 4 Then
            b64 = b64.Substring(0, b64.Length - 4)
            Try
                ar = Convert.FromBase64String(b64)
                Return ar
            Catch ex As Exception
            End Try
        End If
        Return New Byte() {}
    End Function

    ''' <summary>
    ''' Does nothing, not even raise Updated, when the file is missing. The whole file is copied
    ''' into memory and the file stream is closed, so the file is not held open. If the bytes are
    ''' not an image, both fields end up Nothing.
    ''' </summary>
    Public Sub LoadFile(FileName As String, Optional ConvertToJPG As Boolean = False)
        If Not File.Exists(FileName) Then Return
        If Image IsNot Nothing Then Image.Dispose()
        If MemoryStream IsNot Nothing Then MemoryStream.Dispose()
        Dim fs As New FileStream(FileName, FileMode.Open, FileAccess.Read)
        MemoryStream = New MemoryStream(CInt(fs.Length))
        fs.CopyTo(MemoryStream)
        fs.Close()
        MemoryStream.Seek(0, SeekOrigin.Begin)
        Try
            Image = System.Drawing.Image.FromStream(MemoryStream)
            MemoryStream.Seek(0, SeekOrigin.Begin)
        Catch ex As Exception
            Image = Nothing
            MemoryStream.Dispose()
            MemoryStream = Nothing
        End Try
        ' Only formats other than JPEG and PNG are re-encoded. ConvertToJpeg raises Updated
        ' through Load, so the Else keeps it to one raise per call.
        If ConvertToJPG AndAlso Image IsNot Nothing AndAlso Image.RawFormat.Guid <> ImageFormat.Jpeg.Guid AndAlso Image.RawFormat.Guid <> ImageFormat.Png.Guid Then
            ConvertToJpeg()
        Else
            RaiseEvent Updated()
        End If
    End Sub

    ''' <summary>
    ''' Writes the stored bytes exactly as loaded. Returns the path actually written, or an empty
    ''' string when nothing is loaded.
    ''' </summary>
    Public Function SaveToFile(FileName As String, Optional AutoExtension As Boolean = True) As String
        If IsEmpty Then Return String.Empty
        Dim fnx As String = FileName
        If AutoExtension Then
            ' Fallback for formats not listed below; Path.ChangeExtension accepts an extension
            ' with or without the dot.
            Dim tmp As String = "jpg"
            Select Case Image.RawFormat.Guid
                Case ImageFormat.Jpeg.Guid
                    tmp = ".jpg"
                Case ImageFormat.Png.Guid
                    tmp = ".png"
                Case ImageFormat.Bmp.Guid
                    tmp = ".bmp"
                Case ImageFormat.Gif.Guid
                    tmp = ".gif"
            End Select
            fnx = Path.ChangeExtension(fnx, tmp)
        End If
        Dim fs As New FileStream(fnx, FileMode.Create, FileAccess.Write)
        MemoryStream.Seek(0, SeekOrigin.Begin)
        MemoryStream.CopyTo(fs)
        MemoryStream.Seek(0, SeekOrigin.Begin)
        fs.Close()
        Return fnx
    End Function

    ''' <summary>
    ''' Saves the image to a new stream before calling Load, because Load disposes the current image
    ''' and stream.
    ''' </summary>
    Private Sub ConvertToJpeg()
        Dim fmt As ImageFormat = ImageFormat.Jpeg
        Dim ms As New MemoryStream
        Image.Save(ms, fmt)
        ms.Seek(0, SeekOrigin.Begin)
        Load(ms)
    End Sub

    Public Event Updated()

    Public ReadOnly Property ToBase64String As String
        Get
            ' ToArray returns the whole buffer whatever the stream position.
            If MemoryStream Is Nothing OrElse MemoryStream.Length = 0 Then Return ""
            Return Convert.ToBase64String(MemoryStream.ToArray)
        End Get
    End Property

#Region "IDisposable Support"

    Private disposedValue As Boolean

    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                If Image IsNot Nothing Then Image.Dispose()
                If MemoryStream IsNot Nothing Then MemoryStream.Dispose()
            End If
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Copies the bytes, so the clone decodes its own image and can be disposed on its own. id and
    ''' index are not carried over.
    ''' </summary>
    Public Function Clone() As Object Implements ICloneable.Clone
        If MemoryStream Is Nothing Then Return New MemoryImage
        Return New MemoryImage(MemoryStream.ToArray)
    End Function
#End Region
End Class
End Namespace
