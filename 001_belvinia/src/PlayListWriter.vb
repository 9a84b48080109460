' Writes an M3U or PLS playlist file. The constructor picks the text encoding and playlist kind
' from one enum value, appends the matching extension, opens the file (overwriting it) and writes
' the header. AddFile appends entries numbered from 1, and Close must be called to flush and
' release the file.
Imports System.Text
Imports System.Security
Imports System.IO

Namespace belvinia
Class PlayListWriter
    Public Enum PlayListFormat
        M3U_1251 = 1
        M3U_UTF8
        M3U_UTF16
        PLS_1251
        PLS_UTF8
        PLS_UTF16
    End Enum
    ''' <summary>
    ''' 0 means M3U and 1 means PLS; set from Format in the constructor.
    ''' </summary>
    Private fmt As Integer
    Private ind As Integer = 0
    Private w As StreamWriter
    Private _filename As String
    Public Sub New(ByVal Filename As String, ByVal Format As PlayListFormat, Optional ByVal NumberOfEntrys As Integer = -1)
        ' Code page 1251, UTF-8, or UTF-16 little-endian (Encoding.Unicode). Encoding.Default is
        ' used only if Format matches none of the enum values.
        Dim e As System.Text.Encoding = Encoding.Default
        Select Case Format
            Case PlayListFormat.M3U_1251, PlayListFormat.PLS_1251
                e = Encoding.GetEncoding(1251)
            Case PlayListFormat.M3U_UTF8, PlayListFormat.PLS_UTF8
                e = Encoding.UTF8
            Case PlayListFormat.M3U_UTF16, PlayListFormat.PLS_UTF16
                e = Encoding.Unicode
        End Select
        Dim ext As String = ""
        Select Case Format
            Case PlayListFormat.M3U_1251, PlayListFormat.M3U_UTF8, PlayListFormat.M3U_UTF16
                fmt = 0
                ext = ".m3u"
            Case PlayListFormat.PLS_1251, PlayListFormat.PLS_UTF8, PlayListFormat.PLS_UTF16
                fmt = 1
                ext = ".pls"
        End Select
        ' The extension is added before TruncateFileName, and the name it returns is the one
        ' opened and reported by Filename.
        _filename = kbStringFunctions.TruncateFileName(Filename + ext)
        w = New StreamWriter(_filename, False, e)
        ind = 0
        Select Case fmt
            Case 0
                w.WriteLine("#EXTM3U")
            Case 1
                w.WriteLine("[Playlist]")
                w.WriteLine("Version=2")
                ' NumberOfEntries is written only when a count of 0 or more is given. It is not
                ' checked against the number of AddFile calls.
                If NumberOfEntrys >= 0 Then w.WriteLine("NumberOfEntries=" & NumberOfEntrys)
        End Select
    End Sub
    Friend ReadOnly Property Filename As String
        Get
            Return _filename
        End Get
    End Property
    ''' <summary>
    ''' For the second PLS entry this writes a blank line, then File2=path, Title2=title and
    ''' Length2=-1. For M3U it writes "#EXTINF:," with no duration followed by the title, then the
    ''' path.
    ''' </summary>
    Public Sub AddFile(ByVal Filename As String, ByVal Title As String)
        ind += 1
        Select Case fmt
            Case 0
                w.WriteLine("#EXTINF:," & Title)
                w.WriteLine(Filename)
            Case 1
                w.WriteLine()
                w.WriteLine("File" & ind & "=" & Filename)
                w.WriteLine("Title" & ind & "=" & Title)
                w.WriteLine("Length" & ind & "=-1")
        End Select
    End Sub
    Public Sub Close()
        w.Close()
    End Sub
End Class
End Namespace
