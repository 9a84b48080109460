' Two prompt processors share the plugin pipeline of PromptProcessor. DebugProcessor runs a single
' string through pre-processing, the line and multiline plugins and post-processing. It then
' appends an empty DicReplace token for each rule held in its rule lists after those calls. It can
' also answer whether a word would match any dictionary rule, caching regex answers in
' cachedwords. ProjectProcessor turns every block of a project into one draft text with block,
' style, newline and empty-line tokens, runs the plugins, applies post-processing per token or in
' one batch, and splits the tokens back into each block's prompt, weighting stage progress by
' three coefficients recomputed in UpdateDictionaries.
Namespace belvinia.TextProcessing
Friend Class DebugProcessor
  Inherits PromptProcessor
  ''' <summary>
  ''' Holds HasWord regex answers per exact word, both True and False. It is cleared whenever
  ''' dictionaries are updated or a regex rule is added, since either can change a cached answer.
  ''' </summary>
  Private cachedwords As New System.Collections.Generic.Dictionary(Of String, Boolean)

  Public Function ProcessString(t As String) As Prompt
    ' Both lists are handed to the plugin calls below. Each rule they hold afterwards becomes an
    ' empty DicReplace token: pre-processing rules at index 0, post-processing rules after the end
    ' of the text.
    Dim pre_rules As New List(Of Dictionary.Rule)
    Dim dic_rules As New List(Of Dictionary.Rule)

    If Plugins.PreProcess.Enabled Then t = Plugins.PreProcess.Process(t, pre_rules)

    Dim dr As New Draft
    dr.Text = t
    dr.ThreadPool = ThreadPool.GetPool("DicDebug")
    ' Runs one step above the configured text priority, capped at 4, the highest ThreadPriority
    ' value. A setting of 2 (Normal) gives 3 (AboveNormal), and a setting of 4 stays 4.
    dr.ThreadPool.ThreadPriorityClass = CType(Math.Min(SettingsContainer.Settings.Performance.PriorityText + 1, 4), System.Threading.ThreadPriority)
    ProcessPrompt(dr)

    Dim pr As Prompt = dr.RebuildPrompt(True)


    ' Post-processing touches only text and dicreplace tokens. It runs in parallel with no
    ' cancellation token, and every call shares the single dic_rules list.
    If Plugins.PostProcess.Enabled Then dr.ThreadPool.ForEachParallel(Of Token)(From y In pr Where y.Type = Token.TokenType.dicreplace Or y.Type = Token.TokenType.text, Sub(x As Token)
                                                                                                                                                         If x.Type = Token.TokenType.text Then x.Cast.Text.re = Plugins.PostProcess.Process(x.Cast.Text.re, dic_rules)
                                                                                                                                                         If x.Type = Token.TokenType.dicreplace Then x.Cast.DicReplace.ReplacementString = Plugins.PostProcess.Process(x.Cast.DicReplace.ReplacementString, dic_rules)
                                                                                                                                                       End Sub, Nothing)


    For Each r In pre_rules
      ' Pre-processing rule markers sit at index 0, before any text, and carry empty strings.
      pr.Add(New Token.DicReplace With {.OriginalString = "", .ReplacementString = "", .Rule = r, .Index = 0})
    Next

    Dim xx = 1
    ' Marker tokens for post-processing rules go one character past the end of the last token in
    ' pr. For example, Index 40 and Length 5 give 46; with an empty prompt they go at 1.
    If pr.Count > 0 Then xx = pr(pr.Count - 1).Index + pr(pr.Count - 1).Length + 1
    For Each r In dic_rules
      pr.Add(New Token.DicReplace With {.OriginalString = "", .ReplacementString = "", .Rule = r, .Index = xx})
    Next
    'have to reorder rules, because we add them partially.
    pr.Sort()

    Return pr
  End Function

  ''' <summary>
  ''' Switches the five formatting-related plugins on or off together; all other plugins are left as
  ''' they are.
  ''' </summary>
  Public Sub New(EnableFormatting As Boolean)

    With Plugins
      .Brackets.Enabled = EnableFormatting
      .DialogAnalyse.Enabled = EnableFormatting
      .Punctuation.Enabled = EnableFormatting
      .QuotationMarks.Enabled = EnableFormatting
      .TextFormatting.Enabled = EnableFormatting
    End With
  End Sub

  Public Overrides Sub UpdateDictionaries(Optional Forced As Boolean = False)
    MyBase.UpdateDictionaries(Forced)
    ' The base constructor calls this override before this class's field initializers run, so
    ' cachedwords is still Nothing during that first call.
    If cachedwords IsNot Nothing Then
      cachedwords.Clear()
    End If
  End Sub


  ''' <summary>
  ''' Exact-pattern tables are checked first and never cached. Regex answers, both positive and
  ''' negative, are cached per exact string until the next update or added regex rule.
  ''' </summary>
  Public Function HasWord(w As String) As Boolean
    If Plugins.DicProcessor.OptimizedCaseSensitive.ContainsKey(w) Then Return True
    If Plugins.DicProcessor.OptimizedIgnoreCase.ContainsKey(w) Then Return True
    Dim flag As Boolean
    If cachedwords.TryGetValue(w, flag) Then Return flag
    ' Regex stages are tried in pipeline order: pre-processing, dictionary, then post-processing.
    ' The first stage that matches ends the search, and the word is cached as True.
    flag = Plugins.PreProcess.RegexRules.IsMatch(w)
    If flag Then
      cachedwords.Add(w, True)
      Return True
    End If
    flag = Plugins.DicProcessor.RegexRules.IsMatch(w)
    If flag Then
      cachedwords.Add(w, True)
      Return True
    End If
    flag = Plugins.PostProcess.RegexRules.IsMatch(w)
    If flag Then
      cachedwords.Add(w, True)
      Return True
    End If
    ' Only a word that no stage matched is cached as False. Add cannot meet a duplicate here
    ' because TryGetValue above has already returned for any cached word.
    cachedwords.Add(w, False)
    Return False
  End Function

  Public Sub AddRule(r As String)
    With Plugins.DicProcessor
      If .Parser.parse(r) Then
        Dim Re = .Parser.Rule
        ' A new rule gets a preference one above the current total of rules held. For example, 3
        ' regex rules plus 15 exact rules give 19.
        Dim p As Integer = .RegexRules.Count + .OptimizedCaseSensitive.Count + .OptimizedIgnoreCase.Count + 1
        Re.Preference = p
        If Not Re.Optimized Then
          .RegexRules.Add(Re)
          ' Only regex additions clear the cache. Exact rules are looked up before the cache in
          ' HasWord, but a new regex could turn a cached False into a match.
          cachedwords.Clear()
        Else
          If Re.IgnoreCase Then
            ' Optimized rules are keyed by their pattern in the table that matches their case
            ' setting.
            .OptimizedIgnoreCase.Add(.Parser.Rule.Pattern, Re)
          Else
            .OptimizedCaseSensitive.Add(.Parser.Rule.Pattern, Re)
          End If
        End If
      End If
    End With
  End Sub

