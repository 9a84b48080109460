' Scans text for words from a word list and shows each match in a message box. The list is loaded
' lazily into one compiled alternation regex on the first ProcessText call, and each match is
' returned unchanged, so the output text equals the input.
Imports System.Text.RegularExpressions
Imports System.Windows.Forms

Public Class homograph
    Inherits Script

    Private rxHomographs As Regex

    ' The word list, one word a line, read on the first ProcessText call.
    <ScriptSetting(Name:="Word list")> _
    Public Property DicPath As String = "d:\Soft\MP3book2005\DIC\homograph.txt"

    Public Sub New()
        MyBase.New()
        Me.Name = "Homograph"
        Me.Description = "Ручная расстановка ударений в омографах"
        Me.Flags = ScriptFlags.ReplaceText Or _
                   ScriptFlags.CorrectText
    End Sub

    Private Sub LoadHDic()
        Dim l As String
        Dim f As New System.IO.StreamReader(DicPath, System.Text.Encoding.Default, True)
        Dim sb As New Text.StringBuilder
        Do While Not f.EndOfStream
            l = f.ReadLine()
            If String.IsNullOrWhiteSpace(l) = False Then
                ' Each non-blank line is escaped and joined with "|", so lines "a.b" and "c"
                ' become "a\.b|c", matched literally.
                If sb.Length > 0 Then sb.Append("|")
                sb.Append(Regex.Escape(l))
            End If
        Loop
        rxHomographs = New Regex(sb.ToString(), RegexOptions.Compiled)
    End Sub

    Public Overrides Function ProcessText(ByVal InputString As String, ByVal Progress As ProgressStatus) As String
        ' The list is read once; later changes to DicPath have no effect after the first call.
        If rxHomographs Is Nothing Then LoadHDic()
        Dim mc As MatchCollection = rxHomographs.Matches(InputString)

        InputString = rxHomographs.Replace(InputString, AddressOf ShowMatch)

        Return InputString
    End Function

    Private Shared Function ShowMatch(ByVal m As Match) As String
        MessageBox.Show(m.Value)
        Return m.Value
    End Function
End Class
