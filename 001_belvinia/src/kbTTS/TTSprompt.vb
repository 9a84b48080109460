' Holds a spoken prompt as an ordered list of nodes: text runs, style switches, pauses, paragraph
' breaks, images, blocks and hyperlinks. The Write methods build it, and it converts to and from
' several forms. A compact string form marks each non-text node with a character from U+FE00
' upward, and FromEncodedString parses it back. An XML form is written by ToXML2 and read by
' FromXML, which dispatches on the node's format attribute to the string decoder, FromXML2 or an
' element walk; binary streams go through BinaryFormatter with a binder that limits the types it
' accepts. GetProcessBuffers lifts the text outside Foreign style sections into joined buffers,
' and RestoreFromBuffers writes processed pieces back into the same text nodes, so the node list
' must not change between those two calls.
Imports System.IO
Imports System.Xml
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Binary

Imports belvinia.str

Namespace belvinia.kbTTS
#Disable Warning BC42105 ' La funzione non restituisce un valore su tutti i percorsi del codice
#Disable Warning BC42105 ' La funzione non restituisce un valore su tutti i percorsi del codice

    ''' <summary>
    ''' Being a List(Of Node), the prompt can be edited with the ordinary list methods as well as
    ''' the Write helpers; neither resets the cached lengths below, so pass Recalc after any edit.
    ''' </summary>
    <Serializable()>
    Friend Class TTSprompt
        Inherits List(Of Node)
        Implements ICloneable

#Region "Marcatori per ricostruzione testo"
        ''' <summary>
        ''' -1 means not yet computed; the getter fills it once and keeps it until asked with
        ''' Recalc.
        ''' </summary>
        Private _ProcessBuffersLength As Long = -1
        ''' <summary>
        ''' Sums the lengths of every text node, Foreign sections included and without any Thresh
        ''' splits, adding 5 before each text once some length has built up. Example: texts "ab" and
        ''' "cde" give 2 + 5 + 3 = 10. Leading empty texts add no 5.
        ''' </summary>
        ReadOnly Property ProcessBuffersLength(Optional ByVal Recalc As Boolean = False) As Long
            Get
                If _ProcessBuffersLength < 0 Or Recalc Then
                    _ProcessBuffersLength = 0
                    For Each n As Node In Me
                        If n.NodeType = NodeType.text Then
                            If _ProcessBuffersLength > 0 Then _ProcessBuffersLength += 5
                            _ProcessBuffersLength += (DirectCast(n, NodeText)).Text.Length
                        End If
                    Next
                End If
                Return _ProcessBuffersLength
            End Get
        End Property

        Private _TextLength As Long = -1
        ''' <summary>
        ''' Plain total of the text node lengths, cached the same way; non-text nodes add nothing.
        ''' </summary>
        ReadOnly Property TextLegth(Optional ByVal Recalc As Boolean = False) As Long
            Get
                If _TextLength < 0 Or Recalc Then
                    _TextLength = 0
                    For Each n As Node In Me
                        If n.NodeType = NodeType.text Then
                            _TextLength += (DirectCast(n, NodeText)).Text.Length
                        End If
                    Next
                End If
                Return _TextLength
            End Get
        End Property