End Class

''' <summary>
''' Processes whole projects through a ProjectTask, sharing that task's progress list and
''' cancellation token.
''' </summary>
Friend Class ProjectProcessor
  Inherits PromptProcessor
  'prompt processor for project
  Private CoeffPre, CoeffDic, CoeffPost As Single
  Public Sub New()
  End Sub
  Public Function CreateTask(proj As kbProject) As ProjectTask
    Return New ProjectTask(proj, Me)
  End Function

  ''' <summary>
  ''' Each coefficient is that stage's share of all regex rules. For example, 2, 6 and 2 rules give
  ''' 0.2, 0.6 and 0.2. With no regex rules, the three stages share progress equally.
  ''' </summary>
  Public Overrides Sub UpdateDictionaries(Optional Forced As Boolean = False)
    MyBase.UpdateDictionaries(Forced)
    With Plugins
      Dim rules As Integer = .PreProcess.RegexRules.Count + .DicProcessor.RegexRules.Count + .PostProcess.RegexRules.Count
      If rules = 0 Then
        CoeffPre = CSng(1 / 3) : CoeffDic = CSng(1 / 3) : CoeffPost = CSng(1 / 3)
        Return
      End If
      CoeffPre = CSng(.PreProcess.RegexRules.Count / rules)
      CoeffDic = CSng(.DicProcessor.RegexRules.Count / rules)
      CoeffPost = CSng(.PostProcess.RegexRules.Count / rules)
    End With
  End Sub

  ''' <summary>
  ''' Runs the three stages on one task and returns early wherever cancellation is seen. Only a run
  ''' that reaches the end stores the dictionary hash, marks the project ready and refreshes
  ''' hyperlinks.
  ''' </summary>
  Public Sub ProcessProject(t As ProjectTask)
    Dim proj As kbProject = t.Proj
    kbLog.Add("************************************************", True, 0)

    kbLog.Add(proj.FullFileName, True, 99)

    'check for cancelation
    Dim cancelToken As System.Threading.CancellationToken = t.Cancellation.Token

    '=pre=process=
    'reading text in sentences
    'spliting into tokens
    'analisys
    Dim PrePromptMaker As New Draft
    ' The draft's thread pool takes its thread count and priority from the performance settings.
    ' Its cancellation token is the task's, so ProcessPrompt sees the same cancellation.
    PrePromptMaker.ThreadPool.MaxThreadCount = SettingsContainer.Settings.Performance.TextThreads
    PrePromptMaker.ThreadPool.ThreadPriorityClass = CType(SettingsContainer.Settings.Performance.PriorityText, System.Threading.ThreadPriority)
    PrePromptMaker.CancellationToken = t.Cancellation.Token
    ' The hash is read before processing but only written to the project at the end, so the
    ' project records the dictionaries that were loaded when it started.
    Dim hash As String = DictHash

    'general cycle for blocks
    Dim pr As New System.Text.StringBuilder

    With PrePromptMaker
      ' Pre-processing progress counts characters: each line adds its length plus two for the line
      ' break, weighted by CoeffPre.
      .Progress = New Progress.CountdownProgressStatus(proj.Blocks.TextLength)
      CType(.Progress, Progress.CountdownProgressStatus).Coeff = CoeffPre
      t.Progress.PartitialProgress.Add(.Progress)

      kbLog.Add("building prompt...", True, 0)
      For Each b In proj.Blocks
        Dim lines() As String = Split(b.Text, vbCrLf)

        ' Every token is placed at the current length of pr, which is the offset in the draft text
        ' where its content begins. A Block token and an active Block style open each block.
        .Add(New Token.Block With {.rc = b, .Index = pr.Length})
        .Add(New Token.Style With {.rd = kbTextToSpeech.SpeechStyleID.Block, .Active = True, .Index = pr.Length})

        'general cycle for block lines
        If Plugins.PreProcess.Enabled Then .ThreadPool.ForParallel(0, lines.Length, Sub(i As Integer)
                                                                                      lines(i) = Plugins.PreProcess.Process(lines(i))
                                                                                    End Sub, cancelToken)
        ' emptylinecount tracks runs of blank or whitespace-only lines. Non-empty lines are
        ' wrapped in Narration style on and off tokens, and only the first line of a blank run
        ' gets an emptyline token, placed after its line break. For lines A, blank, blank, B the
        ' counts are 0, 1, 2, 0, giving one emptyline token.
        Dim emptylinecount As Integer = 0
        For Each s In lines

          If String.IsNullOrWhiteSpace(s) Then
            emptylinecount += 1
          Else
            emptylinecount = 0
          End If

          If emptylinecount = 0 Then _
            .Add(New Token.Style With {.rd = kbTextToSpeech.SpeechStyleID.Narration, .Active = True, .Index = pr.Length})
          pr.Append(s)
          If emptylinecount = 0 Then _
            .Add(New Token.Style With {.rd = kbTextToSpeech.SpeechStyleID.Narration, .Active = False, .Index = pr.Length})

          ' The NewLine token is placed at the line break and covers the two characters of
          ' vbCrLf, as does the +2 in the progress step.
          .Add(New Token.NewLine With {.Index = pr.Length})
          pr.Append(vbCrLf)
          If emptylinecount = 1 Then .Add(New Token.Punctuation With {.PunctuationMark = "emptyline", .Index = pr.Length})
          CType(.Progress, Progress.CountdownProgressStatus).Value += s.Length + 2
        Next

        ' Closing the Block style and adding an extra line break leaves a blank line between
        ' blocks in the draft text.
        .Add(New Token.Style With {.rd = kbTextToSpeech.SpeechStyleID.Block, .Active = False, .Index = pr.Length})
        .Add(New Token.NewLine With {.Index = pr.Length})
        pr.Append(vbCrLf)
        ' Cancellation is checked once per block; returning here leaves the draft text unset and
        ' the project not ready.
        If cancelToken.IsCancellationRequested Then Return
      Next
      .Text = pr.ToString

      'fill benchmark, if necessary
      If t.Benchmark IsNot Nothing Then
        ' The benchmark treats the whole text as a single chunk. It counts exact dictionary rules
        ' as simple rules and regex rules from all three stages together.
        t.Benchmark.Proj = t.Proj.pFileName
        t.Benchmark.TextLength = pr.Length
        t.Benchmark.ChunkSize = pr.Length
        t.Benchmark.ChunkCount = 1
        t.Benchmark.RulesSimple = Plugins.DicProcessor.OptimizedCaseSensitive.Count + Plugins.DicProcessor.OptimizedIgnoreCase.Count
        t.Benchmark.RulesRegEx = Plugins.DicProcessor.RegexRules.Count + Plugins.PreProcess.RegexRules.Count + Plugins.PostProcess.RegexRules.Count
        t.Benchmark.ThreadCount = .ThreadPool.MaxThreadCount
        t.Benchmark.Priority = CStr(CInt(.ThreadPool.ThreadPriorityClass))
      End If
      kbLog.Update("ok", 0)

      'check for cancelation
      If cancelToken.IsCancellationRequested Then Return


      '=processing&dictionary==
      'replacing words
      .Progress = New Progress.CountdownProgressStatus(proj.Blocks.TextLength)
      ' The dictionary stage starts a fresh countdown over the same text length, weighted by
      ' CoeffDic.
      CType(.Progress, Progress.CountdownProgressStatus).Coeff = CoeffDic
      t.Progress.PartitialProgress.Add(.Progress)
      ' These plugin switches come from the project's own statistics and must be set before
      ' ProcessPrompt runs the plugins.
      Plugins.BiLang.Enabled = SettingsContainer.Settings.TTS.BiLang.Enabled AndAlso proj.Stat.BiLang
      Plugins.DialogAnalyse.Enabled = proj.Stat.dialAnFlag
      Plugins.DicProcessor.Enabled = proj.Stat.dictFlag
      Plugins.DicProcessor.AllowNumeric = proj.Stat.dictNum
      ProcessPrompt(PrePromptMaker)

      ' Cancellation during the plugins leaves the draft unrebuilt and the project's blocks
      ' untouched.
      If CType(.CancellationToken, System.Threading.CancellationToken).IsCancellationRequested Then
        kbLog.Add("CANCELLED!", True, 0)
        Return
      End If
      Dim r As Prompt = .RebuildPrompt(False)


      ' Post-processing runs only when it is enabled and has regex rules. The
      ' OptimizePostprocessing setting chooses between a parallel pass per token and one batch
      ' pass over the joined text.
      If Plugins.PostProcess.Enabled AndAlso Plugins.PostProcess.RegexRules.Count > 0 Then
        kbLog.Add("postprocessing " & Plugins.PostProcess.RegexRules.Count & "...", True, 0)
        If Not SettingsContainer.Settings.Dic.OptimizePostprocessing Then
          ' Progress here counts tokens. It is incremented under a lock on the progress object
          ' because the iterations run in parallel.
          .Progress = New Progress.CountdownProgressStatus With {.Coeff = CoeffPost, .TargetValue = r.Count}
          t.Progress.PartitialProgress.Add(.Progress)
          If Plugins.PostProcess.Enabled Then .ThreadPool.ForEachParallel(Of Token)(r, Sub(x As Token)
                                                                                         If x.Type = Token.TokenType.text Then x.Cast.Text.re = Plugins.PostProcess.Process(x.Cast.Text.re)
                                                                                         If x.Type = Token.TokenType.dicreplace Then x.Cast.DicReplace.ReplacementString = Plugins.PostProcess.Process(x.Cast.DicReplace.ReplacementString)
                                                                                         SyncLock .Progress
                                                                                           CType(.Progress, Progress.CountdownProgressStatus).Value += 1
                                                                                         End SyncLock

                                                                                       End Sub, CType(.CancellationToken, System.Threading.CancellationToken))
        Else
          ' Batch mode joins the strings of text, dicreplace, insert and replace tokens, each
          ' followed by delimiter d. It runs the post-processing rules once over the whole string
          ' and splits the result back; i counts the joined pieces.
          Dim d As String = vbCrLf & ChrW(&HFE00) & vbCrLf
          Dim i As Integer = 0
          Dim sb As New System.Text.StringBuilder
          For Each x In r
            If x.IsInvalid Then Continue For
            Select Case x.Type
              Case Token.TokenType.text
                sb.Append(x.Cast.Text.re)
                sb.Append(d)
                i += 1
              Case Token.TokenType.dicreplace
                sb.Append(x.Cast.DicReplace.ReplacementString)
                sb.Append(d)
                i += 1
              Case Token.TokenType.insert
                sb.Append(x.Cast.Insert.Text)
                sb.Append(d)
                i += 1
              Case Token.TokenType.replace
                sb.Append(x.Cast.Replace.ReplacementString)
                sb.Append(d)
                i += 1
            End Select
          Next

          ' In batch mode the progress target is the number of post-processing regex rules rather
          ' than the number of tokens.
          .Progress = New Progress.CountdownProgressStatus With {.Coeff = CoeffPost, .TargetValue = Plugins.PostProcess.RegexRules.Count}
          t.Progress.PartitialProgress.Add(.Progress)

          Dim xx As String = Plugins.PostProcess.Process(sb.ToString, .Progress)

          ' Every piece is followed by d, so Split normally yields i + 1 parts with an empty last
          ' one; 3 pieces give 4 parts. Fewer than i parts means a rule removed or merged a
          ' delimiter. The pass then falls back to per-token processing on the still unchanged
          ' tokens, and that fallback rewrites only text and dicreplace tokens.
          Dim xr() As String = Split(xx, d)
          If xr.Length < i Then
            .ThreadPool.ForEachParallel(Of Token)(r, Sub(x As Token)
                                                       If x.Type = Token.TokenType.text Then x.Cast.Text.re = Plugins.PostProcess.Process(x.Cast.Text.re)
                                                       If x.Type = Token.TokenType.dicreplace Then x.Cast.DicReplace.ReplacementString = Plugins.PostProcess.Process(x.Cast.DicReplace.ReplacementString)
                                                       SyncLock .Progress
                                                         CType(.Progress, Progress.CountdownProgressStatus).Value += 1
                                                       End SyncLock

                                                     End Sub, CType(.CancellationToken, System.Threading.CancellationToken))
          Else
            ' The queue is read in the same order and with the same filter used to build the
            ' string, so the n-th part goes back to the n-th token. Extra parts, such as the empty
            ' last one, are left unread.
            Dim rd As New Queue(Of String)(xr)
            For Each x In r
              If x.IsInvalid Then Continue For
              Select Case x.Type
                Case Token.TokenType.text
                  x.Cast.Text.re = rd.Dequeue
                Case Token.TokenType.dicreplace
                  x.Cast.DicReplace.ReplacementString = rd.Dequeue
                Case Token.TokenType.insert
                  x.Cast.Insert.Text = rd.Dequeue
                Case Token.TokenType.replace
                  x.Cast.Replace.ReplacementString = rd.Dequeue
              End Select
            Next

          End If
        End If

        If CType(.CancellationToken, System.Threading.CancellationToken).IsCancellationRequested Then
          kbLog.Add("CANCELLED!", True, 0)
          Return
        End If
        kbLog.Update("ok", 0)
      End If


      'masteringprompt
      'dumping file
      'rebuilding project

      Dim bl As Prompt = Nothing
      kbLog.Add("rebuilding project...", True, 0)
      ' Each Block token clears its block's prompt and starts filling it, so every token up to the
      ' next Block token, the Block token itself included, goes to that block. The loop requires
      ' the first token of r to be a Block token, since bl starts as Nothing.
      For Each x In r
        If x.Type = Token.TokenType.block Then
          bl = x.Cast.Block.rc.Prompt
          bl.Clear()
        End If
        bl.Add(x)
      Next
      kbLog.Update("ok", 0)
      kbLog.Add("Processing Complete!   ----------->", True, 0)
      kbLog.Update("", 99)
      ' Storing the hash captured at the start together with Ready marks the project as processed,
      ' after which hyperlink indexes are refreshed.
      proj.Stat.DictHash = hash
      proj.Stat.Ready = True
      belvinia.TextProcessing.Plugins.hyperlinks.Reindicate(proj)
    End With
  End Sub
End Class
End Namespace
