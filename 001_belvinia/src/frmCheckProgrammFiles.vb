Imports System.IO

Namespace belvinia
''' <summary>
''' Start-up check of the program's own files beside the exe. Lists the missing ones and lets the
''' user go on without them or end the program.
''' </summary>
Friend Class frmCheckProgrammFiles

    ''' <summary>
    ''' Files the program opens from its own folder: the help documents (readme.htm, Dic.htm,
    ''' changelog.txt), the SoX audio processor (kbAudioSoX.SoxEXE) and the AAC encoder with its
    ''' tagger (frmWrite.writeProj).
    ''' </summary>
    Friend Shared ReadOnly ProgramFiles As String() = {"readme.htm", "Dic.htm", "changelog.txt", "SoX\sox.exe", "enc\neroAacEnc.exe", "enc\neroAacTag.exe"}
    ''' <summary>The default dictionaries that CopyDefDics copies into the data folder.</summary>
    Friend Shared ReadOnly ProgramFolders As String() = {"Dic"}

    ''' <summary>
    ''' Returns the missing files and folders, relative to the exe folder.
    ''' </summary>
    Friend Shared Function MissingFiles() As List(Of String)
        Dim res As New List(Of String)
        For Each f As String In ProgramFiles
            If Not File.Exists(Path.Combine(Application.StartupPath, f)) Then res.Add(f)
        Next
        For Each d As String In ProgramFolders
            If Not Directory.Exists(Path.Combine(Application.StartupPath, d)) Then res.Add(d & "\")
        Next
        Return res
    End Function

    ''' <summary>
    ''' True when every file is there or the user chose to go on without the missing ones. False
    ''' means the user chose to exit.
    ''' </summary>
    Friend Function CheckFiles() As Boolean
        Dim missing As List(Of String) = MissingFiles()
        If missing.Count = 0 Then Return True
        My.Forms.SplashScreen1.Visible = False
        TextBox1.Text = Application.StartupPath & vbCrLf & vbCrLf & String.Join(vbCrLf, missing.ToArray)
        Return ShowDialog() <> Windows.Forms.DialogResult.Abort
    End Function

End Class
End Namespace
