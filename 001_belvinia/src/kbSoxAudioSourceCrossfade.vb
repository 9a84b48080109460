Imports System.IO
Imports belvinia.kbTextToSpeech

Namespace belvinia
''' <summary>
''' Background music: plays the files of a play list one after another, without end, each
''' decoded by SoX (kbSoxAudioSource) in FMT with the effects FX. The last FadeTime seconds of a
''' track fade out while the next one fades in over them. Reads always return the count asked
''' for; with nothing to play they give silence. NextTrack is raised with the file of each track
''' as it starts.
''' </summary>
Friend Class kbSoxAudioSourceCrossfade
    Inherits kbAudioModule

    ''' <summary>
    ''' The files to play: one a line, as the play list editor keeps them. Missing files and
    ''' formats SoX is not asked to read are skipped. With Shuffle the order is drawn anew each
    ''' round.
    ''' </summary>
    Friend Class PlayListClass
        Private files As New List(Of String)
        Private order As New List(Of String)
        Private rnd As New Random
        Public Property Shuffle As Boolean

        Public Property PlayListString As String
            Get
                Return Join(files.ToArray, vbNewLine)
            End Get
            Set(value As String)
                files.Clear()
                order.Clear()
                If String.IsNullOrEmpty(value) Then Return
                For Each s As String In Split(value, vbNewLine)
                    s = s.Trim
                    If s.Length > 0 AndAlso kbSoxAudioSource.SupportedExt.Contains(Path.GetExtension(s).ToLower) Then files.Add(s)
                Next
            End Set
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return files.Count
            End Get
        End Property

        Friend Sub Restart()
            SyncLock files
                order.Clear()
            End SyncLock
        End Sub

        ''' <summary>
        ''' The next file of the round, or Nothing when the list is empty. Writers that each have
        ''' their own music source over one list take turns here.
        ''' </summary>
        Friend Function NextFile() As String
            SyncLock files
                If files.Count = 0 Then Return Nothing
                If order.Count = 0 Then
                    order.AddRange(files)
                    If Shuffle Then order = order.OrderBy(Function(x) rnd.Next).ToList
                End If
                Dim f As String = order(0)
                order.RemoveAt(0)
                Return f
            End SyncLock
        End Function
    End Class

    Public FMT As kbTTSFMT
    Public FX As String = ""
    ''' <summary>
    ''' Seconds of overlap between two tracks.
    ''' </summary>
    Public FadeTime As Single = 0
    Public PlayList As New PlayListClass
    Public Event NextTrack(ByVal file As String)

    Private cur, nxt As kbSoxAudioSource
    Private _curFile As String

    Public ReadOnly Property CurrentFile As String
        Get
            If cur Is Nothing Then OpenFirst()
            Return _curFile
        End Get
    End Property

    Public Overrides ReadOnly Property CanRead As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property CanWrite As Boolean
        Get
            Return False
        End Get
    End Property

    Friend Overrides Property OutputFormat As kbTTSFMT
        Get
            Return FMT
        End Get
        Set(value As kbTTSFMT)
            FMT = value
        End Set
    End Property

    ''' <summary>
    ''' Starts the play list again from its first track.
    ''' </summary>
    Public Sub Replay()
        CloseSources()
        PlayList.Restart()
    End Sub

    ''' <summary>
    ''' Opens the next playable file of the list; Nothing when a whole round gives none.
    ''' </summary>
    Private Function OpenNext(ByRef file As String) As kbSoxAudioSource
        For i As Integer = 1 To PlayList.Count
            file = PlayList.NextFile
            If file Is Nothing Then Exit For
            If Not IO.File.Exists(file) Then Continue For
            Try
                Dim s As New kbSoxAudioSource(file, FMT, FX)
                s.FadeIN = FadeTime
                s.FadeOUT = FadeTime
                Return s
            Catch ex As Exception
            End Try
        Next
        file = Nothing
        Return Nothing
    End Function

    Private Sub OpenFirst()
        cur = OpenNext(_curFile)
        If cur IsNot Nothing Then RaiseEvent NextTrack(_curFile)
    End Sub

    Public Overrides Function Read(ByVal buffer() As Byte, ByVal offset As Integer, ByVal count As Integer) As Integer
        Array.Clear(buffer, offset, count)
        If cur Is Nothing Then OpenFirst()
        Dim done As Integer = 0
        Dim frame As Integer = FMT.SampleLen * FMT.Ch
        Dim tmp(count - 1) As Byte
        Dim tries As Integer = 0
        While done < count AndAlso cur IsNot Nothing
            ' The next track starts under the end of this one, when the length is known.
            If nxt Is Nothing AndAlso FadeTime > 0 AndAlso cur.AudioLen > FadeTime AndAlso cur.AudioPos >= cur.AudioLen - FadeTime Then
                Dim f As String = Nothing
                nxt = OpenNext(f)
                If nxt IsNot Nothing Then _curFile = f : RaiseEvent NextTrack(f)
            End If
            Dim want As Integer = count - done
            If nxt Is Nothing AndAlso FadeTime > 0 AndAlso cur.AudioLen > FadeTime Then
                ' Reads stop where the fade starts, so the next track comes in on time.
                Dim toFade As Long = CLng((cur.AudioLen - FadeTime - cur.AudioPos) * FMT.Hz) * frame
                If toFade >= frame AndAlso toFade < want Then want = CInt(toFade)
            End If
            Dim got As Integer = ReadFull(cur, buffer, offset + done, want)
            If nxt IsNot Nothing AndAlso got > 0 Then
                Dim got2 As Integer = ReadFull(nxt, tmp, 0, got)
                MixInto(buffer, offset + done, tmp, got2)
            End If
            done += got
            If got < want Then
                ' This track has ended: the one fading in goes on, or the next one starts.
                cur.Close()
                If nxt IsNot Nothing Then
                    cur = nxt
                    nxt = Nothing
                    tries = 0
                Else
                    tries += 1
                    If tries > 1 Then cur = Nothing : Exit While
                    Dim f As String = Nothing
                    cur = OpenNext(f)
                    If cur IsNot Nothing Then _curFile = f : RaiseEvent NextTrack(f)
                End If
            Else
                tries = 0
            End If
            ' Whole frames only, so channels stay in step.
            done -= done Mod frame
        End While
        Return count
    End Function

    Private Shared Function ReadFull(ByVal s As kbSoxAudioSource, ByVal b() As Byte, ByVal offset As Integer, ByVal count As Integer) As Integer
        Try
            Return s.Read(b, offset, count)
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Adds count bytes of src to dst, sample by sample; 16-bit sums are held inside the range.
    ''' </summary>
    Private Sub MixInto(ByVal dst() As Byte, ByVal offset As Integer, ByVal src() As Byte, ByVal count As Integer)
        If FMT.Bt = 32 Then
            For i As Integer = 0 To count - 4 Step 4
                Dim v As Single = BitConverter.ToSingle(dst, offset + i) + BitConverter.ToSingle(src, i)
                Array.Copy(BitConverter.GetBytes(v), 0, dst, offset + i, 4)
            Next
        Else
            For i As Integer = 0 To count - 2 Step 2
                Dim v As Integer = CInt(BitConverter.ToInt16(dst, offset + i)) + BitConverter.ToInt16(src, i)
                v = Math.Max(CInt(Short.MinValue), Math.Min(CInt(Short.MaxValue), v))
                Array.Copy(BitConverter.GetBytes(CShort(v)), 0, dst, offset + i, 2)
            Next
        End If
    End Sub

    Private Sub CloseSources()
        If cur IsNot Nothing Then cur.Close()
        If nxt IsNot Nothing Then nxt.Close()
        cur = Nothing
        nxt = Nothing
    End Sub

    Public Overrides Sub Close()
        CloseSources()
        MyBase.Close()
    End Sub
End Class
End Namespace