#End Region

        ''' <summary>
        ''' Each node marker is FormatInt plus its NodeType; FormatInt itself, as FormatChar, closes
        ''' every non-text node in the encoded string.
        ''' </summary>
        Private Const FormatInt As Integer = &HFE00
        Private Const FormatChar As Char = ChrW(FormatInt)
        ''' <summary>
        ''' Put between text nodes joined into one process buffer. RestoreFromBuffers splits on
        ''' U+FE01, optionally wrapped in CRLF, so pieces only line up when this marker matches that
        ''' pattern.
        ''' </summary>
        Private nmarker As String = vbNewLine & CStr(DicFunctions.TagRepChars(0)) & vbNewLine

#Region "Write Functions"
        ''' <summary>
        ''' Every Write method appends at the end, so the order of calls is the order in which the
        ''' nodes are spoken.
        ''' </summary>
        Sub WriteText(ByVal t As String)
            Me.Add(New NodeText With {.Text = t})
        End Sub
        Sub WriteStyle(ByVal s As SpeechStyleType, ByVal Active As Boolean)
            Me.Add(New NodeStyle With {.Style = s, .Active = Active})
        End Sub
        ''' <summary>
        ''' An integer gives a custom pause in milliseconds; the String overload below gives a named
        ''' pause style, which may be empty.
        ''' </summary>
        Sub WritePause(ByVal ms As Integer)
            Me.Add(New NodeCustomPause With {.ms = ms})
        End Sub
        Sub WritePause(ByVal st As String)
            Me.Add(New NodePause With {.Style = st})
        End Sub
        Sub WriteParagraph()
            Me.Add(New NodeParagraph())
        End Sub
        ''' <summary>
        ''' The index arrives as a string and CInt converts it, so "12" gives 12; FromEncodedString
        ''' passes its parsed Integer, which is converted implicitly.
        ''' </summary>
        Sub WriteImage(ByVal imgindex As String)
            Me.Add(New NodeImage With {.Index = CInt(imgindex)})
        End Sub
        Sub WriteHyperLink(ByVal url As String, ByVal text As String, ByVal index As Integer)
            Me.Add(New NodeHyperlink With {.url = url, .text = text, .index = index})
        End Sub
#End Region

#Region "Serialization"
        ''' <summary>
        ''' Writes the whole list with BinaryFormatter, nodes included; FromStream reads it back.
        ''' </summary>
        Sub ToStream(ByVal stream As Stream)
            Dim b As New BinaryFormatter
            b.Serialize(stream, Me)
        End Sub

        ''' <summary>
        ''' Reads through PromptBinder, so a stream that names a type outside this assembly, other
        ''' than an enum, fails with SerializationException.
        ''' </summary>
        Shared Function FromStream(ByVal stream As Stream) As TTSprompt
            Dim b As New BinaryFormatter
            b.Binder = New PromptBinder
            Return DirectCast(b.Deserialize(stream), TTSprompt)
        End Function

        Private NotInheritable Class PromptBinder
            Inherits SerializationBinder
            ''' <summary>
            ''' Resolves "typeName, assemblyName" without throwing on a miss; the type is returned
            ''' only if it is declared in TTSprompt's assembly or is an enum, and anything else,
            ''' unresolved types included, throws.
            ''' </summary>
            Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
                Dim own As System.Reflection.Assembly = GetType(TTSprompt).Assembly
                Dim t As Type = Type.GetType(typeName & ", " & assemblyName, False)
                If t IsNot Nothing AndAlso (t.Assembly Is own OrElse t.IsEnum) Then Return t
                Throw New SerializationException("Type not allowed: " & typeName)
            End Function
        End Class
#End Region

        ''' <summary>
        ''' Readable text only: text nodes are concatenated and each paragraph adds a line break.
        ''' Styles, pauses, images, blocks and hyperlinks add nothing, so a hyperlink's text does
        ''' not appear here.
        ''' </summary>
        Overrides Function ToString() As String
            Dim s As New StringBuilder
            For Each n As Node In Me
                If n.NodeType = NodeType.text Then
                    s.Append(DirectCast(n, NodeText).Text)
                ElseIf n.NodeType = NodeType.p Then
                    s.AppendLine()
                End If
            Next
            Return s.ToString
        End Function

        ''' <summary>
        ''' Deep copy: each node is copied through its own Clone, so editing the copy leaves the
        ''' original nodes alone, and the new prompt starts with its length caches unset.
        ''' </summary>
        Function Clone() As Object Implements System.ICloneable.Clone
            Dim ns As New TTSprompt
            For Each n As Node In Me
                ns.Add(DirectCast(n.Clone, Node))
            Next
            Return ns
        End Function

