Imports System.Xml

Namespace belvinia
''' <summary>
''' Context help of a form: a click with the help cursor shows the help topic of the control
''' under it in a popup (frmhlppopup). A control's topic is its help keyword in the HelpProvider,
''' or its parent's. The topics come from the help file when it exists, else from the embedded
''' resource, in this shape:
''' <code>
''' &lt;help&gt;
'''   &lt;topic keyword="bookinfo" title="Title"&gt;Text, plain or RTF&lt;/topic&gt;
''' &lt;/help&gt;
''' </code>
''' With SetToolTips each control with a topic and no tooltip of its own gets the topic's title
''' as its tooltip.
''' </summary>
Friend Class kbHelpPopup
    Private frm As Form
    Private hp As HelpProvider
    Private tt As ToolTip
    Private topics As New Dictionary(Of String, String())(StringComparer.OrdinalIgnoreCase)

    Public Sub New(ByVal OwnerForm As Form, ByVal ResourceName As String, ByVal HelpProvider As HelpProvider, ByVal ToolTip As ToolTip, ByVal SetToolTips As Boolean, ByVal HelpFile As String)
        frm = OwnerForm
        hp = HelpProvider
        tt = ToolTip
        Dim doc As New XmlDocument
        Try
            If Not String.IsNullOrEmpty(HelpFile) AndAlso IO.File.Exists(HelpFile) Then
                doc.Load(HelpFile)
            Else
                Using s As IO.Stream = GetType(kbHelpPopup).Assembly.GetManifestResourceStream(ResourceName)
                    If s Is Nothing Then Return
                    doc.Load(s)
                End Using
            End If
        Catch ex As Exception
            ' Without readable topics the popup simply has nothing to show.
            Return
        End Try
        For Each n As XmlNode In doc.SelectNodes("/help/topic[@keyword]")
            Dim title As XmlAttribute = n.Attributes("title")
            topics(n.Attributes("keyword").Value) = {If(title Is Nothing, "", title.Value), n.InnerText.Trim}
        Next
        If SetToolTips AndAlso tt IsNot Nothing Then SetTips(frm)
    End Sub

    Private Sub SetTips(ByVal parent As Control)
        For Each c As Control In parent.Controls
            Dim t As String() = Nothing
            If topics.TryGetValue(If(hp.GetHelpKeyword(c), ""), t) AndAlso String.IsNullOrEmpty(tt.GetToolTip(c)) Then tt.SetToolTip(c, t(0))
            SetTips(c)
        Next
    End Sub

    ''' <summary>
    ''' Shows the topic of the control at Location (in the form's client coordinates).
    ''' </summary>
    Public Sub ShowHelpPopup(ByVal Location As Point)
        If frm Is Nothing OrElse hp Is Nothing Then Return
        Dim scr As Point = frm.PointToScreen(Location)
        Dim c As Control = frm
        Do
            Dim child As Control = c.GetChildAtPoint(c.PointToClient(scr), GetChildAtPointSkip.Invisible)
            If child Is Nothing Then Exit Do
            c = child
        Loop
        Dim t As String() = Nothing
        While c IsNot Nothing AndAlso Not topics.TryGetValue(If(hp.GetHelpKeyword(c), ""), t)
            c = c.Parent
        End While
        If c Is Nothing Then Return
        If tt IsNot Nothing Then tt.Hide(frm)
        Dim popup As New frmhlppopup
        popup.ShowHlp(frm, c.RectangleToScreen(c.ClientRectangle), t(0), ToRtf(t(1)))
    End Sub

    ''' <summary>
    ''' Plain text is handed to the popup as RTF, with every character beyond ASCII written as
    ''' \u, so no text box reads it in a code page of its own.
    ''' </summary>
    Private Shared Function ToRtf(ByVal s As String) As String
        If s.StartsWith("{\rtf") Then Return s
        Dim sb As New System.Text.StringBuilder("{\rtf1\ansi ")
        For Each ch As Char In s.Replace(vbCrLf, vbLf)
            Select Case ch
                Case "\"c, "{"c, "}"c : sb.Append("\"c).Append(ch)
                Case ChrW(10) : sb.Append("\par ")
                Case Else
                    If AscW(ch) < 128 Then sb.Append(ch) Else sb.Append("\u" & CShort(AscW(ch) - If(AscW(ch) > 32767, 65536, 0)) & "?")
            End Select
        Next
        Return sb.Append("}").ToString
    End Function
End Class
End Namespace
