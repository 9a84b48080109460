' A prompt is an ordered list of tokens that can be written to XML under a fixed format tag, read
' back, copied, and flattened to plain text. Serialize maps each token type to an element or a
' text node, and Deserialize maps those names back to tokens. The mapping does not round-trip
' every type: empty text, unknown tokens and block names are written but not read back, and
' dicreplace tokens return as plain Replace tokens.
Option Explicit On
Option Infer Off
Imports System.Text
Imports belvinia.kbTextToSpeech.SpeechStyleID
Namespace belvinia.TextProcessing
Public Class Prompt
  Inherits List(Of Token)
  Implements iXMLserializable, ICloneable
  ''' <summary>
  ''' Deserialize rejects any node whose format attribute differs from this exact string.
  ''' </summary>
  Friend Shared ReadOnly PromptVersion As String = "kb_prompt_v2.1.1"

  Public Overloads Sub Add(Tk As Token)
    ' A Nothing token is refused with an ArgumentException instead of being stored.
    If Tk Is Nothing Then Throw New ArgumentException()
    MyBase.Add(Tk)
  End Sub
  Public Function Deserialize(x As Xml.XmlNode) As Boolean Implements iXMLserializable.Deserialize
    'If misformat return false
    Dim tmp As Xml.XmlAttribute = x.Attributes("format")
    ' On a missing or mismatched format, the existing tokens are kept and False is returned;
    ' otherwise the list is cleared and refilled.
    If tmp Is Nothing OrElse tmp.Value <> PromptVersion Then
      Return False
    End If

    MyBase.Clear()
    Dim z As Integer = 0
    For Each c As Xml.XmlNode In x.ChildNodes
      Dim Tk As Token = Nothing
      ' Plain XML text becomes a Text token. Elements are matched by name, and names with no case,
      ' such as z and u, produce no token.
      If c.NodeType = Xml.XmlNodeType.Text Then
        Tk = New Token.Text With {.re = c.InnerText}
        z += Tk.Cast.Text.Length

      ElseIf c.NodeType = Xml.XmlNodeType.Element Then
        Select Case c.Name
          Case "bl"
            'blok
            Tk = New Token.Block
          Case "a"
            'hyperlink
            Tk = New Token.Hyperlink With {.href = c.Attributes("href").Value, .LinkIndex = 0, .Text = c.InnerText}
          Case "img"
            'img
            Tk = New Token.Image With {.ImageID = CInt(c.Attributes("id").Value)}
          Case "p", "br"
            'paragraph end
            Tk = New Token.NewLine

          Case "c", "pm"
            'custom punctuation\text-based command
            Tk = New Token.Punctuation With {.PunctuationMark = c.Attributes("t").Value}
          Case "r"
            'replace
            Dim xOriginal As Xml.XmlNode = c.SelectSingleNode("./o")
            Dim xNewText As Xml.XmlNode = c.SelectSingleNode("./n")
            ' A replace element carries the original and replacement strings as its o and n
            ' children, as Serialize writes them.
            Tk = New Token.Replace With {.OriginalString = xOriginal.InnerText, .ReplacementString = xNewText.InnerText}
            z += Tk.Cast.Replace.Length
          Case "s"
            'tts style
            Tk = New Token.Style(CType([Enum].Parse(GetType(kbTextToSpeech.SpeechStyleID), c.Attributes("t").Value), kbTextToSpeech.SpeechStyleID), CBool(c.Attributes("a").Value))
          Case "w"
            'whitespace text
            Tk = New Token.Text With {.re = c.InnerText}
            z += Tk.Cast.Text.Length
        End Select
      End If
      If Tk IsNot Nothing Then Me.Add(Tk)
    Next
    Return True
  End Function
  Public Sub Serialize(x As Xml.XmlNode) Implements iXMLserializable.Serialize
    Dim xAttr As Xml.XmlAttribute = x.Attributes.Append(x.OwnerDocument.CreateAttribute("format"))
    xAttr.Value = PromptVersion

    For Each Tk As Token In Me
      Dim n As Xml.XmlNode
      Select Case Tk.Type
        Case Token.TokenType.block
          n = x.OwnerDocument.CreateNode(Xml.XmlNodeType.Element, "bl", "")
          If Tk.Cast.Block.rc IsNot Nothing Then
            n.Attributes.Append(x.OwnerDocument.CreateAttribute("name")).Value = Tk.Cast.Block.rc.Name
          End If

        Case Token.TokenType.hyperlink
          n = x.OwnerDocument.CreateNode(Xml.XmlNodeType.Element, "a", "")
          n.Attributes.Append(x.OwnerDocument.CreateAttribute("href")).Value = Tk.Cast.Hyperlink.href
          n.InnerText = Tk.Cast.Hyperlink.Text

        Case Token.TokenType.img
          n = x.OwnerDocument.CreateNode(Xml.XmlNodeType.Element, "img", "")
          n.Attributes.Append(x.OwnerDocument.CreateAttribute("id")).Value = CStr(Tk.Cast.Image.ImageID)

        Case Token.TokenType.newline
          n = x.OwnerDocument.CreateNode(Xml.XmlNodeType.Element, "br", "")

        Case Token.TokenType.punctuation
          n = x.OwnerDocument.CreateNode(Xml.XmlNodeType.Element, "pm", "")
          n.Attributes.Append(x.OwnerDocument.CreateAttribute("t")).Value = Tk.Cast.Punctuation.PunctuationMark

        ' Replace and dicreplace share the r element and are read through the Replace cast, so a
        ' dicreplace is reloaded as a plain Replace.
        Case Token.TokenType.replace, Token.TokenType.dicreplace
          n = x.OwnerDocument.CreateNode(Xml.XmlNodeType.Element, "r", "")
          Dim xOriginal As Xml.XmlNode = x.OwnerDocument.CreateNode(Xml.XmlNodeType.Element, "o", "")
          Dim xNewText As Xml.XmlNode = x.OwnerDocument.CreateNode(Xml.XmlNodeType.Element, "n", "")
          xOriginal.InnerText = Tk.Cast.Replace.OriginalString
          xNewText.InnerText = Tk.Cast.Replace.ReplacementString
          n.AppendChild(xOriginal)
          n.AppendChild(xNewText)

        Case Token.TokenType.style
          n = x.OwnerDocument.CreateNode(Xml.XmlNodeType.Element, "s", "")
          n.Attributes.Append(x.OwnerDocument.CreateAttribute("t")).Value = Tk.Cast.Style.rd.ToString
          n.Attributes.Append(x.OwnerDocument.CreateAttribute("a")).Value = CStr(Tk.Cast.Style.Active)

        Case Token.TokenType.text
          ' Empty text is written as a z element and whitespace-only text inside a w element. Both
          ' are text tokens, but only w is turned back into one on load.
          If Tk.Cast.Text.IsEmpty Then
            n = x.OwnerDocument.CreateNode(Xml.XmlNodeType.Element, "z", "")
          ElseIf Tk.Cast.Text.IsWhiteSpace Then
            n = x.OwnerDocument.CreateNode(Xml.XmlNodeType.Element, "w", "")
            n.InnerText = Tk.Cast.Text.re
          Else
            n = x.OwnerDocument.CreateTextNode(Tk.Cast.Text.re)
          End If

        Case Else
          n = x.OwnerDocument.CreateNode(Xml.XmlNodeType.Element, "u", "")
      End Select
      x.AppendChild(n)
    Next
  End Sub
  ''' <summary>
  ''' Only the list is copied: both prompts hold the same token objects, so changing a token through
  ''' one shows in the other.
  ''' </summary>
  Public Shadows Function Clone() As Object Implements ICloneable.Clone
    Dim l As New Prompt
    For Each Tk As Token In Me
      l.Add(Tk)
    Next
    Return l
  End Function

  Public Overrides Function ToString() As String
    Return ToString(False)
  End Function
  ''' <summary>
  ''' Only text, newline and replace-type tokens produce output, and invalid tokens are skipped.
  ''' With Replace True a replace token yields its replacement, otherwise its original. For example,
  ''' original "Dr." with replacement "Doctor" gives "Dr." from ToString().
  ''' </summary>
  Public Overloads Function ToString(Optional Replace As Boolean = False) As String
    Dim sb As New System.Text.StringBuilder
    For Each Tk As Token In Me
      If Tk.IsInvalid Then Continue For
      Select Case Tk.Type
        Case Token.TokenType.text
          sb.Append(Tk.Cast.Text.re)
        Case Token.TokenType.newline
          sb.AppendLine()
        Case Token.TokenType.replace, Token.TokenType.dicreplace
          If Replace Then
            sb.Append(Tk.Cast.Replace.ReplacementString)
          Else
            sb.Append(Tk.Cast.Replace.OriginalString)
          End If
      End Select
    Next
    Return sb.ToString
  End Function
End Class
End Namespace