#Region "Encode/Decode to String"

        ''' <summary>
        ''' Text is written raw. Every other node becomes its marker, its data, then FormatChar.
        ''' Example: a 500 ms custom pause becomes U+FE06 "1F4" U+FE00. Text must not contain U+FE00
        ''' to U+FE08, which the decoder drops or reads as markers.
        ''' </summary>
        Function ToEncodedString() As String
            Dim s As New StringBuilder
            For Each n As Node In Me
                If n.NodeType = NodeType.text Then
                    s.Append(DirectCast(n, NodeText).Text)
                Else
                    ' For example, a paragraph gives U+FE03. NodeType.text is 0, which would equal
                    ' FormatChar, so text is written without a marker.
                    s.Append(ChrW(FormatInt + n.NodeType))
                    Dim i As Integer
                    Select Case n.NodeType
                        Case NodeType.style
                            ' The style is the hex of its enum value plus "+" for on or "-" for
                            ' off; value 10 switched on becomes "A+".
                            Dim ns As NodeStyle = DirectCast(n, NodeStyle)
                            i = CInt(ns.Style)
                            s.Append(i.ToString("X"))
                            If ns.Active Then s.Append("+") Else s.Append("-")
                        Case NodeType.customstyle
                            ' Speed, a comma, then pitch, both in hex; Absolute is not written, so
                            ' a decoded node gets its default True. A negative value comes out as
                            ' eight digits (-1 as FFFFFFFF), which the HexNumber parse reads back
                            ' as -1.
                            Dim ns As NodeCustomStyle = DirectCast(n, NodeCustomStyle)
                            s.Append(ns.Speed.ToString("X"))
                            s.Append(",")
                            s.Append(ns.Pitch.ToString("X"))
                        ' Paragraphs and blocks carry no data: the marker is followed directly by
                        ' FormatChar.
                        Case NodeType.p
                        Case NodeType.pause
                            ' The style name is written literally, so it must not contain U+FE00,
                            ' which would end it when decoded.
                            s.Append(DirectCast(n, NodePause).Style)
                        Case NodeType.custompause
                            s.Append(DirectCast(n, NodeCustomPause).ms.ToString("X"))
                        Case NodeType.img
                            s.Append(DirectCast(n, NodeImage).Index.ToString("X"))
                        Case NodeType.block
                        Case NodeType.hyperlink
                            ' Index in hex, then the url and the text, each after the hyperlink
                            ' marker.
                            Dim nh As NodeHyperlink = DirectCast(n, NodeHyperlink)
                            s.Append(nh.index.ToString("X"))
                            ' The url must not contain the hyperlink marker, and the text must not
                            ' contain FormatChar, because those characters end each part on
                            ' decoding.
                            s.Append(ChrW(FormatInt + NodeType.hyperlink)).Append(nh.url)
                            s.Append(ChrW(FormatInt + NodeType.hyperlink)).Append(nh.text)
                    End Select
                    s.Append(FormatChar)
                End If
            Next
            Return s.ToString
        End Function

        ''' <summary>
        ''' Accepts both letter cases, although ToEncodedString writes only uppercase.
        ''' </summary>
        Private Shared Function IsHEX(ByVal c As Char) As Boolean
            If c >= "0"c And c <= "9"c Then Return True
            If c >= "A"c And c <= "F"c Then Return True
            If c >= "a"c And c <= "f"c Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Starts at the current character, which callers reach with MoveNext, and gathers hex
        ''' digits up to the first other character. The enumerator is left on that character so the
        ''' caller can test it as a separator or FormatChar. No digits gives 0, so an empty style
        ''' value reads as style 0; more than eight digits make Integer.Parse overflow.
        ''' </summary>
        Private Shared Function readHex(ByVal r As CharEnumerator) As Integer
            Dim s As String = String.Empty
            Do While IsHEX(r.Current)
                s &= CStr(r.Current)
                If Not r.MoveNext Then Exit Do
            Loop
            If String.IsNullOrEmpty(s) Then Return 0
            Return Integer.Parse(s, Globalization.NumberStyles.HexNumber)
        End Function

        ''' <summary>
        ''' Walks the string once and gathers ordinary characters in bld. Each marker first flushes
        ''' bld as one text node, which keeps text and nodes in order, and then reads that node's
        ''' data up to its closing character. A node cut off before FormatChar throws. Characters
        ''' that are not markers, U+FE09 and above included, stay in the text.
        ''' </summary>
        Friend Shared Function FromEncodedString(ByVal s As String) As TTSprompt
            Dim tp As New TTSprompt
            Dim r As CharEnumerator = s.GetEnumerator
            Dim bld As New StringBuilder
            Do While r.MoveNext
                Select Case r.Current
                    Case FormatChar
                        Exit Select
                    Case ChrW(FormatInt + NodeType.style)
                        If bld.Length > 0 Then
                            tp.WriteText(bld.ToString)
                            bld.Clear()
                        End If
                        If Not r.MoveNext Then Throw New Exception("Error parsing encocded string")
                        ' readHex stops on the sign. With neither "+" nor "-", no style node is
                        ' added, but the next character must still be FormatChar.
                        Dim st As SpeechStyleType = readHex(r)
                        If r.Current = "+" Then
                            tp.WriteStyle(st, True)
                        ElseIf r.Current = "-" Then
                            tp.WriteStyle(st, False)
                        End If
                        If Not r.MoveNext OrElse r.Current <> FormatChar Then Throw New Exception("Error parsing encocded string")
                        Exit Select
                    Case ChrW(FormatInt + NodeType.pause)
                        If bld.Length > 0 Then
                            tp.WriteText(bld.ToString)
                            bld.Clear()
                        End If
                        Dim pst As String = String.Empty
                        ' The pause style is every character up to FormatChar, taken literally;
                        ' FormatChar right after the marker gives an empty style.
                        Do
                            If Not r.MoveNext() Then Throw New Exception("Error parsing encocded string")
                            If r.Current = FormatChar Then
                                tp.WritePause(pst)
                                Exit Do
                            End If
                            pst &= r.Current
                        Loop
                        Exit Select
                    Case ChrW(FormatInt + NodeType.p)
                        If bld.Length > 0 Then
                            tp.WriteText(bld.ToString)
                            bld.Clear()
                        End If
                        tp.WriteParagraph()
                        If Not r.MoveNext OrElse r.Current <> FormatChar Then Throw New Exception("Error parsing encocded string")
                        Exit Select
                    Case ChrW(FormatInt + NodeType.img)
                        If bld.Length > 0 Then
                            tp.WriteText(bld.ToString)
                            bld.Clear()
                        End If
                        If Not r.MoveNext Then Throw New Exception("Error parsing encocded string")
                        ' readHex stops on FormatChar itself, so no MoveNext comes before the
                        ' check.
                        Dim idx As Integer = readHex(r)
                        tp.WriteImage(idx)
                        If r.Current <> FormatChar Then Throw New Exception("Error parsing encocded string")
                        Exit Select
                    Case ChrW(FormatInt + NodeType.customstyle)
                        If bld.Length > 0 Then
                            tp.WriteText(bld.ToString)
                            bld.Clear()
                        End If
                        Dim pt As Integer
                        If Not r.MoveNext Then Throw New Exception("Error parsing encocded string")
                        ' readHex stops on the comma, and the MoveNext skips it, whatever that
                        ' character is; pitch is then read up to FormatChar.
                        Dim spd As Integer = readHex(r)
                        If Not r.MoveNext Then Throw New Exception("Error parsing encocded string")
                        pt = readHex(r)
                        ' Added directly, so Absolute keeps its default True.
                        tp.Add(New NodeCustomStyle With {.Speed = spd, .Pitch = pt})
                        If r.Current <> FormatChar Then Throw New Exception("Error parsing encocded string")
                        Exit Select
                    Case ChrW(FormatInt + NodeType.custompause)
                        If bld.Length > 0 Then
                            tp.WriteText(bld.ToString)
                            bld.Clear()
                        End If
                        If Not r.MoveNext Then Throw New Exception("Error parsing encocded string")
                        ' For example, "1F4" gives a 500 ms pause.
                        Dim pms As Integer = readHex(r)
                        tp.WritePause(pms)
                        If r.Current <> FormatChar Then Throw New Exception("Error parsing encocded string")
                        Exit Select
                    Case ChrW(FormatInt + NodeType.block)
                        If bld.Length > 0 Then
                            tp.WriteText(bld.ToString)
                            bld.Clear()
                        End If
                        ' A block has no data, so FormatChar must follow at once.
                        tp.Add(New NodeBlock())
                        If Not r.MoveNext OrElse r.Current <> FormatChar Then Throw New Exception("Error parsing encocded string")
                        Exit Select
                    Case ChrW(FormatInt + NodeType.hyperlink)
                        If bld.Length > 0 Then
                            tp.WriteText(bld.ToString)
                            bld.Clear()
                        End If
                        If Not r.MoveNext Then Throw New Exception("Error parsing encocded string")
                        ' The hex index must be followed directly by a second hyperlink marker,
                        ' which separates it from the url.
                        Dim hidx As Integer = readHex(r)
                        If r.Current <> ChrW(FormatInt + NodeType.hyperlink) Then Throw New Exception("Error parsing encocded string")
                        ' The url runs up to the next hyperlink marker, the text up to FormatChar.
                        Dim hl() As String = {String.Empty, String.Empty}
                        For k As Integer = 0 To 1
                            Do
                                If Not r.MoveNext() Then Throw New Exception("Error parsing encocded string")
                                ' With k = 0 the url runs to the hyperlink marker, and with k = 1
                                ' the text runs to FormatChar. The closing character is consumed
                                ' here, so no FormatChar check follows.
                                If r.Current = If(k = 0, ChrW(FormatInt + NodeType.hyperlink), FormatChar) Then Exit Do
                                hl(k) &= r.Current
                            Loop
                        Next
                        tp.WriteHyperLink(hl(0), hl(1), hidx)
                        Exit Select
                    Case Else
                        bld.Append(r.Current)
                        Exit Select
                End Select
            Loop
            ' Text after the last node, or a string with no markers at all, becomes the final text
            ' node.
            If bld.Length > 0 Then
                tp.WriteText(bld.ToString)
                bld.Clear()
            End If
            Return tp
        End Function

