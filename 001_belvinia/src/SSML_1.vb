' Splits a text, or the direct text children of an XML node, into chunks for parallel processing
' through the Partitioner base, and reassembles them afterwards. Both partitioners build a chunk
' by appending whole lines or text nodes until a target length is reached. They then deal the
' chunks round-robin into one collection per partition, so chunk k lands in partition k mod
' partitionCount. Their Result methods read the partitions back in the same round-robin order,
' which restores the chunk order. GetPartitions must run before Result, and each call discards the
' previous chunks.
Imports System.Text
Imports System.Xml
Imports System.Diagnostics

Namespace belvinia

''' <summary>
''' Static partitions carry whole-line chunks built by GetPartitions, while dynamic partitions come
''' from ParagraphEnumerable.
''' </summary>
Public Class StringParagraphPartitioner : Inherits Concurrent.Partitioner(Of String)
    Private text As String
    ''' <summary>
    ''' Upper bound in characters for the chunk length used by GetPartitions; ParagraphEnumerator
    ''' uses its own thresh instead.
    ''' </summary>
    Private maxLength As Integer = 32768
    ''' <summary>
    ''' Cached dynamic source, created on the first GetDynamicPartitions call and returned to every
    ''' later caller.
    ''' </summary>
    Private d As IEnumerable(Of String)
    Private parts As New List(Of List(Of String))
    Public Sub New(text As String)
        Me.text = text
    End Sub
    Public Sub New(text As String, Max As Integer)
        Me.text = text
        Me.maxLength = Max
    End Sub

    Public Overrides ReadOnly Property SupportsDynamicPartitions As Boolean
        Get
            Return True
        End Get
    End Property
    ''' <summary>
    ''' Each enumeration of the shared ParagraphEnumerable starts a fresh ParagraphEnumerator over
    ''' the whole text.
    ''' </summary>
    Public Overrides Function GetDynamicPartitions() As IEnumerable(Of String)
        Debug.WriteLine(maxLength)
        If d Is Nothing Then
            d = New ParagraphEnumerable(text)
        End If
        Return d
    End Function

    ''' <summary>
    ''' Takes one chunk from each partition in turn. With partitions [A, C] and [B] it appends A, B,
    ''' then C, and stops at the first partition that has no further chunk. Because GetPartitions
    ''' fills the lower partitions first, this yields the chunks in their original order.
    ''' </summary>
    Public Function Result() As String
        If parts.Count = 0 Then Return ""

        Dim r As New System.Text.StringBuilder

        Dim e(parts.Count - 1) As IEnumerator(Of String)

        For n = 0 To parts.Count - 1
            e(n) = parts(n).GetEnumerator()
        Next
        Do
            For n = 0 To parts.Count - 1
                If e(n).MoveNext = False Then
                    Exit Do
                End If
                r.Append(e(n).Current)
            Next
        Loop
        Return r.ToString
    End Function
    Public Overrides Function GetPartitions(partitionCount As Integer) As IList(Of IEnumerator(Of String))
        Me.parts.Clear()
        ' The target length is the share per partition, capped at maxLength. A 100000-character
        ' text over 4 partitions gives 25000, while 400000 characters over 10 partitions gives
        ' 32768. The "/" yields a Double, so CInt rounds the share.
        Dim len = CInt(Math.Min(maxLength, text.Length / partitionCount))
        Debug.WriteLine(len)
        Dim i As Long = 0
        ' Lines are split on CRLF and re-added with AppendLine, so every chunk keeps its line
        ' endings.
        Dim e As IEnumerator(Of String) = Split(text, vbCrLf).GetEnumerator

        Dim p As New System.Text.StringBuilder
        ' Set once the lines run out, so the final pass flushes a shorter leftover chunk.
        Dim last As Boolean = False
        ' Index of the partition that receives the next chunk; it shadows the parts field, which
        ' is why the field is reached through Me.
        Dim parts As Integer = 0
        Do
            If e.MoveNext Then
                p.AppendLine(e.Current)
            Else
                last = True
            End If
            ' A chunk closes at the first line that brings it to len characters or more, so a
            ' chunk can overshoot len by up to one line.
            If p.Length >= len Or (last And p.Length > 0) Then
                ' Lists are created lazily, so a text yielding fewer chunks than partitionCount
                ' returns fewer enumerators than requested.
                If Me.parts.Count <= parts Then
                    Me.parts.Add(New List(Of String))
                End If

                Me.parts(parts).Add(p.ToString)
                i += 1
                p.Clear()
                parts += 1
                ' Wraps to partition 0 after the last partition; Result relies on this round-robin
                ' order.
                If parts >= partitionCount Then parts = 0
            End If
            If last Then Exit Do
        Loop
        Return Me.parts.Select(Function(l) CType(l.GetEnumerator(), IEnumerator(Of String))).ToList()
    End Function


    Friend Class ParagraphEnumerable : Implements IEnumerable(Of String)
        Public Property Text As String
        Public Sub New(t As String)
            Text = t
        End Sub
        Public Function GetEnumerator() As IEnumerator(Of String) Implements IEnumerable(Of String).GetEnumerator
            Return New ParagraphEnumerator(Text)
        End Function

        Public Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return New ParagraphEnumerator(Text)
        End Function
    End Class
    ''' <summary>
    ''' Yields chunks of whole CRLF-separated lines, each at least thresh characters long except the
    ''' last, which holds whatever remains.
    ''' </summary>
    Friend Class ParagraphEnumerator : Implements IEnumerator(Of String)
        Public Property thresh As Integer = 32768
        Private _Text As String
        Public Property Text As String
            Set(value As String)
                _Text = value
                Reset()
            End Set
            Get
                Return _Text
            End Get
        End Property
        Public Sub New(t As String)
            _Text = t
            Reset()
        End Sub

        Private p As System.Collections.IEnumerator
        Private t As New System.Text.StringBuilder
        Private c As String
        Public ReadOnly Property Current As String Implements IEnumerator(Of String).Current
            Get
                Return c
            End Get
        End Property

        Private ReadOnly Property Current1 As Object Implements IEnumerator.Current
            Get
                Return c
            End Get
        End Property

        ''' <summary>
        ''' Appends lines until the buffer reaches thresh and hands it out as Current. When the
        ''' lines run out, a non-empty remainder is returned once, and the next call returns False.
        ''' </summary>
        Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
            Do While p.MoveNext
                t.AppendLine(CStr(p.Current))
                If t.Length >= thresh Then
                    c = t.ToString
                    t.Clear()
                    Return True
                End If
            Loop
            If t.Length = 0 Then Return False
            c = t.ToString
            t.Clear()
            Return True

        End Function

        Public Sub Reset() Implements IEnumerator.Reset
            ' Restarts the line sequence and drops any partial buffer; Current keeps its last
            ' value.
            p = Split(_Text, vbCrLf).GetEnumerator
            t.Clear()
        End Sub

#Region "IDisposable Support"
        Private disposedValue As Boolean

        Protected Overridable Sub Dispose(disposing As Boolean)
            If Not Me.disposedValue Then
                If disposing Then
                    t.Clear()
                    t = Nothing
                End If
            End If
            Me.disposedValue = True
        End Sub


        Public Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
#End Region
    End Class

End Class

''' <summary>
''' Chunks are queued so that Result can write them back into the text nodes, or Result1 can join
''' them.
''' </summary>
Public Class XmlTextPartitioner : Inherits Concurrent.Partitioner(Of String)
    Private max As Integer = 32768
    ''' <summary>
    ''' Both Result methods dequeue, so each chunk can be read back only once. This must happen
    ''' after the partition enumerators are finished, because changing a queue invalidates its
    ''' enumerators.
    ''' </summary>
    Private parts As New List(Of Queue(Of String))
    Private x As XmlNode
    Public Sub New(x As XmlNode)
        Me.x = x
    End Sub

    ''' <summary>
    ''' Gives each direct text child, in order, the next chunk, taking from partitions 0, 1, … and
    ''' wrapping around. This needs exactly one queued chunk per text node, since Dequeue throws on
    ''' an empty queue.
    ''' </summary>
    Public Function Result() As XmlNode
        Dim ee As IEnumerator(Of XmlNode) = x.ChildNodes.Cast(Of XmlNode)().GetEnumerator
        Dim i As Integer = 0
        Do While ee.MoveNext
            If ee.Current.NodeType = XmlNodeType.Text Then
                ee.Current.Value = parts(i).Dequeue
                i += 1
                If i >= parts.Count Then i = 0
            End If
        Loop
        Return x
    End Function
    ''' <summary>
    ''' Joins chunks round-robin until the first empty queue is met.
    ''' </summary>
    Public Function Result1() As String
        Dim r As New System.Text.StringBuilder
        Do
            For n As Integer = 0 To parts.Count - 1
                If parts(n).Count <= 0 Then Exit Do
                r.Append(parts(n).Dequeue())
            Next
        Loop
        Return r.ToString
    End Function
    Public Overrides Function GetPartitions(partitionCount As Integer) As IList(Of IEnumerator(Of String))
        parts.Clear()
        ' The length target is based on the text of all descendants, while only direct text
        ' children are collected below.
        Dim len = CInt(Math.Min(max, x.InnerText.Length / partitionCount))
        Dim i As Long = 0
        Dim e As IEnumerator(Of XmlNode) = x.ChildNodes.Cast(Of XmlNode)().GetEnumerator

        Dim p As New StringBuilder
        Dim last As Boolean = False
        Dim curParts As Integer = 0
        Do
            If e.MoveNext Then
                ' Non-text children are passed over, but each still takes one loop step.
                If e.Current.NodeType = XmlNodeType.Text Then
                    p.AppendLine(e.Current.Value)
                End If
            Else
                last = True
            End If
            If p.Length >= len Or (last And p.Length > 0) Then
                If Me.parts.Count <= curParts Then
                    Me.parts.Add(New Queue(Of String))
                End If

                Me.parts(curParts).Enqueue(p.ToString)
                i += 1
                p.Clear()
                curParts += 1
                If curParts >= partitionCount Then curParts = 0
            End If
            If last Then Exit Do
        Loop
        Return parts.Select(Function(q) CType(q.GetEnumerator(), IEnumerator(Of String))).ToList()
    End Function
End Class

End Namespace
