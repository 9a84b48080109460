' Holds the tokens found in one piece of text in a thread-safe bag, together with the text, its
' offset, a cancellation token, a progress counter and the thread pool used to process it.
' Processing code can add tokens concurrently. InvalidateOverlaps then resolves conflicts by
' marking the losing tokens invalid. RebuildPrompt turns the remaining tokens into an ordered
' Prompt and fills the gaps between them with Text tokens that kbStringReader reads from the text.
Imports System.Threading
Imports belvinia.Progress

Namespace belvinia.TextProcessing

Public Class Draft
    Inherits Concurrent.ConcurrentBag(Of Token)
    Implements IComparable(Of Draft)

    ''' <summary>
    ''' Minimal reader over a char array; a read past the end throws from the String constructor,
    ''' and Position can be set anywhere, including backwards.
    ''' </summary>
    Friend Class kbStringReader
        Private c() As Char
        Private pos As Integer = 0
        Private len As Integer

        Sub New(s As String)
            c = s.ToCharArray
            len = s.Length
        End Sub

        Function Read(count As Integer) As String
            Dim s As New String(c, pos, count)
            pos += count
            Return s
        End Function

        Function Read(index As Integer, count As Integer) As String
            pos = index
            Dim s As New String(c, pos, count)
            pos += count
            Return s
        End Function

        Property Position As Integer
            Get
                Return pos
            End Get
            Set(value As Integer)
                pos = value
            End Set
        End Property

        ReadOnly Property Length As Integer
            Get
                Return len
            End Get
        End Property
    End Class


#Region "Properties"
    Property CancellationToken As CancellationToken
        Get
            Return _CancellationToken
        End Get
        Friend Set(value As CancellationToken)
            _CancellationToken = value
        End Set
    End Property
    Private _CancellationToken As CancellationToken

    Property Progress As CountdownProgressStatus
        Get
            Return _Progress
        End Get
        Friend Set(value As CountdownProgressStatus)
            _Progress = value
        End Set
    End Property
    Private _Progress As CountdownProgressStatus = New CountdownProgressStatus

    Property Text As String
        Get
            Return _Text
        End Get
        Friend Set(value As String)
            _Text = value
        End Set
    End Property
    Private _Text As String
#End Region

#Region "Constructors"
    Sub New(Text As String, offset As Integer)
        _offset = offset
        _Text = Text
    End Sub
    Sub New()
    End Sub

#End Region

#Region "Items"

    Property offset As Integer
        Get
            Return _offset
        End Get
        Friend Set(value As Integer)
            _offset = value
        End Set
    End Property
    Private _offset As Integer

    ''' <summary>
    ''' Rejects Nothing with ArgumentException; because this shadows rather than overrides, a call
    ''' through a ConcurrentBag reference reaches the base Add and skips the check.
    ''' </summary>
    Shadows Sub Add(tk As Token)
        If tk Is Nothing Then
            Throw New ArgumentException
        Else
            MyBase.Add(tk)
        End If
    End Sub

    Shadows Sub AddRange(items As IEnumerable(Of Token))
        For Each tk As Token In items
            Add(tk)
        Next
    End Sub
#End Region


#Region "Purge"
    ''' <summary>
    ''' Uses only valid tokens unless KeepInvalid is set, sorts them by Token's own ordering, and
    ''' inserts Text tokens for stretches of Text that no token covers.
    ''' </summary>
    Function RebuildPrompt(Optional KeepInvalid As Boolean = False) As Prompt
        'Add to list (to allow sorting)
        Dim lst As New List(Of Token)
        For Each t As Token In Me
            If t IsNot Nothing AndAlso (KeepInvalid = True OrElse t.IsInvalid = False) Then
                lst.Add(t)
            End If
        Next

        'Sort by index
        lst.Sort()

        'Rebuild
        RebuildPrompt = New Prompt
        Dim reader As New kbStringReader(Text)
        Dim k As Integer = 0
        For Each tk As Token In lst
            If Not tk.IsInvalid Then
                ' For Text "hello world" and one token at index 6 of length 5, this emits Text
                ' "hello " at 0 and then the token; the reader ends at 11, so no tail is added.
                If tk.Index > reader.Position Then
                    RebuildPrompt.Add(New Token.Text With {.Index = reader.Position, .re = reader.Read(tk.Index - reader.Position)})
                End If
                ' Max stops the reader from moving back when a token lies inside an earlier one;
                ' invalid tokens kept by KeepInvalid are added but consume no text.
                reader.Position = Math.Max(reader.Position, tk.Index + tk.Length)
            End If
            RebuildPrompt.Add(tk)
        Next
        ' Text after the last token becomes a final Text token.
        If reader.Position < reader.Length Then
            RebuildPrompt.Add(New Token.Text With {.Index = reader.Position, .re = reader.Read(reader.Length - reader.Position)})
        End If
    End Function