#End Region

#Region "GetProcessBuffers/RestoreFromBuffers"
        ''' <summary>
        ''' Joins the text nodes outside Foreign sections with nmarker and closes a buffer once it
        ''' reaches Thresh characters. A buffer only ends at a text node boundary, so it may run
        ''' past Thresh. Length is added to, never reset. Example, Thresh 10, texts "hello" and
        ''' "world!": 5 is under 10, then 5 + marker + 6 closes the buffer. A Thresh of 0 or less
        ''' gives each text node its own buffer.
        ''' </summary>
        Function GetProcessBuffers(ByVal Thresh As Integer, ByRef Length As Long) As List(Of StringRef)
            Dim l As New List(Of StringRef)
            Dim bld As New StringBuilder
            ' Counts open Foreign sections, so nested ones need as many switch-offs before text is
            ' taken again. Extra switch-offs take it below zero, and text is taken then too.
            Dim frgn As Integer = 0
            For Each n As Node In Me
                If n.NodeType = NodeType.text And frgn <= 0 Then
                    If bld.Length > 0 Then bld.Append(nmarker)
                    bld.Append(DirectCast(n, NodeText).Text)
                    If bld.Length >= Thresh Then
                        l.Add(New StringRef(bld.ToString))
                        Length += bld.Length
                        bld.Clear()
                    End If
                ElseIf n.NodeType = NodeType.style Then
                    Dim ns As NodeStyle = DirectCast(n, NodeStyle)
                    If ns.Style = SpeechStyleType.Foreign Then
                        If ns.Active Then
                            frgn += 1
                        Else
                            frgn -= 1
                        End If
                    End If
                End If
            Next
            ' The last buffer may be shorter than Thresh.
            If bld.Length > 0 Then
                l.Add(New StringRef(bld.ToString))
                Length += bld.Length
                bld.Clear()
            End If
            Return l
        End Function

        ''' <summary>
        ''' Inverse of GetProcessBuffers: queues the split pieces in order, then assigns them to the
        ''' text nodes chosen by the same Foreign rule. Each buffer ends on a node boundary, so
        ''' splitting each one alone gives one piece per text node as long as its separators survive
        ''' processing. Too few pieces make Dequeue throw InvalidOperationException; leftover pieces
        ''' are ignored.
        ''' </summary>
        Sub RestoreFromBuffers(ByVal l As List(Of StringRef))
            Dim bf As New Queue(Of String)
            For Each sr As StringRef In l
                ' CRLF on either side is optional, so a separator that lost its line breaks during
                ' processing is still found.
                For Each s As String In Regex.Split(sr.Value, "(?:\r\n)?\uFE01(?:\r\n)?")
                    bf.Enqueue(s)
                Next
            Next
            Dim frgn As Integer = 0
            ' Must count Foreign sections exactly as GetProcessBuffers did, or pieces land on the
            ' wrong text nodes.
            For Each n As Node In Me
                If n.NodeType = NodeType.text And frgn <= 0 Then
                    DirectCast(n, NodeText).Text = bf.Dequeue
                ElseIf n.NodeType = NodeType.style Then
                    Dim ns As NodeStyle = DirectCast(n, NodeStyle)
                    If ns.Style = SpeechStyleType.Foreign Then
                        If ns.Active Then
                            frgn += 1
                        Else
                            frgn -= 1
                        End If
                    End If
                End If
            Next
        End Sub
