Imports System.Net
Imports System.Text.RegularExpressions

Namespace belvinia
''' <summary>
''' An HTML page: its title names the project, its text becomes the project's text with one line
''' per paragraph. With Import.HTMLSplitbyheadres each heading h1–h3 starts a block named after
''' it; with Import.HTMLFromatting bold, italic, underline and strike stay as the tags the speech
''' styles read (&lt;b&gt; &lt;em&gt; &lt;u&gt; &lt;s&gt;).
''' </summary>
Friend Class kbImportHTML
    Inherits kbImport.Importer

    Public Overrides ReadOnly Property id As String
        Get
            Return "html"
        End Get
    End Property

    Protected Overrides Sub Load(ByVal FileName As String, ByVal p As kbProject)
        Dim html As String = ReadText(FileName)
        Const opt As RegexOptions = RegexOptions.IgnoreCase Or RegexOptions.Singleline
        Dim m As Match = Regex.Match(html, "<title[^>]*>(.*?)</title>", opt)
        If m.Success AndAlso Not String.IsNullOrWhiteSpace(m.Groups(1).Value) Then p.Info.Name = Clean(m.Groups(1).Value)
        m = Regex.Match(html, "<body[^>]*>(.*)</body>", opt)
        If m.Success Then html = m.Groups(1).Value
        html = Regex.Replace(html, "<!--.*?-->|<(script|style)[^>]*>.*?</\1>", "", opt)
        html = Regex.Replace(html, "\s+", " ")
        If SettingsContainer.Settings.Import.HTMLSplitbyheadres Then
            html = Regex.Replace(html, "<h[1-3][^>]*>(.*?)</h[1-3]>", Function(h As Match) vbCrLf & "#{" & Clean(h.Groups(1).Value).Replace("}", ")") & "}" & vbCrLf, opt)
        End If
        html = Regex.Replace(html, "<(br|p|div|h[1-6]|li|tr|blockquote)\b[^>]*>|</(p|div|h[1-6]|li|tr|blockquote)>", vbCrLf, RegexOptions.IgnoreCase)
        If SettingsContainer.Settings.Import.HTMLFromatting Then
            html = Regex.Replace(html, "<(/?)(strong|b)\b[^>]*>", "<$1b>", RegexOptions.IgnoreCase)
            html = Regex.Replace(html, "<(/?)(em|i)\b[^>]*>", "<$1em>", RegexOptions.IgnoreCase)
            html = Regex.Replace(html, "<(/?)(u)\b[^>]*>", "<$1u>", RegexOptions.IgnoreCase)
            html = Regex.Replace(html, "<(/?)(s|strike|del)\b[^>]*>", "<$1s>", RegexOptions.IgnoreCase)
            html = Regex.Replace(html, "<(?!/?(b|em|u|s)>)[^>]*>", "")
        Else
            html = Regex.Replace(html, "<[^>]*>", "")
        End If
        html = WebUtility.HtmlDecode(html)
        ' One paragraph a line: spaces around line breaks and empty lines go.
        html = Regex.Replace(html, " *\r\n *", vbCrLf)
        html = Regex.Replace(html, "(\r\n){2,}", vbCrLf).Trim & vbCrLf
        kbProject.SplitStringToBlocks(html, p.Blocks)
    End Sub

    Private Shared Function Clean(ByVal s As String) As String
        Return WebUtility.HtmlDecode(Regex.Replace(s, "<[^>]*>", "")).Trim
    End Function
End Class
End Namespace
