Imports System.Text
Namespace belvinia
''' <summary>
''' Splits text into chunks at CRLF line boundaries, processes the chunks in parallel and joins them
''' in their original order.
''' </summary>
Public Class ParagraphPartitioner
    Public Delegate Sub ProcessString(ByRef s As String)

    ''' <summary>
    ''' Синхронно распараллеливает обработку строки, с разделением нв части по абзацам.
    ''' </summary>
    ''' <param name="body">Функция обработки</param>
    ''' <param name="inputstring">Строка для обработки</param>
    ''' <returns>Итоговая строка</returns>
    ''' <remarks>Функция обработки должна быть потокобезопасной.</remarks>
    Public Shared Function ProcessStringParallel(ByVal inputstring As String, ByVal body As Func(Of String, String), Optional ByVal partitionsize As Integer = 16384)
        Dim parts = PartitionString(inputstring, partitionsize)
        Parallel.For(0, parts.Count, Sub(i)
                                         ' Each result is written back by index, so the chunk
                                         ' order is kept. The body must be thread-safe.
                                         parts(i) = body(parts(i))
                                     End Sub)
        Return JoinPartitions(parts)
    End Function

    ''' <summary>
    ''' Синхронно распараллеливает обработку строки, с разделением нв части по абзацам.
    ''' </summary>
    ''' <param name="body">Функция обработки</param>
    ''' <param name="inputstring">Строка для обработки</param>
    ''' <returns>Итоговая строка</returns>
    ''' <remarks>Функция обработки должна быть потокобезопасной.</remarks>
    Public Shared Function ProcessStringParallel(ByVal inputstring As String, ByVal body As ProcessString, Optional ByVal partitionsize As Integer = 16384)
        Dim parts = PartitionString(inputstring, partitionsize)
        Parallel.For(0, parts.Count, Sub(i)
                                         ' parts(i) is a list item passed ByRef, so VB copies the
                                         ' changed string back into the list when the call
                                         ' returns.
                                         body(parts(i))
                                     End Sub)
        Return JoinPartitions(parts)
    End Function

    Public Shared Function PartitionString(ByVal InputString As String, Optional ByVal Threshold As Integer = 16384) As List(Of String)
        Dim pp As New List(Of String)
        Dim sb As New StringBuilder
        ' Only CRLF splits lines. A line end is added after every line but the last, so the joined
        ' chunks match the input. A chunk closes once it reaches
        ' Threshold, so a chunk can exceed it by one line, but a line is never cut.
        Dim lines = Split(InputString, vbCrLf)
        For i = 0 To lines.Length - 1
            sb.Append(lines(i))
            If i < lines.Length - 1 Then sb.Append(vbCrLf)
            If sb.Length >= Threshold Then
                pp.Add(sb.ToString)
                sb.Clear()
            End If
        Next
        ' Keeps the last partial chunk. An empty input still yields one chunk holding an empty
        ' string.
        If sb.Length > 0 OrElse pp.Count = 0 Then
            pp.Add(sb.ToString)
        End If
        Return pp
    End Function

    Public Shared Function JoinPartitions(ByVal Parts As IEnumerable(Of String)) As String
        Dim sb = New System.Text.StringBuilder
        For Each part In Parts
            sb.Append(part)
        Next
        Return sb.ToString
    End Function

#Region "Annotated version"
    ''' <summary>
    ''' Partitions once at construction. Parts can then be edited in place, and Result joins them.
    ''' </summary>
    Public Sub New(ByVal Text As String)
        _InputString = Text
        _parts = PartitionString(Text)
    End Sub
    Public Sub New(ByVal Text As String, ByVal Thresh As Integer)
        _InputString = Text
        _parts = PartitionString(Text, Thresh)
    End Sub
    Private _InputString As String
    Public ReadOnly Property InputString As String
        Get
            Return _InputString
        End Get
    End Property

    Dim _parts As List(Of String)
    ReadOnly Property Parts As List(Of String)
        Get
            Return _parts
        End Get
    End Property

    Function Result() As String
        Return JoinPartitions(Parts)
    End Function
#End Region
End Class
End Namespace
