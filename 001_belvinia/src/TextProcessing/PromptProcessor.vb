' PromptProcessor owns the plugin set and drives it over a Draft. UpdateDictionaries reloads the
' pre-processing, dictionary and post-processing rule files when their hash or the optimisation
' setting changes, then initializes every plugin. ProcessPrompt runs the single-line plugins on
' each line, then the multiline plugins on the whole draft, then calls InvalidateOverlaps on the
' draft.
Imports belvinia.TextProcessing.Dictionary
Imports belvinia.TextProcessing.Plugins
Namespace belvinia.TextProcessing
Class PromptProcessor

    Public Class PluginContainer
        Public UserPlugins As New List(Of iDraftProcessor)

        Public BiLang As New BiLang() With {.Enabled = False}
        Public DialogAnalyse As New DialogAnalyse
        Public TextFormatting As New TextFormatting
        Public QuotationMarks As New QuotationMarks
        Public Brackets As New Brackets
        Public Images As New Images
        Public Punctuation As New PunctuationPauses
        Public HyperLinks As New Plugins.hyperlinks
        Public DicProcessor As New DicProcessorMT
        Public Property EnableExternal As Boolean = False
        ''' <summary>
        ''' The array captures the plugin objects held by the fields above at construction.
        ''' PreProcess, PostProcess and user plugins are not in it, so GetPlugins never returns
        ''' them.
        ''' </summary>
        Private BuiltInPlugins As iDraftProcessor() =
            {BiLang, DialogAnalyse, TextFormatting, QuotationMarks, Brackets, Images, HyperLinks,
            Punctuation, DicProcessor}
        Public PreProcess As New SerialDicProcessor

        Public PostProcess As New SerialDicProcessor

        Public Function SinglelineProcessors() As IEnumerable(Of iDraftProcessor)
            Return GetPlugins(ProcessingFlags.SingleLine)
        End Function
        Public Function MultilineProcessors() As IEnumerable(Of iDraftProcessor)
            Return GetPlugins(ProcessingFlags.Multiline)
        End Function
        Public Function GetPlugins(flags As ProcessingFlags) As IEnumerable(Of iDraftProcessor)
            Return BuiltInPlugins.Where(
                Function(y)
                    If Not y.Enabled Then Return False
                    ' HasFlag requires every bit of flags to be set. Plugins marked External are
                    ' left out unless EnableExternal is set.
                    If Not y.ProcessingFlags.HasFlag(flags) Then Return False
                    If (Not EnableExternal) AndAlso y.ProcessingFlags.HasFlag(ProcessingFlags.External) Then Return False
                    Return True
                End Function)
        End Function

        Friend Function AllPlugins() As IEnumerable(Of iDraftProcessor)
            ' User plugins appear only here, so they are initialized but not run by ProcessPart.
            Return BuiltInPlugins.Concat(UserPlugins)
        End Function
    End Class

    Public Overridable Sub UpdateDictionaries(Optional Forced As Boolean = False)
        Dim n As String = Dictionary.DictionaryHash.CalculateHash
        ' A change of the optimisation setting forces a reload even when the hash is unchanged.
        If CInt(Me.Plugins.DicProcessor.Optimize) <> SettingsContainer.Settings.Dic.OptimizeSimple Then _
            Forced = True
        If Forced OrElse _DictHash <> n Then

            Me.Plugins.DicProcessor.Optimize = SettingsContainer.Settings.Dic.OptimizeSimple

            Me.Plugins.PreProcess.Load(Dictionary.DicConfig.DicFiles(DicConfig.DicGroup.PreProcess))
            Me.Plugins.DicProcessor.Load(Dictionary.DicConfig.DicFiles(DicConfig.DicGroup.Dictionary))
            Me.Plugins.PostProcess.Load(Dictionary.DicConfig.DicFiles(DicConfig.DicGroup.PostProcess))
            _DictHash = n
        End If


        ' Every plugin is initialized on every call, even when no rules were reloaded.
        For Each p As iDraftProcessor In Me.Plugins.AllPlugins
            p.Initialize()
        Next
    End Sub
    Private _DictHash As String
    Public ReadOnly Property DictHash As String
        Get
            Return _DictHash
        End Get

    End Property

    Public ReadOnly Plugins As New PluginContainer

    ''' <summary>
    ''' The parameterless constructor loads the dictionaries at once; derived classes reach it
    ''' through their implicit base call.
    ''' </summary>
    Sub New()
        Me.New(AutoLoad:=True)
    End Sub

    Sub New(AutoLoad As Boolean)
        If AutoLoad Then UpdateDictionaries()

        Me.Plugins.EnableExternal = True
    End Sub

    Public Sub ProcessPrompt(p As Draft)

        If p.CancellationToken.IsCancellationRequested Then Return

        ProcessPart(p)

        If p.CancellationToken.IsCancellationRequested Then
            kbLog.Add("CANCELLED!", True, 0)
            Return
        End If

        p.InvalidateOverlaps()

    End Sub
    Private Sub ProcessPart(p As Draft)
        Dim i As Integer = 0

        kbLog.Add("Line processors...", True, 0)

        Dim a = Me.Plugins.SinglelineProcessors.ToArray

        ' Each line is processed in its own Draft, and its tokens move to the main draft shifted
        ' by the line's offset. Offsets add two per line for the CRLF, so in "ab" CRLF "cd" the
        ' second line starts at 4.
        For Each l As String In Split(p.Text, vbCrLf)
            If p.CancellationToken.IsCancellationRequested Then Return
            Dim tp As New Draft(l, i)

            For Each w As iDraftProcessor In a
                w.Process(tp)
            Next

            For Each r In tp
                r.Index += i
                p.Add(r)

            Next
            i += l.Length + 2

        Next
        kbLog.Update("ok", 0)

        ' Multiline plugins see the whole draft, including every token from the line pass, and
        ' cancellation is checked before each one.
        For Each w As iDraftProcessor In Me.Plugins.MultilineProcessors()
            If p.CancellationToken.IsCancellationRequested Then Return
            kbLog.Add(w.GetType.ToString & "...", True, 0)
            w.Process(p)
            kbLog.Update("ok", 0)
        Next
    End Sub


End Class

End Namespace
