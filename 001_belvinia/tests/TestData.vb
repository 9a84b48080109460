Imports belvinia
Imports belvinia.kbTextToSpeech

''' <summary>
''' The data folder all tests of a run share. The program keeps the first data folder it finds
''' (kbDataFolder.appPath) for the whole process, so it is made once, as an earlier run leaves it:
''' settings.xml under XDG_CONFIG_HOME (a throwaway folder of its own) naming a voice espeak-ng
''' has, so the start asks nothing about voices, and an empty Lib\.
''' </summary>
Public Module TestData
    Private _folder As String

    Public Function DataFolder() As String
        If _folder Is Nothing Then
            Dim config As String = Path.Combine(Path.GetTempPath(), "BelviNia.Tests." & Guid.NewGuid().ToString("N"))
            Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", config)
            Dim data As String = Path.Combine(config, "BelviNia", "2.1.1.0")
            Directory.CreateDirectory(Path.Combine(data, "Lib"))
            Dim saved As New kbSettings
            saved.TTS.Engine = kbTTSDotNet.CachedVoices.Last()
            SettingsContainer.SaveSettings(saved, Path.Combine(data, "settings.xml"))
            _folder = appPath()
            SettingsContainer.LoadSettings()
        End If
        Return _folder
    End Function

    ''' <summary>Empties the library, so a test sees only the projects it saves.</summary>
    Public Sub ClearLibrary()
        For Each f As String In Directory.GetFiles(Path.Combine(DataFolder(), "Lib"))
            File.Delete(f)
        Next
    End Sub

    ''' <summary>Lets the program's messages run until done holds or seconds have passed; gives done's last value.</summary>
    Public Function WaitFor(ByVal done As Func(Of Boolean), Optional ByVal seconds As Double = 60) As Boolean
        Dim until As Date = Now.AddSeconds(seconds)
        While Not done() AndAlso Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
        Return done()
    End Function
End Module