#End Region


#Region "Comparison"
    Public Function CompareTo(other As Draft) As Integer Implements IComparable(Of Draft).CompareTo
        ' Orders drafts by ascending offset.
        Return offset - other.offset
    End Function
#End Region


#Region "Threading"
    Property ThreadPool As ThreadPool
        Get
            If _threadpool Is Nothing Then _threadpool = belvinia.ThreadPool.GetPool("processing")
            Return _threadpool
        End Get
        Friend Set(value As ThreadPool)
            ' Setting a pool shuts down the previous one; reading the property before setting it
            ' creates the "processing" pool, which a later set would then shut down.
            If _threadpool IsNot Nothing Then _threadpool.ShutDown()
            _threadpool = value
        End Set
    End Property
    Dim _threadpool As ThreadPool
#End Region


    ''' <summary>
    ''' Only tokens with length take part; each one is compared with the tokens that follow it in
    ''' sorted order.
    ''' </summary>
    Sub InvalidateOverlaps()
        Dim sorted As New List(Of Token)
        kbLog.Add("Filetering overlaps: sorting (" & sorted.Count & " tokens)...", True, 0)

        sorted.AddRange(From tk In Me Where tk IsNot Nothing AndAlso tk.HasLength)
        sorted.Sort()

        kbLog.Update("ok", 0)
        kbLog.Add("Filetering overlaps (" & sorted.Count & " tokens)...", True, 0)

        Dim check As Action(Of Integer) =
            Sub(i As Integer)
                ' Once cancellation is requested, the remaining tokens keep their current state.
                If Not CancellationToken.IsCancellationRequested Then
                    If Not sorted(i).IsInvalid Then
                        For n As Integer = i + 1 To sorted.Count - 1
                            ' The early exit assumes the sort orders tokens by index; a token that
                            ' starts exactly at the end of token i still goes through Overlaps.
                            If sorted(n).Index > sorted(i).Index + sorted(i).Length Then
                                'No other overlaps
                                Exit For
                            ElseIf sorted(i).Overlaps(sorted(n)) Then
                                ' Higher Priority wins: token i at 0 with length 5 and priority 1
                                ' against token n at 3 with length 4 and priority 2 invalidates i.
                                ' On a tie, two dicreplace tokens keep the lower rule Preference
                                ' (i if equal), and any other pair keeps i.
                                If sorted(i).Priority > sorted(n).Priority Then
                                    sorted(n).IsInvalid = True
                                ElseIf sorted(i).Priority < sorted(n).Priority Then
                                    sorted(i).IsInvalid = True
                                ElseIf sorted(i).Type = Token.TokenType.dicreplace And sorted(n).Type = Token.TokenType.dicreplace Then
                                    If sorted(i).Cast.DicReplace.Rule.Preference <= sorted(n).Cast.DicReplace.Rule.Preference Then
                                        sorted(n).IsInvalid = True
                                    Else
                                        sorted(i).IsInvalid = True
                                    End If
                                Else
                                    sorted(n).IsInvalid = True
                                End If
                            End If

                        Next
                    End If
                End If
            End Sub
        For i As Integer = 0 To sorted.Count - 1
            check(i)
        Next

        kbLog.Update("ok", 0)
    End Sub

    ''' <summary>
    ''' Records a speech style at index as a Style token that stores the style and its Active flag,
    ''' passing through Add's null check.
    ''' </summary>
    Sub AddStyle(index As Integer, sty As kbTextToSpeech.SpeechStyleID, active As Boolean)
        Dim styl As New Token.Style With {.rd = sty, .Active = active, .Index = index}
        Add(styl)
    End Sub
End Class


End Namespace
