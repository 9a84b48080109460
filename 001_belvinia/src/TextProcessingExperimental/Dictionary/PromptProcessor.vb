' Runs a Draft through the text plugins. First each CRLF-separated line goes through the enabled
' single-line plugins, with its tokens shifted to whole-text offsets. Then the whole draft goes
' through the enabled multi-line plugins, and FilterOverlaps runs last. Dictionary files are
' loaded into the pre, main and post dictionary processors only when their hash changes or a
' reload is forced. Cancellation is checked before each line and each multi-line plugin, so a
' cancelled run leaves the draft partly filled.
Imports belvinia.TextProcessingExperimental.Plugins

Namespace belvinia.TextProcessingExperimental.Dictionary
Class PromptProcessor
    Sub New()
        UpdateDictionaries()
    End Sub
    ''' <summary>
    ''' With AutoLoad False nothing is loaded until UpdateDictionaries is called.
    ''' </summary>
    Sub New(AutoLoad As Boolean)
        If AutoLoad Then UpdateDictionaries()
    End Sub
    Private _DictHash As String
    Overridable Sub UpdateDictionaries(Optional Forced As Boolean = False)
        Dim NewHash As String = DictionaryHash.CalculateHash()
        If Forced OrElse _DictHash <> NewHash Then
            Plugins.PreProcess.Load(DicConfig.DicFiles(DicConfig.DicGroup.PreProcess))
            Plugins.DicProcessor.Load(DicConfig.DicFiles(DicConfig.DicGroup.Dictionary))
            Plugins.PostProcess.Load(DicConfig.DicFiles(DicConfig.DicGroup.PostProcess))
            ' The hash is stored only after all three loads return, so a load that throws leaves
            ' the old hash and the next call tries again.
            _DictHash = NewHash
        End If
    End Sub
    Public ReadOnly Property DictHash As String
        Get
            Return _DictHash
        End Get
    End Property
    Public Sub ProcessPrompt(p As Draft)
        If p.CancellationToken.IsCancellationRequested Then Return
        ProcessPart(p)
        If p.CancellationToken.IsCancellationRequested Then
            kbLog.Add("CANCELLED!", True, 0)
            Return
        End If
        FilterOverlaps.Filter(p)
    End Sub
    Private Sub ProcessPart(p As Draft)
        Dim curPos As Integer = 0
        Dim curLineDraft As Draft
        kbLog.Add("Line processors...", True, 0)
        ' Lines split only on CRLF, so text with bare LF stays one line; curPos is the offset of
        ' each line start in p.Text, e.g. "ab" then "cd" gives 0 and 4.
        For Each l In Split(p.Text, vbCrLf)
            If p.CancellationToken.IsCancellationRequested Then Return
            curLineDraft = New Draft(l, curPos)
            For Each Plugin In Plugins.SinglelineProcessors
                Plugin.Process(curLineDraft)
            Next
            For Each t In curLineDraft
                ' Shifts each line token's Index by the line start so it points into the full text
                ' rather than into the line.
                t.Index += curPos
                p.Add(t)
            Next
            curPos += l.Length + 2
        Next
        kbLog.Update("ok", 0)
        ' Multi-line plugins see the merged tokens of all lines and run in array order:
        ' punctuation, then dictionary.
        For Each Plugin In Plugins.MultilineProcessors
            If p.CancellationToken.IsCancellationRequested Then Return
            kbLog.Add(Plugin.GetType.ToString & "...", True, 0)
            Plugin.Process(p)
            kbLog.Update("ok", 0)
        Next
    End Sub
    ''' <summary>
    ''' Field initializers run in declaration order, so each array must stay below the plugin fields
    ''' it lists or it would hold Nothing.
    ''' </summary>
    Class PluginContainer
        Public DialogAnalyse As New DialogAnalyse
        Public TextFormatting As New TextFormatting
        Public QuotationMarks As New QuotationMarks
        Public Brackets As New Brackets
        Public Images As New Images
        Private Singleline() As iTextProcessingPlugin = {DialogAnalyse, TextFormatting, QuotationMarks, Brackets, Images}

        Public Punctuation As New PunctuationPauses
        Public DicProcessor As New DicProcessorMT
        Private Multiline() As iTextProcessingPlugin = {Punctuation, DicProcessor}

        ''' <summary>
        ''' Pre and post processors are in neither array; UpdateDictionaries loads them and
        ''' StringProcessor calls them directly.
        ''' </summary>
        Public PreProcess As New SerialDicProcessor
        Public PostProcess As New SerialDicProcessor

        ''' <summary>
        ''' Enabled is checked on each enumeration, so toggling a plugin takes effect on the next
        ''' run.
        ''' </summary>
        Public ReadOnly Property SinglelineProcessors As IEnumerable(Of iTextProcessingPlugin)
            Get
                Return Singleline.Where(Function(x) x.Enabled)
            End Get
        End Property

        Public ReadOnly Property MultilineProcessors As IEnumerable(Of iTextProcessingPlugin)
            Get
                Return Multiline.Where(Function(x) x.Enabled)
            End Get
        End Property
    End Class
    Public ReadOnly Plugins As New PluginContainer()
End Class
End Namespace