#End Region

        ' Node Classes
#Region "Node Classes"

#Region "Base Class"

        ''' <summary>
        ''' Each value also gives the marker character (U+FE00 + value), so changing a number
        ''' changes the encoded strings. text must stay 0 because it carries no marker.
        ''' </summary>
        Friend Enum NodeType
            text = 0
            style = 1
            pause = 2
            p = 3
            img = 4
            customstyle = 5
            custompause = 6
            block = 7
            hyperlink = 8
        End Enum

        ''' <summary>
        ''' Code dispatches on NodeType and then casts with DirectCast, so each subclass must report
        ''' the kind that matches its own class.
        ''' </summary>
        <Serializable()>
        Friend MustInherit Class Node
            Implements ICloneable
            MustOverride ReadOnly Property NodeType As NodeType
            MustOverride Function Clone() As Object Implements System.ICloneable.Clone
        End Class

#End Region

#Region "Derived Classes"

        <Serializable()>
        Friend Class NodeText
            Inherits Node
            Public Overrides ReadOnly Property NodeType As NodeType
                Get
                    Return NodeType.text
                End Get
            End Property
            Property Text As String
            Public Overrides Function Clone() As Object
                Dim n As New NodeText
                n.Text = Text
                Return n
            End Function
        End Class

        <Serializable()>
        Friend Class NodeStyle
            Inherits Node
            Public Overrides ReadOnly Property NodeType As NodeType
                Get
                    Return NodeType.style
                End Get
            End Property
            ''' <summary>
            ''' True switches Style on and False switches it off; a pair of these brackets a span of
            ''' nodes.
            ''' </summary>
            Property Active As Boolean
            Property Style As SpeechStyleType
            Public Overrides Function Clone() As Object
                Dim n As New NodeStyle
                n.Active = Active
                n.Style = Style
                Return n
            End Function
        End Class

        <Serializable()>
        Friend Class NodeCustomStyle
            Inherits Node
            Public Overrides ReadOnly Property NodeType As NodeType
                Get
                    Return NodeType.customstyle
                End Get
            End Property
            Property Pitch As Integer
            Property Speed As Integer
            ''' <summary>
            ''' Defaults to True. Neither the encoded string nor either XML form stores it; only
            ''' Clone and binary serialization keep a False value.
            ''' </summary>
            Public Property Absolute As Boolean = True
            Public Overrides Function Clone() As Object
                Dim n As New NodeCustomStyle
                n.Absolute = Absolute
                n.Pitch = Pitch
                n.Speed = Speed
                Return n
            End Function
        End Class

        <Serializable()>
        Friend Class NodePause
            Inherits Node
            Public Overrides ReadOnly Property NodeType As NodeType
                Get
                    Return NodeType.pause
                End Get
            End Property
            Property Style As String
            Public Overrides Function Clone() As Object
                Dim n As New NodePause
                n.Style = Style
                Return n
            End Function
        End Class

        <Serializable()>
        Friend Class NodeCustomPause
            Inherits Node
            Public Overrides ReadOnly Property NodeType As NodeType
                Get
                    Return NodeType.custompause
                End Get
            End Property
            Property ms As Integer
            Public Overrides Function Clone() As Object
                Dim n As New NodeCustomPause
                n.ms = ms
                Return n
            End Function
        End Class

        <Serializable()>
        Friend Class NodeParagraph
            Inherits Node
            Public Overrides ReadOnly Property NodeType As NodeType
                Get
                    Return NodeType.p
                End Get
            End Property
            Public Overrides Function Clone() As Object
                Return New NodeParagraph
            End Function
        End Class

        <Serializable()>
        Friend Class NodeImage
            Inherits Node
            Public Overrides ReadOnly Property NodeType As NodeType
                Get
                    Return NodeType.img
                End Get
            End Property
            Property Index As Integer
            ''' <summary>
            ''' Not written to the encoded string or to XML, so only Clone and binary serialization
            ''' keep it.
            ''' </summary>
            Property Id As String
            Public Overrides Function Clone() As Object
                Dim n As New NodeImage
                n.Id = Id
                n.Index = Index
                Return n
            End Function
        End Class

        <Serializable()>
        Friend Class NodeHyperlink
            Inherits Node
            ''' <summary>
            ''' The url, text and index are all written by ToEncodedString and ToXML2; the index is
            ''' written as hex in the encoded string.
            ''' </summary>
            Public Property url As String
            Public Property text As String
            Public Property index As Integer
            Public Overrides Function Clone() As Object
                Dim n As New NodeHyperlink
                n.url = url
                n.text = text
                n.index = index
                Return n
            End Function

            Public Overrides ReadOnly Property NodeType As NodeType
                Get
                    Return NodeType.hyperlink
                End Get
            End Property
        End Class

        ''' <summary>
        ''' A marker with no data; ToXML2 writes nothing for it.
        ''' </summary>
        <Serializable()>
        Friend Class NodeBlock
            Inherits Node
            Public Overrides Function Clone() As Object
                Return New NodeBlock()
            End Function

            Public Overrides ReadOnly Property NodeType As NodeType
                Get
                    Return NodeType.block
                End Get
            End Property
        End Class

#End Region

#End Region

#Region "XML Formats"

        ''' <summary>
        ''' Rebuilds xn from scratch with a format="xml2" attribute. The stack holds open style
        ''' elements, and every other node goes into the top one. An active style opens an element
        ''' named after its enum value, and an inactive one closes the top element whatever style
        ''' that was, so on/off pairs must nest properly. Example: "a", Foreign on, "b", Foreign off
        ''' gives a&lt;Foreign&gt;b&lt;/Foreign&gt;. Block styles, custom styles and block nodes are
        ''' not written.
        ''' </summary>
        Sub ToXML2(ByVal xn As XmlNode)
            xn.RemoveAll()
            xn.Attributes.Append(xn.OwnerDocument.CreateAttribute("format")).Value = "xml2"
            Dim st As New Stack(Of XmlNode)
            st.Push(xn)
            For Each n As Node In Me
                Select Case n.NodeType
                    Case NodeType.text
                        st.Peek().AppendChild(xn.OwnerDocument.CreateTextNode(DirectCast(n, NodeText).Text))
                        Exit Select
                    Case NodeType.style
                        Dim ns As NodeStyle = DirectCast(n, NodeStyle)
                        If ns.Style <> SpeechStyleType.Block Then
                            If ns.Active Then
                                Dim nn As XmlNode = st.Peek.AppendChild(xn.OwnerDocument.CreateElement(ns.Style.ToString))
                                st.Push(nn)
                            Else
                                st.Pop()
                            End If
                        End If
                        Exit Select
                    Case NodeType.customstyle
                        Exit Select
                    Case NodeType.p
                        ' A paragraph is an empty p element that marks a break; it does not wrap
                        ' the text that follows.
                        st.Peek.AppendChild(xn.OwnerDocument.CreateElement("p"))
                        Exit Select
                    Case NodeType.pause
                        Dim xx As XmlNode = st.Peek.AppendChild(xn.OwnerDocument.CreateElement("pause"))
                        Dim np As NodePause = DirectCast(n, NodePause)
                        If Not String.IsNullOrEmpty(np.Style) Then
                            xx.Attributes.Append(xn.OwnerDocument.CreateAttribute("type")).Value = np.Style
                        End If
                        Exit Select
                    Case NodeType.custompause
                        ' Milliseconds are written in decimal by implicit conversion, and FromXML2
                        ' reads them back with Integer.Parse.
                        st.Peek.AppendChild(xn.OwnerDocument.CreateElement("pause")).Attributes.Append(xn.OwnerDocument.CreateAttribute("ms")).Value = DirectCast(n, NodeCustomPause).ms
                        Exit Select
                    Case NodeType.img
                        st.Peek.AppendChild(xn.OwnerDocument.CreateElement("img")).Attributes.Append(xn.OwnerDocument.CreateAttribute("index")).Value = DirectCast(n, NodeImage).Index
                        Exit Select
                    Case NodeType.hyperlink
                        ' The url goes in href and the text becomes the element's content, which
                        ' FromXML2 reads back with InnerText.
                        Dim xx As XmlNode = st.Peek.AppendChild(xn.OwnerDocument.CreateElement("a"))
                        xx.Attributes.Append(xn.OwnerDocument.CreateAttribute("index")).Value = DirectCast(n, NodeHyperlink).index
                        xx.Attributes.Append(xn.OwnerDocument.CreateAttribute("href")).Value = DirectCast(n, NodeHyperlink).url
                        xx.AppendChild(xn.OwnerDocument.CreateTextNode(DirectCast(n, NodeHyperlink).text))
                        xx = Nothing
                        Exit Select
                End Select
            Next
        End Sub

        ''' <summary>
        ''' Clears p if one is given, or makes a new one, and wraps the whole content in one Block
        ''' on/off pair. ToXML2 leaves Block out, so a round trip keeps exactly one pair.
        ''' </summary>
        Shared Function FromXML2(ByVal x As XmlNode, Optional ByVal p As TTSprompt = Nothing) As TTSprompt
            If p Is Nothing Then
                p = New TTSprompt
            Else
                p.Clear()
            End If
            p.WriteStyle(SpeechStyleType.Block, True)
            _FromXML2(x, p)
            p.WriteStyle(SpeechStyleType.Block, False)
            Return p
        End Function
        ''' <summary>
        ''' Recursive, and the node passed in is matched by its own name like any other.
        ''' </summary>
        Private Shared Function _FromXML2(ByVal x As XmlNode, ByVal p As TTSprompt) As TTSprompt
            ' Only Text nodes add text; whitespace, CDATA and comment nodes add nothing.
            If x.NodeType = XmlNodeType.Text Then
                p.WriteText(x.Value)
            ElseIf x.NodeType = XmlNodeType.Element Then
                Select Case x.Name
                    Case "p"
                        ' The paragraph is written before the element's children, so text inside a
                        ' p follows the break.
                        p.WriteParagraph()
                        For Each xx As XmlNode In x.ChildNodes
                            _FromXML2(xx, p)
                        Next
                        Exit Select
                    Case "pause"
                        Dim m As XmlAttribute = x.Attributes.Item("ms")
                        If m IsNot Nothing Then
                            ' Decimal only; a value that is not a number throws FormatException.
                            p.WritePause(Integer.Parse(m.Value))
                        Else
                            m = x.Attributes.Item("type")
                            If m IsNot Nothing Then
                                p.WritePause(m.Value)
                            Else
                                p.WritePause(String.Empty)
                            End If
                        End If
                        For Each xx As XmlNode In x.ChildNodes
                            _FromXML2(xx, p)
                        Next
                        Exit Select
                    Case "img"
                        Dim m As XmlAttribute = x.Attributes.Item("index")
                        If m IsNot Nothing Then p.WriteImage(m.Value)
                        For Each xx As XmlNode In x.ChildNodes
                            _FromXML2(xx, p)
                        Next
                        Exit Select
                    Case "a"
                        ' Needs href, or nothing is added. The index is 0 when it is missing or
                        ' not a number. Children are not walked because the text is taken from
                        ' InnerText.
                        Dim u As XmlAttribute = x.Attributes("href")
                        Dim i As XmlAttribute = x.Attributes("index")
                        Dim ix As Integer = 0
                        If i IsNot Nothing Then Integer.TryParse(i.Value, ix)
                        If u IsNot Nothing Then
                            p.WriteHyperLink(u.Value, x.InnerText, ix)
                        End If
                        Exit Select
                    Case Else
                        ' Any other element is tried as a style name, ignoring case, and a failed
                        ' parse sets s to 0. Only values above 1 are written, so unknown names and
                        ' styles numbered 0 or 1 add no style nodes, but their children are still
                        ' read.
                        Dim s As SpeechStyleType = -1
                        System.Enum.TryParse(Of SpeechStyleType)(x.Name, True, s)
                        If s > 1 Then p.WriteStyle(s, True)
                        For Each xx As XmlNode In x.ChildNodes
                            _FromXML2(xx, p)
                        Next
                        If s > 1 Then p.WriteStyle(s, False)
                        Exit Select
                End Select
            End If
            Return p
        End Function

        ''' <summary>
        ''' Always writes xml2, including the format attribute that FromXML recognises.
        ''' </summary>
        Sub ToXML(ByVal x As XmlNode)
            ToXML2(x)
        End Sub

        ''' <summary>
        ''' With format "prompt", InnerText holds an encoded string and a new prompt replaces p.
        ''' With "xml2", the work passes to FromXML2, which clears a p that is given.
        ''' </summary>
        Shared Function FromXML(ByVal x As XmlNode, Optional ByVal p As TTSprompt = Nothing) As TTSprompt
            If x.Attributes IsNot Nothing Then
                Dim a As XmlAttribute = x.Attributes.Item("format")
                If a IsNot Nothing AndAlso a.Value = "prompt" Then
                    p = TTSprompt.FromEncodedString(x.InnerText)
                    Return p
                ElseIf a IsNot Nothing AndAlso a.Value = "xml2" Then
                    Return TTSprompt.FromXML2(x, p)
                End If
            End If
            ' Element walk: each known element adds its node, then the children of every element,
            ' known or not, except a hyperlink with a url, are visited into the same p. Comments, whitespace and other node kinds
            ' add nothing.
            If p Is Nothing Then p = New TTSprompt
            If x.NodeType = XmlNodeType.Text Then
                p.WriteText(x.Value)
            Else
                If x.NodeType = XmlNodeType.Element Then
                    Select Case x.Name
                        Case "style", "s"
                            Dim m As XmlAttribute = Nothing
                            Dim nst As New NodeStyle
                            Dim sb As Boolean
                            ' A "style" element with both speed and pitch, or with name and a set
                            ' value that parses as a Boolean, goes to StyleValues. Every other
                            ' "style" and every "s" is a push/pop form whose attribute value names
                            ' the style.
                            If x.Name = "style" AndAlso ((x.Attributes("speed") IsNot Nothing AndAlso x.Attributes("pitch") IsNot Nothing) OrElse (x.Attributes("name") IsNot Nothing AndAlso x.Attributes("set") IsNot Nothing AndAlso System.Boolean.TryParse(x.Attributes("set").Value, sb))) Then GoTo StyleValues
                            ' A name from the first list switches the style off and one from the
                            ' second switches it on. With none of them, or a value that doesn't
                            ' parse, no node is added, but the children are still read.
                            If x.Attributes.TryGetAttribute({"clear", "pop", "unset", "remove"}, m) Then
                                nst.Active = False
                            ElseIf x.Attributes.TryGetAttribute({"set", "push", "add", "push"}, m) Then
                                nst.Active = True
                            Else
                                Exit Select
                            End If
                            ' This Enum.TryParse overload is case-sensitive, unlike the one
                            ' FromXML2 uses.
                            If Not System.Enum.TryParse(m.Value, nst.Style) Then Exit Select
                            p.Add(nst)
                            Exit Select
                        Case "set"
                            Dim m As XmlAttribute = x.Attributes("style")
                            Dim v As SpeechStyleType
                            ' Writes the named style switched on, with no closing node.
                            If Not System.Enum.TryParse(m.Value, v) Then Exit Select
                            p.WriteStyle(v, True)
                            Exit Select
                        Case "clear"
                            Dim m As XmlAttribute = x.Attributes("style")
                            If m Is Nothing Then Exit Select
                            Dim v As SpeechStyleType
                            If Not System.Enum.TryParse(m.Value, v) Then Exit Select
                            ' Writes the named style switched off, matching an earlier set.
                            p.WriteStyle(v, False)
                            Exit Select
                        Case "style"
' Entered through the GoTo above. Speed and pitch parse as decimal and throw on anything else; in
' the name/set form both attributes must be present and valid, or nothing is added.
StyleValues:
                            Dim ms As XmlAttribute = x.Attributes("speed")
                            Dim mp As XmlAttribute = x.Attributes("pitch")
                            If Not (ms Is Nothing) And Not (mp Is Nothing) Then
                                p.Add(New NodeCustomStyle With {.Speed = Int32.Parse(ms.Value), .Pitch = Int32.Parse(mp.Value)})
                            Else
                                Dim mn As XmlAttribute = x.Attributes("name")
                                Dim mb As XmlAttribute = x.Attributes("set")
                                Dim v As SpeechStyleType, b As Boolean = True
                                If mn Is Nothing OrElse mb Is Nothing Then Exit Select
                                If Not System.Enum.TryParse(mn.Value, v) OrElse Not System.Boolean.TryParse(mb.Value, b) Then Exit Select
                                p.WriteStyle(v, b)
                            End If
                            Exit Select

                        ' Both give a paragraph; any children are still walked afterwards.
                        Case "p", "br"
                            p.WriteParagraph()
                            Exit Select

                        Case "pause"
                            Dim m As XmlAttribute = x.Attributes.Item("ms")
                            If m IsNot Nothing Then
                                p.WritePause(Integer.Parse(m.Value))
                            Else
                                m = x.Attributes.Item("type")
                                If m IsNot Nothing Then
                                    p.WritePause(m.Value)
                                Else
                                    p.WritePause(String.Empty)
                                End If
                            End If
                            Exit Select
                        Case "img"
                            Dim m As XmlAttribute = x.Attributes.Item("index")
                            If m IsNot Nothing Then p.WriteImage(m.Value)
                            Exit Select
                        Case "hyperlink"
                            Dim u As XmlAttribute = x.Attributes("url")
                            Dim i As XmlAttribute = x.Attributes("index")
                            Dim ix As Integer = 0
                            If i IsNot Nothing Then Integer.TryParse(i.Value, ix)
                            If u IsNot Nothing Then
                                p.WriteHyperLink(u.Value, x.InnerText, ix)
                                ' Returns at once because the children are already taken in
                                ' through InnerText; without a url the element's children are
                                ' walked as plain content.
                                Return p
                            End If
                    End Select
                    ' Each child call adds to the same p, so the nodes keep document order.
                    If x.HasChildNodes() Then
                        For Each n As XmlNode In x.ChildNodes
                            FromXML(n, p)
                        Next
                    End If
                ElseIf x.NodeType = XmlNodeType.Document Then
                    For Each n As XmlNode In x.ChildNodes
                        FromXML(n, p)
                    Next
                End If
            End If
            Return p
        End Function

#End Region

    End Class

#Enable Warning BC42105 ' La funzione non restituisce un valore su tutti i percorsi del codice
#Enable Warning BC42105 ' La funzione non restituisce un valore su tutti i percorsi del codice

End Namespace
