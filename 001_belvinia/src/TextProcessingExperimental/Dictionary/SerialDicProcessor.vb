' Applies loaded dictionary rules one after another to text, as a token-processing plugin. Load
' clears the collection and has a RuleParser with optimization off push each parsed rule into
' RegexRules. Process(String) runs every rule's replacement over the running text in collection
' order, so later rules see earlier output. The Draft overload runs that over text and dicreplace
' tokens in parallel on the draft's thread pool and updates progress.
Imports System.Text.RegularExpressions
Imports System.Threading

Imports belvinia.TextProcessingExperimental
Imports belvinia.TextProcessingExperimental.Plugins
Imports belvinia.TextProcessingExperimental.WordAnalyse


Namespace belvinia.TextProcessingExperimental.Dictionary

    Public Class SerialDicProcessor : Inherits TextProcessingPluginBase

        ''' <summary>
        ''' With Optimize off, no rule takes the early return, so each one gets an escaped, bounded
        ''' regex Pattern.
        ''' </summary>
        Private Parser As New RuleParser With {.Optimize = False, .RegCache = False}
        Friend RegexRules As New RuleCollection

        ''' <summary>
        ''' ConstructRule reads RegCache when it builds each rule, while Process checks the current
        ''' value.
        ''' </summary>
        Public Property RegexCache As Boolean
            Get
                Return Parser.RegCache
            End Get
            Set(Value As Boolean)
                Parser.RegCache = Value
            End Set
        End Property

        Public Sub Load(ByVal DicFiles() As String)
            Clear()
            Parser.Load(DicFiles, AddressOf RegexRules.Add)
        End Sub
        Public Sub Clear()
            RegexRules.Clear()
        End Sub
        Public Overloads Function Process(ByVal text As String) As String

            ' Result is used as a .NET replacement string on both paths, so $1-style references
            ' expand.
            If RegexCache Then
                For Each r In RegexRules
                    text = r.RegExPattern.Replace(text, r.Result)
                Next
            Else
                For Each r In RegexRules
                    text = Regex.Replace(text, r.Pattern, r.Result)
                Next
            End If

            Return text
        End Function

        Public Overrides Sub Process(p As Draft)
            Dim tokensToProcess = New List(Of Token)
            tokensToProcess.AddRange(p.Where(Function(x) x.Type = Token.TokenType.text Or _
                                             x.Type = Token.TokenType.dicreplace))

            p.Progress.Count = tokensToProcess.Count
            Dim progressLock As New Object

            p.ThreadPool.ForEachParallel(tokensToProcess,
                                         Sub(x)
                                             ' Cancellation is checked per token; tokens skipped
                                             ' this way do not advance Position.
                                             If p.CancellationToken.IsCancellationRequested Then Exit Sub
                                             If x.Type = Token.TokenType.text Then x.Cast.Text.Text = Process(x.Cast.Text.Text)
                                             If x.Type = Token.TokenType.dicreplace Then x.Cast.DicReplace.ReplacementString = Process(x.Cast.DicReplace.ReplacementString)
                                             ' Workers run concurrently, so the shared counter is
                                             ' incremented under a lock.
                                             SyncLock progressLock
                                                 p.Progress.Position += 1
                                             End SyncLock
                                         End Sub, p.CancellationToken)
        End Sub

        Public Overloads Sub Process(p As IEnumerable(Of Token))
            ' CType throws InvalidCastException if the sequence is not a Draft.
            Process(CType(p, Draft))
        End Sub

        Public Overrides ReadOnly Property ProcessingFlags As ProcessingFlags
            Get
                Return Plugins.ProcessingFlags.TokenProcessor
            End Get
        End Property
    End Class
End Namespace
