' Holds a prompt as an ordered token list that round-trips through XML. Serialize writes a format
' attribute and one child node per token. Deserialize accepts only that exact format string and
' then rebuilds tokens from the children. ToString joins text, replacement and newline tokens into
' plain text, using either the original or the replacement wording. Clone copies the list but
' shares the token objects.
Imports belvinia.TextProcessingExperimental
Imports belvinia.kbTTS
Imports System.Xml
Imports System.Text

Namespace belvinia.TextProcessingExperimental
Public Class Prompt : Inherits List(Of Token) : Implements iXMLserializable, ICloneable
    ''' <summary>
    ''' Written as the format attribute and compared exactly on read, so changing it makes
    ''' Deserialize return False for prompts saved with the old value.
    ''' </summary>
    Friend Shared ReadOnly PromptVersion As String = "kb_prompt_v2.1.1"
    Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Overloads hides the base Add only through a Prompt reference; adding via a List(Of Token)
    ''' variable skips the Nothing check.
    ''' </summary>
    Overloads Sub Add(Tk As Token)
        If Tk Is Nothing Then Throw New ArgumentException
        MyBase.Add(Tk)
    End Sub
    Function Deserialize(x As XmlNode) As Boolean Implements iXMLserializable.Deserialize
        Dim v As XmlAttribute
        v = x.Attributes.Item("format")
        ' Returns before Clear, so a rejected node leaves the current tokens unchanged.
        If v Is Nothing OrElse v.Value <> PromptVersion Then Return False
        Me.Clear()
        Dim cumsum As Integer = 0
        For Each mychild As XmlNode In x.ChildNodes
            Dim mytoken As Token = Nothing
            ' Plain text nodes become Text tokens; element names not listed below, including z and
            ' u written by Serialize, produce no token and are skipped.
            If mychild.NodeType = XmlNodeType.Text Then
                Dim TextContainer As New Token.Text
                TextContainer.Text = mychild.InnerText
                mytoken = TextContainer
                cumsum += mytoken.Cast.Text.Length
            ElseIf mychild.NodeType = XmlNodeType.Element Then
                Select Case mychild.Name
                    Case "bl"
                        mytoken = New Token.Block
                    Case "a"
                        Dim t As New Token.Hyperlink
                        t.href = mychild.Attributes.Item("href").Value
                        mytoken = t
                    Case "img"
                        Dim t As New Token.Image
                        t.ImageID = CInt(mychild.Attributes.Item("id").Value)
                        mytoken = t
                    ' Both old and current element names are read; Serialize writes only br and
                    ' pm.
                    Case "p", "br"
                        mytoken = New Token.NewLine
                    Case "c", "pm"
                        Dim t As New Token.Punctuation
                        t.PunctuationMark = mychild.Attributes.Item("t").Value
                        mytoken = t
                    ' Both replace and dicreplace tokens come back as plain Replace tokens; a
                    ' missing o or n child throws NullReferenceException.
                    Case "r"
                        Dim OriginalNode As XmlNode = mychild.SelectSingleNode("./o")
                        Dim ReplacementNode As XmlNode = mychild.SelectSingleNode("./n")
                        Dim t As New Token.Replace
                        t.OriginalString = OriginalNode.InnerText
                        t.ReplacementString = ReplacementNode.InnerText
                        mytoken = t
                        cumsum += mytoken.Cast.Replace.Length
                    Case "s"
                        ' The t attribute must be a SpeechStyleType member name, or Enum.Parse
                        ' throws ArgumentException.
                        mytoken = New Token.Style([Enum].Parse(GetType(SpeechStyleType), mychild.Attributes.Item("t").Value), mychild.Attributes.Item("a").Value)
                    Case "w"
                        Dim t As New Token.Text
                        t.Text = mychild.InnerText
                        mytoken = t
                        cumsum += mytoken.Cast.Text.Length
                End Select
            End If
            If mytoken IsNot Nothing Then Me.Add(mytoken)
        Next
        Return True
    End Function
    Sub Serialize(x As XmlNode) Implements iXMLserializable.Serialize
        ' Append returns the attribute, so its value is set inline; existing children of x are
        ' kept and new ones appended after them.
        x.Attributes.Append(x.OwnerDocument.CreateAttribute("format")).Value = PromptVersion
        For Each t In Me
            Dim nod As XmlNode
            Select Case t.Type
                Case Token.TokenType.block
                    nod = x.OwnerDocument.CreateNode(XmlNodeType.Element, "bl", "")
                    ' The sentence name is written only when a Sentence is set, and Deserialize
                    ' does not read it back.
                    If t.Cast.Block.Sentence IsNot Nothing Then nod.Attributes.Append(x.OwnerDocument.CreateAttribute("name")).Value = t.Cast.Block.Sentence.Name
                Case Token.TokenType.hyperlink
                    nod = x.OwnerDocument.CreateNode(XmlNodeType.Element, "a", "")
                    nod.Attributes.Append(x.OwnerDocument.CreateAttribute("href")).Value = t.Cast.Hyperlink.href
                Case Token.TokenType.img
                    nod = x.OwnerDocument.CreateNode(XmlNodeType.Element, "img", "")
                    nod.Attributes.Append(x.OwnerDocument.CreateAttribute("id")).Value = t.Cast.Image.ImageID
                Case Token.TokenType.newline
                    nod = x.OwnerDocument.CreateNode(XmlNodeType.Element, "br", "")
                Case Token.TokenType.punctuation
                    nod = x.OwnerDocument.CreateNode(XmlNodeType.Element, "pm", "")
                    nod.Attributes.Append(x.OwnerDocument.CreateAttribute("t")).Value = t.Cast.Punctuation.PunctuationMark
                Case Token.TokenType.replace, Token.TokenType.dicreplace
                    nod = x.OwnerDocument.CreateNode(XmlNodeType.Element, "r", "")
                    Dim OriNode As XmlNode
                    Dim RepNode As XmlNode
                    OriNode = x.OwnerDocument.CreateNode(XmlNodeType.Element, "o", "")
                    RepNode = x.OwnerDocument.CreateNode(XmlNodeType.Element, "n", "")
                    OriNode.InnerText = t.Cast.Replace.OriginalString
                    RepNode.InnerText = t.Cast.Replace.ReplacementString
                    nod.AppendChild(OriNode)
                    nod.AppendChild(RepNode)
                Case Token.TokenType.style
                    nod = x.OwnerDocument.CreateNode(XmlNodeType.Element, "s", "")
                    nod.Attributes.Append(x.OwnerDocument.CreateAttribute("t")).Value = t.Cast.Style.type.ToString
                    nod.Attributes.Append(x.OwnerDocument.CreateAttribute("a")).Value = t.Cast.Style.Active
                Case Token.TokenType.text
                    If t.Cast.Text.IsEmpty Then
                        nod = x.OwnerDocument.CreateNode(XmlNodeType.Element, "z", "")
                    ElseIf t.Cast.Text.IsWhiteSpace Then
                        nod = x.OwnerDocument.CreateNode(XmlNodeType.Element, "w", "")
                        nod.InnerText = t.Cast.Text.Text 'Space
                    Else
                        nod = x.OwnerDocument.CreateTextNode(t.Cast.Text.Text)
                    End If
                Case Else
                    nod = x.OwnerDocument.CreateNode(XmlNodeType.Element, "u", "") 'Sollte nicht vorkommen!!!(unknown)
            End Select
            x.AppendChild(nod)
        Next
    End Sub
    ''' <summary>
    ''' Shallow copy: both prompts hold the same Token objects, so editing a token in one shows in
    ''' the other.
    ''' </summary>
    Public Function Clone() As Object Implements System.ICloneable.Clone
        Dim copy As New Prompt
        For Each t In Me
            copy.Add(t)
        Next
        Return copy
    End Function
    ''' <summary>
    ''' Invalid tokens are skipped, and block, style, punctuation, image and hyperlink tokens add no
    ''' text; e.g. replace "3"→"three" then text " cats" gives "three cats" with Replace True and "3
    ''' cats" otherwise.
    ''' </summary>
    Overloads Function ToString(Optional ByVal Replace As Boolean = False) As String
        Dim res As New StringBuilder
        For Each t As Token In Me
            If t.IsInvalid Then Continue For
            If t.Type = Token.TokenType.text Then
                res.Append(t.Cast.Text.Text)
            ElseIf t.Type = Token.TokenType.newline Then
                res.AppendLine()
            ElseIf t.Type = Token.TokenType.replace OrElse t.Type = Token.TokenType.dicreplace Then
                If Replace Then
                    res.Append(t.Cast.Replace.ReplacementString)
                Else
                    res.Append(t.Cast.Replace.OriginalString)
                End If
            End If
        Next
        Return res.ToString
    End Function
    Overrides Function ToString() As String
        Return Me.ToString(False)
    End Function
End Class
End Namespace
