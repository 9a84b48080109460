Imports System.IO
Imports System.Text.RegularExpressions

Namespace belvinia
''' <summary>
''' The MP3 encoder: the file chosen in the LAME settings (Audio.MP3.LameExe) when it exists,
''' otherwise enc\lame.exe beside the program. Its version is read from what the encoder prints
''' for --version, and kept until UpdateInfo. Version packs the four parts of a version as
''' major·10^11 + minor·10^7 + build·10^5 + revision, so 3.96.1 is 300960100000 and 3.100 is
''' 301000000000.
''' </summary>
Friend Class lame_exe
    Private Shared _info As String
    Private Shared _version As Long
    Private Shared _versionString As String = ""

    Public Shared ReadOnly Property Filename As String
        Get
            Dim f As String = SettingsContainer.Settings.Audio.MP3.LameExe
            If Not String.IsNullOrEmpty(f) AndAlso File.Exists(f) Then Return f
            Return Path.Combine(Application.StartupPath, "enc\lame.exe")
        End Get
    End Property

    ''' <summary>
    ''' Forgets the version read before, so the next read asks the current Filename again.
    ''' </summary>
    Public Shared Sub UpdateInfo()
        _info = Nothing
    End Sub

    Public Shared ReadOnly Property Version As Long
        Get
            ReadInfo()
            Return _version
        End Get
    End Property

    Public Shared ReadOnly Property VersionString As String
        Get
            ReadInfo()
            Return _versionString
        End Get
    End Property

    Private Shared Sub ReadInfo()
        If _info IsNot Nothing Then Return
        _info = GetInfo(Filename)
        _version = 0
        _versionString = ""
        Dim m As Match = Regex.Match(_info, "version (\d+)\.(\d+)(?:\.(\d+))?(?:\.(\d+))?", RegexOptions.IgnoreCase)
        If m.Success Then
            _versionString = m.Value.Substring(8)
            _version = CLng(m.Groups(1).Value) * 100000000000L + CLng(m.Groups(2).Value) * 10000000L
            If m.Groups(3).Success Then _version += CLng(m.Groups(3).Value) * 100000L
            If m.Groups(4).Success Then _version += CLng(m.Groups(4).Value)
        End If
    End Sub

    ''' <summary>
    ''' Runs the encoder with --version and returns what it prints, or the reason it could not be
    ''' run. An empty path means Filename.
    ''' </summary>
    Public Shared Function GetInfo(ByVal path As String) As String
        If String.IsNullOrEmpty(path) Then path = Filename
        If Not File.Exists(path) Then Return "Файл не найден: " & path
        Try
            Using p As New Diagnostics.Process
                With p.StartInfo
                    .FileName = path
                    .Arguments = "--version"
                    .UseShellExecute = False
                    .CreateNoWindow = True
                    .RedirectStandardOutput = True
                    .RedirectStandardError = True
                End With
                p.Start()
                Dim errTask = p.StandardError.ReadToEndAsync
                Dim s As String = p.StandardOutput.ReadToEnd
                p.WaitForExit()
                Return (s & errTask.Result).Trim
            End Using
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function
End Class
End Namespace
