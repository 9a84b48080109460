' Rewrites text with rules loaded from dictionary files, each line "pattern=result", in three
' lists applied in turn: preprocess rules rewrite the whole text one by one, main rules are first
' collected as matches against one snapshot and then spliced in a single pass, and postprocess
' rules rewrite the result. Angle brackets are swapped for placeholder characters on the way in
' and restored at the end, both in the text and in every rule result. Plain whole-word rules can
' go into two word dictionaries looked up per token instead of becoming regexes. LoadMDic or
' LoadDict must fill the lists before Process is called.
Imports System.Collections.Generic
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Threading.Tasks
Imports System.IO
Imports System.Security.Cryptography

Namespace belvinia
Friend Class DicProcessor
    Implements IDisposable
    Implements ICloneable

    ''' <summary>
    ''' Created lazily on first use of CurrentHash and then shared by all instances.
    ''' </summary>
    Private Shared md5Hasher As MD5

    Friend Event UpdateProgress(Progress As Integer)

    ''' <summary>
    ''' Main, preprocess and postprocess rule lists; each is filled in file load order, and a rule's
    ''' order field, which decides overlaps in Process, follows that load order.
    ''' </summary>
    Friend Dic As New List(Of DicRule)
    Friend DicRpre As New List(Of DicRule)
    Friend DicRpost As New List(Of DicRule)

    ''' <summary>
    ''' Static string of all possible symbols in rule patterns
    ''' </summary>
    ''' <remarks></remarks>
    Private sSymb() As Char = {" "c, _
                             ","c, _
                             "."c, _
                             ControlChars.Cr, _
                             ControlChars.Lf, _
                             "!"c, _
                             "?"c, _
                             ":"c, _
                             ";"c, _
                             "("c, _
                             ")"c, _
                             ControlChars.Quote, _
                             "_"c, _
                             "%"c, _
                             "-"c _
                             }

    ''' <summary>
    ''' Collection of case-insensitive simple word rules
    ''' </summary>
    ''' <remarks>
    ''' For this rules, used simple replace, not regex.
    ''' </remarks>
    Private SimpleDic As New Dictionary(Of String, DicRule)(System.StringComparer.Create(System.Globalization.CultureInfo.CurrentCulture, True))

    ''' <summary>
    ''' Collection of case-sensitive simple word rules
    ''' </summary>
    ''' <remarks>
    ''' For this rules, used simple replace, not regex.
    ''' </remarks>
    Private SimpleDicC As New Dictionary(Of String, DicRule)(System.StringComparer.Create(System.Globalization.CultureInfo.CurrentCulture, False))

    ''' <summary>
    ''' Selects replace method.
    ''' 0 - Simple, quick replace method: single-threaded, replace in whole text one-by-one
    ''' 1 - Collect match indexes from original text in all threads, then filter them and replace in one thread
    ''' </summary>
    Friend RepMode As Integer = 1

    ''' <summary>
    ''' When set, addRule builds a Regex object for each plain rule and Process reuses it; otherwise
    ''' the static Regex methods are called with the pattern string and options every time.
    ''' </summary>
    Private RegCache As Boolean

    ''' <summary>
    ''' Nonzero lets addRule put plain word rules into the simple dictionaries; in RepMode 0 the
    ''' value 1 applies them before the regex rules and 2 after.
    ''' </summary>
    Private Optimize As Integer = 0

    ''' <summary>
    ''' Filled only when LogRules is set: rules that changed the text or whose match was kept, and
    ''' rules whose match lost an overlap.
    ''' </summary>
    Friend UsedRules As New List(Of DicRule)
    Friend SkippedRules As New List(Of DicRule)
    Friend LogRules As Boolean = False

    ''' <summary>
    ''' Passed as the NoDup flag when the main dictionary is loaded, so a repeated raw pattern in
    ''' any main file is counted in RulesDup and skipped.
    ''' </summary>
    Friend SkipDup As Boolean = True
    ''' <summary>
    ''' When cleared, matches of rules whose result carries a number directive are dropped instead
    ''' of being converted.
    ''' </summary>
    Friend AllowNumeric As Boolean = True
    ''' <summary>
    ''' Upper-case Roman numerals in the text become numbers before the rules run.
    ''' </summary>
    Friend AllowRoman As Boolean = False
    ''' <summary>
    ''' Chooses between collecting main rule matches in the calling thread and a Parallel.ForEach
    ''' over the rules.
    ''' </summary>
    Friend SingleThread As Boolean = True
    ''' <summary>
    ''' Hands each number directive found in an expanded result to NumberToString.
    ''' </summary>
    Private rNum As New MatchEvaluator(AddressOf MatchToNumeric)
    Friend mtPriority As Threading.ThreadPriority = Threading.ThreadPriority.Normal

    ''' <summary>
    ''' Regex-mode rules whose pattern failed to compile; only their count is published.
    ''' </summary>
    Private Invalid As New List(Of DicRule)

    ''' <summary>
    ''' Counters set at the end of LoadMDic; RulesRegex counts all three rule lists together.
    ''' </summary>
    Friend RulesSimple As UInteger
    Friend RulesSimpleC As UInteger
    Friend RulesRegex As UInteger
    Friend RulesDup As UInteger
    Friend RulesInvalid As UInteger

    ''' <summary>
    ''' Writes an optional prefix, the lower-cased file name, its size and its UTC write time in
    ''' ticks into the hash stream.
    ''' </summary>
    Private Shared Sub WriteFIhash(w As BinaryWriter, fn As String, prefix As String)
        Dim f As FileInfo = New FileInfo(fn)
        If prefix.Length > 0 Then w.Write(prefix)
        w.Write(f.Name.ToLower)
        w.Write(f.Length)
        w.Write(f.LastWriteTimeUtc.Ticks)
    End Sub

    ''' <summary>
    ''' Fingerprint of the active dictionary files: relative name, size and write time of each file,
    ''' in GetDicFiles order, hashed with MD5 and returned as hex, so adding, removing, editing or
    ''' reordering a file changes it.
    ''' </summary>
    Friend Shared ReadOnly Property CurrentHash As String
        Get
            Dim files As String = SettingsContainer.Settings.Dic.dicfiles
            Dim filesPreprocess As String = SettingsContainer.Settings.Dic.dicfilesPreprocess
            Dim filesPostprocess As String = SettingsContainer.Settings.Dic.dicfilesPostprocess
            Dim hash As Byte()


            Dim m As New MemoryStream
            Dim writer As New BinaryWriter(m)
            ' Skips the dictionary folder and its separator so only the part below it is hashed; a
            ' preprocess file "Dic\1\a.dic" contributes "1\a.dic".
            Dim start As Integer = DicFolder.Length + 1

            For Each filename As String In GetDicFiles(DicGroup.AllActive)
                Dim f As New FileInfo(filename)
                If f.Exists Then
                    writer.Write(filename.ToLower.Substring(start))
                    writer.Write(f.Length)
                    writer.Write(f.LastWriteTimeUtc.Ticks)
                End If
            Next

            If md5Hasher Is Nothing Then
                md5Hasher = MD5.Create
            End If

            ' The writer has filled the stream, so it is rewound before hashing or ComputeHash
            ' would read nothing.
            m.Seek(0, SeekOrigin.Begin)
            hash = md5Hasher.ComputeHash(m)
            writer.Close()
            m.Close()
            Return ByteArrayToHEX.convert(hash)
        End Get
    End Property

    ''' <summary>
    ''' Bit flags; AllActive is 7 and AllFiles is 15, so HasFlag tests each group separately.
    ''' </summary>
    Private Enum DicGroup
        ''' <summary> By default, select only enabled files from every dictionary </summary>
        AllActive = PreProcess Or Dictionary Or PostProcess

        ''' <summary> By default, select all files from every dictionary </summary>
        AllFiles = PreProcess Or Dictionary Or PostProcess Or IncludeDisabled

        PreProcess = 1

        PostProcess = 2

        Dictionary = 4

        IncludeDisabled = 8

    End Enum

    ''' <summary>
    ''' Preprocess files live in Dic\1, postprocess in Dic\2, and any other group value maps to Dic
    ''' itself.
    ''' </summary>
    Private Shared ReadOnly Property DicFolder(Optional Group As DicGroup = DicGroup.Dictionary) As String
        Get
            If Group = DicGroup.PreProcess Then
                Return IO.Path.Combine(appPath(""), "Dic\1")
            ElseIf Group = DicGroup.PostProcess Then
                Return IO.Path.Combine(appPath(""), "Dic\2")
            Else
                Return IO.Path.Combine(appPath(""), "Dic")
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns full paths in preprocess, main, postprocess order, each group sorted by name; names
    ''' listed in settings that don't exist are silently dropped.
    ''' </summary>
    Private Shared Function GetDicFiles(Group As DicGroup) As String()
        Dim l As New List(Of String)
        Dim tmp() As String

        If Group.HasFlag(DicGroup.PreProcess) Then

            'Preprocess
            If Not Directory.Exists(DicFolder(DicGroup.PreProcess)) Then
                tmp = New String() {}
            ElseIf (SettingsContainer.Settings.Dic.dicfilesPreprocess = "*") Or Group.HasFlag(DicGroup.IncludeDisabled) Then
                tmp = Directory.GetFiles(DicFolder(DicGroup.PreProcess), "*.dic")
            Else
                tmp = Split(SettingsContainer.Settings.Dic.dicfilesPreprocess, ",")
            End If

            Array.Sort(tmp)

            For Each d As String In tmp
                ' Directory.GetFiles already returns rooted paths, and Path.Combine returns a
                ' rooted second argument unchanged, so both branches end as full paths.
                d = IO.Path.Combine(DicFolder(DicGroup.PreProcess), d)
                If File.Exists(d) Then l.Add(d)
            Next
        End If

        ' Unlike the other two groups, the main folder isn't checked for existence before listing.
        If Group.HasFlag(DicGroup.Dictionary) Then

            'Dictionary
            If (SettingsContainer.Settings.Dic.dicfiles = "*") Or Group.HasFlag(DicGroup.IncludeDisabled) Then
                tmp = Directory.GetFiles(DicFolder(DicGroup.Dictionary), "*.dic")
            Else
                tmp = Split(SettingsContainer.Settings.Dic.dicfiles, ",")
            End If

            Array.Sort(tmp)

            For Each d As String In tmp
                d = IO.Path.Combine(DicFolder(DicGroup.Dictionary), d)
                If File.Exists(d) Then l.Add(d)
            Next

        End If

        If Group.HasFlag(DicGroup.PostProcess) Then

            'Postprocess
            If Not Directory.Exists(DicFolder(DicGroup.PostProcess)) Then
                tmp = New String() {}
            ElseIf (SettingsContainer.Settings.Dic.dicfilesPostprocess = "*") Or Group.HasFlag(DicGroup.IncludeDisabled) Then
                tmp = Directory.GetFiles(DicFolder(DicGroup.PostProcess), "*.dic")
            Else
                tmp = Split(SettingsContainer.Settings.Dic.dicfilesPostprocess, ",")
            End If

            Array.Sort(tmp)

            For Each d As String In tmp
                d = IO.Path.Combine(DicFolder(DicGroup.PostProcess), d)
                If File.Exists(d) Then l.Add(d)
            Next
        End If

        Return l.ToArray
    End Function

    ''' <summary>
    ''' Shared with the caller so it can read how many rules exist and how many have been applied
    ''' while Process runs.
    ''' </summary>
    Friend Class ProgressInfo
        Public RulesCount As Long
        Public RulesProcessed As Long
        Public TextLength As Long
    End Class

    ''' <summary>
    ''' One candidate replacement found in the text snapshot: start, length, the rule that produced
    ''' it and its already expanded result.
    ''' </summary>
    Private Class RuleMatch
        Implements IComparable(Of RuleMatch)

        Public Index As Integer
        Public Length As Integer
        Public Rule As DicRule
        Public Result As String

        Public Sub New(Index As Integer, Length As Integer, Rule As DicRule, Result As String)
            MyBase.New
            Me.Index = Index
            Me.Length = Length
            Me.Rule = Rule
            Me.Result = Result
        End Sub

        ''' <summary>
        ''' Orders by start position only, which is what the splice step in Process needs.
        ''' </summary>
        Public Function CompareTo(other As RuleMatch) As Integer Implements IComparable(Of RuleMatch).CompareTo
            Return Index - other.Index
        End Function
    End Class

    ''' <summary>
    ''' Cache and optimization settings are read once here; changing them later in settings doesn't
    ''' affect an existing instance.
    ''' </summary>
    Public Sub New()
        RegCache = SettingsContainer.Settings.Dic.CacheRegEx
        RepMode = 1
        Optimize = SettingsContainer.Settings.Dic.OptimizeSimple
    End Sub

    ''' <summary>
    ''' Groups 1 to 3 are the number, the second field and the digit of a number directive matched
    ''' by numResult.
    ''' </summary>
    Private Function MatchToNumeric(n As Match) As String
        Return NumberToString(n.Groups(1).Value, n.Groups(2).Value, n.Groups(3).Value)
    End Function

    Friend Function Process(txt As String) As String
        Return Process(txt, New ProgressInfo())
    End Function

    ''' <summary>
    ''' The older name of Process.
    ''' </summary>
    Friend Function Dict(txt As String) As String
        Return Process(txt)
    End Function

    ''' <summary>
    ''' Null or empty input returns an empty string before any rule or progress update runs.
    ''' </summary>
    Friend Function Process(txt As String, Progress As ProgressInfo) As String
        If String.IsNullOrEmpty(txt) Then Return ""
        If AllowRoman Then txt = RepRoman(txt)

        ' Real angle brackets are hidden as placeholders so rule patterns, whose own brackets are
        ' converted the same way, match them consistently; the last step turns every run of
        ' placeholders back into one bracket, so "<<" comes back as "<".
        txt = txt.Replace("<"c, "ˊ"c).Replace(">"c, "ˋ"c)    'Remove rep char

        ' Logs are reset per call, so they describe only the most recent text.
        If LogRules Then
            UsedRules.Clear()
            SkippedRules.Clear()
        End If

        ' RepMode 0 runs only the main list, each rule rewriting the output of the previous one,
        ' so later rules can match text earlier rules produced.
        If RepMode = 0 Then
            'Old, simple algo
            Progress.RulesCount = Dic.Count

            'Do simple replace
            If Optimize = 1 Then txt = DictSimple(txt)

            If RegCache Then
                For Each r As DicRule In Dic
                    txt = r.RegExPattern.Replace(txt, r.Result)
                    Progress.RulesProcessed += 1
                Next
            Else
                For Each r As DicRule In Dic
                    txt = System.Text.RegularExpressions.Regex.Replace(txt, r.Pattern, r.Result, r.RegExOpt)
                    Progress.RulesProcessed += 1
                Next
            End If

            'Do simple replace
            If Optimize = 2 Then txt = DictSimple(txt)

        Else
            'New way
            Dim ms As List(Of RuleMatch)
            ' The total counts all three lists even though simple dictionary words aren't counted
            ' as they are found.
            Progress.RulesCount = DicRpre.Count + Dic.Count + DicRpost.Count

            'Preprocessing section
            If LogRules Then
                ' tmp holds the text before each rule, so a rule is logged only when its
                ' replacement actually changed something.
                Dim tmp As String = txt
                If RegCache Then
                    For Each r As DicRule In DicRpre
                        txt = r.RegExPattern.Replace(txt, r.Result)
                        If tmp <> txt Then
                            UsedRules.Add(r)
                            tmp = txt
                        End If
                        Progress.RulesProcessed += 1
                    Next
                Else
                    For Each r As DicRule In DicRpre
                        txt = Regex.Replace(txt, r.Pattern, r.Result, r.RegExOpt)
                        Progress.RulesProcessed += 1
                        If tmp <> txt Then
                            UsedRules.Add(r)
                            tmp = txt
                        End If
                    Next
                End If
            Else
                If RegCache Then
                    For Each r As DicRule In DicRpre
                        txt = r.RegExPattern.Replace(txt, r.Result)
                        Progress.RulesProcessed += 1
                    Next
                Else
                    For Each r As DicRule In DicRpre
                        txt = Regex.Replace(txt, r.Pattern, r.Result, r.RegExOpt)
                        Progress.RulesProcessed += 1
                    Next
                End If
            End If

            'process
            ms = New List(Of RuleMatch)
            ' Simple dictionary words are found as tokens between word boundaries; the
            ' case-sensitive dictionary is tried first, so it wins when both hold the same word.
            If Optimize Then
                Dim st As MatchCollection = Regex.Matches(txt, "\b[^" & TagRepChars & "]+?\b")

                Dim simpleresult As DicRule = Nothing
                For Each m As Match In st
                    If SimpleDicC.TryGetValue(m.Value, simpleresult) Then
                        ms.Add(New RuleMatch(m.Index, m.Length, simpleresult, simpleresult.Result))
                    ElseIf SimpleDic.TryGetValue(m.Value, simpleresult) Then
                        ms.Add(New RuleMatch(m.Index, m.Length, simpleresult, simpleresult.Result))
                    End If
                Next
            End If

            ' All main rules match against the same txt here, so no rule sees another's output;
            ' conflicts are settled afterwards by the overlap filter.
            If SingleThread Then
                'Single thread, all regexes in one thread
                For Each r As DicRule In Dic
                    Dim st As MatchCollection

                    If RegCache Then
                        st = r.RegExPattern.Matches(txt)
                    Else
                        st = Regex.Matches(txt, r.Pattern, r.RegExOpt)
                    End If

                    For Each m As Match In st
                        ' For a number rule the result is expanded first, then every directive in
                        ' it is replaced by NumberToString output; these matches keep the full
                        ' regex span and ignore the collocation offsets.
                        If r.IsNumeric Then
                            If AllowNumeric Then
                                Dim tr As String = m.Result(r.Result)
                                tr = numResult.Replace(tr, rNum)
                                ms.Add(New RuleMatch(m.Index, m.Length, r, tr))
                            End If
                        Else
                            ' MatchOffset and MatchLenOffset narrow the span to the part that
                            ' differs; for "big dog=big cat" a match at 10 of length 7 becomes
                            ' index 14, length 3, result "cat".
                            ms.Add(New RuleMatch(m.Index + r.MatchOffset, m.Length - r.MatchLenOffset, r, m.Result(r.Result)))
                        End If
                    Next
                    Progress.RulesProcessed += 1
                Next
            Else
                'Heavy-Threaded regex collect
                Dim p As New ParallelOptions
                ' Thread count comes from settings and is clamped to 1..8.
                Dim tt As Integer = SettingsContainer.Settings.Performance.TextThreads
                If tt < 1 Then tt = 1
                If tt > 8 Then tt = 8   'actially 8 is way too much, but let it be here.
                p.MaxDegreeOfParallelism = tt
                Parallel.ForEach(Dic, p,
                    Sub(r As DicRule, ts As ParallelLoopState, l As Long)
                        ' Runs on pool threads, so the priority set here stays on that thread
                        ' after the loop.
                        Threading.Thread.CurrentThread.Priority = mtPriority
                        Dim st As MatchCollection

                        If RegCache Then
                            st = r.RegExPattern.Matches(txt)
                        Else
                            st = Regex.Matches(txt, r.Pattern, r.RegExOpt)
                        End If

                        For Each m As Match In st
                            If r.IsNumeric Then
                                If AllowNumeric Then
                                    Dim tr As String = m.Result(r.Result)
                                    tr = numResult.Replace(tr, rNum)
                                    ' ms is shared by all workers, so every add is locked; the
                                    ' order of entries therefore varies between runs.
                                    SyncLock ms
                                        ms.Add(New RuleMatch(m.Index, m.Length, r, tr))
                                    End SyncLock
                                End If
                            Else
                                SyncLock ms
                                    ms.Add(New RuleMatch(m.Index + r.MatchOffset, m.Length - r.MatchLenOffset, r, m.Result(r.Result)))
                                End SyncLock
                            End If
                        Next
                        ' Progress is shared with the caller and with other workers, so the count
                        ' is raised atomically.
                        Threading.Interlocked.Increment(Progress.RulesProcessed)
                    End Sub)
            End If

            'Paranoic removal of any match that contains inside other (aily those which SubGroups in others). because i don't have reason to support such matches.
            For i As Integer = 0 To ms.Count - 1
                ' Marks a match dead by setting Index to -1; for every overlapping pair the one
                ' whose rule has the lower order survives, and on equal order the earlier list
                ' entry survives. Example: a rule with order 3 matching 5..8 and one with order 9
                ' matching 7..9 overlap, so the second is dropped.
                If ms(i).Index = -1 Then Continue For
                For j As Integer = ms.Count - 1 To i + 1 Step -1
                    If ms(j).Index <> -1 AndAlso ms(j).Index < (ms(i).Index + ms(i).Length) AndAlso (ms(j).Index + ms(j).Length) > ms(i).Index Then
                        'ms(i) контейнит ms(j) или частично перекрывается.
                        If ms(i).Rule.order <= ms(j).Rule.order Then
                            ' Removing j leaves i alive, so the scan of later entries continues.
                            ms(j).Index = -1
                        Else
                            ms(i).Index = -1
                            ' Once i is removed there is nothing left to compare it with.
                            Exit For
                        End If
                    End If
                Next
            Next

            'Remove marked matches
            For i As Integer = ms.Count - 1 To 0 Step -1
                ' Walks backwards so RemoveAt doesn't shift entries still to be checked.
                If ms(i).Index = -1 Then
                    If LogRules Then SkippedRules.Add(ms(i).Rule)
                    ms.RemoveAt(i)
                End If
            Next

            'リストのソート(Specific).
            ms.Sort()


            'Replace small text
            Dim newOut As New StringBuilder
            ' After sorting, matches are disjoint and ascending, so d, the end of the last
            ' replaced span, only grows; for "ab cd ef" with a match at 3 of length 2 and result
            ' "X" the output is "ab X ef".
            Dim d As Integer = 0
            For Each mm In ms
                If mm.Index > d Then newOut.Append(txt.Substring(d, mm.Index - d))
                d = mm.Index + mm.Length
                newOut.Append(mm.Result)
                If LogRules Then UsedRules.Add(mm.Rule)
            Next
            If d < txt.Length Then newOut.Append(txt.Substring(d, txt.Length - d))
            txt = newOut.ToString

            'PostProcess section
            If LogRules Then
                ' Postprocess rules see the spliced text and, like preprocess ones, rewrite it one
                ' after another.
                Dim tmp As String = txt
                If RegCache Then
                    For Each r As DicRule In DicRpost
                        txt = r.RegExPattern.Replace(txt, r.Result)
                        If tmp <> txt Then
                            UsedRules.Add(r)
                            tmp = txt
                        End If
                        Progress.RulesProcessed += 1
                    Next
                Else
                    For Each r As DicRule In DicRpost
                        txt = Regex.Replace(txt, r.Pattern, r.Result, r.RegExOpt)
                        If tmp <> txt Then
                            UsedRules.Add(r)
                            tmp = txt
                        End If
                        Progress.RulesProcessed += 1
                    Next
                End If
            Else
                If RegCache Then
                    For Each r As DicRule In DicRpost
                        txt = r.RegExPattern.Replace(txt, r.Result)
                        Progress.RulesProcessed += 1
                    Next
                Else
                    For Each r As DicRule In DicRpost
                        txt = Regex.Replace(txt, r.Pattern, r.Result, r.RegExOpt)
                        Progress.RulesProcessed += 1
                    Next
                End If
            End If
        End If


        ' Placeholder runs are collapsed, so adjacent brackets produced by the text or by results
        ' merge into one.
        txt = Regex.Replace(txt, "ˊ+", "<")
        txt = Regex.Replace(txt, "ˋ+", ">")
        Return txt
    End Function

    ''' <summary>
    ''' Load dictionary from /Dic folder
    ''' </summary>
    ''' <param name="ldic">Filenames separated by , or *</param>
    ''' <remarks></remarks>
    Friend Sub LoadMDic(Optional ldic As String = "", Optional ldicpre As String = "", Optional ldicpost As String = "")
        ' Each argument left empty falls back to the matching settings value; "*" means every .dic
        ' file in the folder and anything else is a comma-separated list of names.
        Dim tmp() As String
        Dim d As String
        Dim dfolder As String


        If String.IsNullOrEmpty(ldic) Then ldic = SettingsContainer.Settings.Dic.dicfiles
        If String.IsNullOrEmpty(ldicpre) Then ldicpre = SettingsContainer.Settings.Dic.dicfilesPreprocess
        If String.IsNullOrEmpty(ldicpost) Then ldicpost = SettingsContainer.Settings.Dic.dicfilesPostprocess

        ' DicRpre and DicRpost are cleared later, just before each is reloaded; Dup is cleared so
        ' duplicate checks span all main files of this load only.
        Dic.Clear()
        SimpleDic.Clear()
        SimpleDicC.Clear()
        Dup.Clear()
        Invalid.Clear()
        RulesDup = 0

        dfolder = DicFolder(DicGroup.Dictionary)


        ' Dictionary
        If ldic = "*" Then
            tmp = Directory.GetFiles(dfolder, "*.dic")
        Else
            tmp = Split(ldic, ",")
        End If

        ' Sorting fixes load order, and load order sets each rule's order, which decides which
        ' match wins an overlap.
        Array.Sort(tmp)

        For Each d In tmp
            d = IO.Path.Combine(dfolder, d)
            ' Only the main dictionary may go into the simple word dictionaries and is
            ' deduplicated.
            If File.Exists(d) Then LoadDict(d, True, Dic, True, SkipDup)
        Next

        dfolder = IO.Path.Combine(appPath(""), "Dic\1")
        DicRpre.Clear()

        If Directory.Exists(dfolder) Then

            ' PreProcess
            If ldicpre = "*" Then
                tmp = Directory.GetFiles(dfolder, "*.dic")
            Else
                tmp = Split(ldicpre, ",")
            End If

            Array.Sort(tmp)


            For Each d In tmp
                d = IO.Path.Combine(dfolder, d)
                ' Preprocess and postprocess files keep every line as a regex rule, with no
                ' simple-word shortcut and no duplicate check.
                If File.Exists(d) Then LoadDict(d, True, DicRpre, False, False)
            Next
        End If

        dfolder = IO.Path.Combine(appPath(""), "Dic\2")
        DicRpost.Clear()
        If Directory.Exists(dfolder) Then

            ' PostProcess
            If ldicpost = "*" Then
                tmp = Directory.GetFiles(dfolder, "*.dic")
            Else
                tmp = Split(ldicpost, ",")
            End If

            Array.Sort(tmp)

            For Each d In tmp
                d = IO.Path.Combine(dfolder, d)
                If File.Exists(d) Then LoadDict(d, True, DicRpost, False, False)
            Next
        End If

        RulesSimple = CUInt(SimpleDic.Count)
        RulesSimpleC = CUInt(SimpleDicC.Count)
        RulesRegex = CUInt(Dic.Count + DicRpre.Count + DicRpost.Count)
        RulesInvalid = CUInt(Invalid.Count)

    End Sub

    ''' <summary>
    ''' Raw pattern strings already accepted; compared exactly, so "Word" and "word", or "#x" and
    ''' "x", are different entries.
    ''' </summary>
    Private Dup As New HashSet(Of String)

    ''' <summary>
    ''' Parses one rule line into a DicRule: a leading "#" makes the rest a raw regex, otherwise the
    ''' text is a literal whose edges WrdType and WrdTrim turn into word-boundary anchors, and a
    ''' leading "$" makes it case-sensitive. Plain whole words without symbols may go to a simple
    ''' dictionary instead of the list.
    ''' </summary>
    Friend Sub addRule(pat As String, rep As String, Optional DicFilename As String = Nothing, Optional dic As List(Of DicRule) = Nothing, Optional AllowOptimize As Boolean = True, Optional NoDup As Boolean = True)

        ' The duplicate is checked before any parsing, so a pattern that later proves invalid
        ' still blocks its repeats.
        If NoDup AndAlso Dup.Contains(pat) Then
            RulesDup += 1
            Exit Sub
        ElseIf NoDup Then
            Dup.Add(pat)
        End If


        ' Without a target list, rules go into the main dictionary.
        If dic Is Nothing Then dic = Me.Dic

        If String.IsNullOrEmpty(pat) Then pat = ""
        If String.IsNullOrEmpty(rep) Then rep = ""

        Dim aVal As Boolean
        Dim tWrdType As Integer
        Dim mode As Boolean
        ' Lookaround anchors that stay in force only when WrdType returns a value outside 0 to 8.
        Dim beg As String = "(?<=(\W|^))"
        Dim fin As String = "(?=(\W|$))"
        Dim cond As String = pat

        ' Result brackets get the same placeholders as the text in Process, so they survive
        ' matching and come back as brackets.
        Dim r As String = rep.Replace("<"c, "ˊ"c).Replace(">"c, "ˋ"c)
        Dim newDR As New DicRule

        newDR.rawPattern = pat

        'Определение режима работы.
        If cond.StartsWith("#") And cond.Length > 1 Then
            ' A lone "#" isn't a regex marker and stays a literal pattern.
            mode = True
            cond = cond.Substring(1)
        Else
            mode = False
        End If

        ' "\#" escapes a leading "#", leaving a literal "#".
        If cond.StartsWith("\#") Then cond = cond.Substring(1)


        ' Order equals the number of rules already held by this list plus, when simple words are
        ' allowed, both word dictionaries, so rules loaded earlier win overlaps.
        Dim rulenumber As Integer = CInt(dic.Count + If(AllowOptimize, SimpleDic.Count + SimpleDicC.Count, 0))

        'Обработка исходя из режима.
        If mode Then
            'Режим Regex

            '#18.08.2011 - replace text rule symbols before convert them to regex
            cond = Regex.Replace(cond, "(?<!\\)\\<", "ˊ")
            ' An unescaped "\<" or "\>" in a regex rule stands for the bracket placeholder, since
            ' real brackets never reach the matcher.
            cond = Regex.Replace(cond, "(?<!\\)\\>", "ˋ")

            ' A result is a number rule when it holds a directive referring to a group ("$&", "$1"
            ' or "${name}") followed by a field from a fixed set of digits and letters and a digit
            ' 0 to 4.
            newDR.IsNumeric = numPattern.IsMatch(r)
            newDR.RegExOpt = RegexOptions.None
            newDR.mode = 1
            newDR.WordType = -1
            newDR.Pattern = cond
            newDR.Result = r
            newDR.order = rulenumber
            newDR.dicfile = DicFilename

            ' Regex-mode rules always get a compiled Regex regardless of RegCache; a pattern that
            ' doesn't compile goes to Invalid instead of the list.
            Try
                newDR.RegExPattern = New Regex(cond)
                dic.Add(newDR)
            Catch
                newDR.RegExPattern = Nothing
                Invalid.Add(newDR)
            End Try

        Else
            'Обычный режим.
            newDR.IsNumeric = False
            ' Tabs are removed from results of plain rules.
            r = Replace(r, vbTab, "")


            ' "$" marks a case-sensitive rule; "\$" and "\\" escape a leading "$" or backslash.
            If cond.StartsWith("$") And cond.Length > 1 Then
                aVal = True
                cond = cond.Substring(1)
            Else
                aVal = False
            End If

            If cond.StartsWith("\$") Then cond = cond.Substring(1)
            If cond.StartsWith("\\") Then cond = cond.Substring(1)

            ' Plain rules with an empty or blank pattern or result are dropped without counting,
            ' so a plain rule can't delete text; only regex rules can.
            If Not String.IsNullOrWhiteSpace(cond) AndAlso Not String.IsNullOrWhiteSpace(r) Then
                tWrdType = WrdType(cond)
                WrdTrim(cond, tWrdType)    'Обрезка спецсимволов по краям строки в виде *.

                If Not String.IsNullOrWhiteSpace(cond) Then

                    ' Only word type 3 without any of the sSymb characters qualifies; the first
                    ' rule for a key is kept and later ones are ignored, still having passed the
                    ' duplicate check.
                    If AllowOptimize AndAlso Optimize Then
                        If tWrdType = 3 AndAlso cond.IndexOfAny(sSymb) < 0 Then
                            'simple replace
                            newDR.mode = 1
                            newDR.RegExOpt = RegexOptions.None
                            newDR.RegExPattern = Nothing
                            newDR.order = rulenumber

                            newDR.WordType = tWrdType
                            newDR.Result = r
                            newDR.Pattern = cond

                            newDR.dicfile = DicFilename

                            If aVal Then
                                If Not SimpleDicC.ContainsKey(cond) Then SimpleDicC.Add(cond, newDR)
                            Else
                                If Not SimpleDic.ContainsKey(cond) Then SimpleDic.Add(cond, newDR)
                            End If

                            Exit Sub
                        End If
                    End If

                    ' Converted after the simple-dictionary branch, so simple keys keep real
                    ' brackets while regex patterns use placeholders.
                    cond = cond.Replace("<"c, "ˊ"c).Replace(">"c, "ˋ"c)

                    ' Each word type picks start and end anchors; \b is added only next to a word
                    ' character, since \b beside punctuation would need a word character outside
                    ' the pattern.
                    Select Case tWrdType
                        Case 0
                            beg = ""
                            fin = ""
                        Case 1
                            beg = If(Regex.IsMatch(cond.Chars(0), "\w"), "\b", "")
                            fin = ""
                        Case 2
                            beg = ""
                            fin = If(Regex.IsMatch(cond.Chars(cond.Length - 1), "\w"), "\b", "")
                        Case 3
                            beg = If(Regex.IsMatch(cond.Chars(0), "\w"), "\b", "")
                            fin = If(Regex.IsMatch(cond.Chars(cond.Length - 1), "\w"), "\b", "")
                        Case 4
                            beg = "\B"
                            fin = "\B"
                        Case 5
                            beg = If(Regex.IsMatch(cond.Chars(0), "\w"), "\b", "")
                            fin = "\B"
                        Case 6
                            beg = "\B"
                            fin = If(Regex.IsMatch(cond.Chars(cond.Length - 1), "\w"), "\b", "")
                        Case 7
                            beg = ""
                            fin = "\B"
                        Case 8
                            beg = "\B"
                            fin = ""
                    End Select

                    ' Applies to multi-word literal rules whose result is at least as long and
                    ' differs, narrowing the match to the differing words.
                    If AllowOptimize AndAlso OptimizeCollocation AndAlso cond.Length <= r.Length AndAlso cond <> r AndAlso CollPattern.IsMatch(cond) Then

                        Dim c1 As Integer = 0
                        Dim c2 As Integer = cond.Length

                        Dim st As Integer
                        ' c1 becomes the last whitespace inside the common prefix; for "big dog"
                        ' and "big cat" it stops at index 4 with c1 = 3.
                        For st = 0 To cond.Length - 1
                            If cond(st) <> r(st) Then Exit For
                            If Char.IsWhiteSpace(cond(st)) Then c1 = st
                        Next

                        ' c2 becomes the first whitespace inside the common suffix, measured from
                        ' the end of each string; with no common suffix it stays at cond.Length.
                        Dim fi As Integer
                        For fi = 0 To cond.Length - 1
                            If cond(cond.Length - fi - 1) <> r(r.Length - fi - 1) Then Exit For
                            If Char.IsWhiteSpace(cond(cond.Length - fi - 1)) Then c2 = cond.Length - fi - 1
                        Next

                        ' Narrowing happens only when the common parts are whole words on at least
                        ' one side and don't meet; c1 moves past the space, giving 4 in the
                        ' example.
                        If c1 < c2 And (c1 > 0 Or c2 < cond.Length) Then
                            If c1 > 0 And c1 < cond.Length - 1 Then c1 += 1

                            ' These offsets are applied in Process; the regex still matches the
                            ' full phrase so context is checked, but only the narrowed span is
                            ' replaced.
                            newDR.MatchOffset = c1
                            newDR.MatchLenOffset = c1 + cond.Length - c2

                            If c2 < cond.Length Then r = r.Substring(0, r.Length - (cond.Length - c2))
                            If c1 > 0 Then r = r.Substring(c1)
                        End If
                    End If

                    ' The literal is escaped so symbols in it match themselves, then wrapped in
                    ' the chosen anchors.
                    cond = beg & Regex.Escape(cond) & fin

                    newDR.RegExOpt = If(aVal, RegexOptions.None, RegexOptions.IgnoreCase)
                    ' mode records whether the escaped pattern still contains any of the sSymb
                    ' characters.
                    If cond.IndexOfAny(sSymb) = -1 Then
                        newDR.mode = 0
                    Else
                        newDR.mode = 1
                    End If

                    newDR.Pattern = cond
                    newDR.WordType = tWrdType
                    newDR.Result = r
                    ' The compiled object is built only with RegCache, matching how Process and
                    ' HasWord choose between it and the pattern string.
                    If RegCache Then
                        newDR.RegExPattern = New Regex(newDR.Pattern, newDR.RegExOpt)
                    Else
                        newDR.RegExPattern = Nothing
                    End If
                    newDR.order = rulenumber
                    newDR.dicfile = DicFilename

                    dic.Add(newDR)

                End If
            End If
        End If


    End Sub

    ''' <summary>
    ''' Greedy first group splits at the last "=", so "a=b=c" gives pattern "a=b" and result "c";
    ''' "word=" gives an empty result.
    ''' </summary>
    Private rgxRule As New Regex("^(.+)=(.+)?$")

    ''' <summary>
    ''' Reads one dictionary file line by line into the given list, or the main one; without Append
    ''' it first clears that list and both word dictionaries.
    ''' </summary>
    Friend Sub LoadDict(Dicfilename As String, Optional Append As Boolean = False, Optional Dic As List(Of DicRule) = Nothing, Optional AllowOptimize As Boolean = True, Optional NoDup As Boolean = True)

        Dim rstream As StreamReader
        Dim sr As String
        Dim rs As Match
        Dim dsrc As String

        If Dic Is Nothing Then Dic = Me.Dic

        If Not String.IsNullOrEmpty(Dicfilename) Then


            If Not File.Exists(Dicfilename) Then Exit Sub

            If Not Append Then
                Dic.Clear()
                SimpleDic.Clear()
                SimpleDicC.Clear()
            End If

            ' Read with the system default encoding, so files must be saved in that code page for
            ' non-ASCII rules to load as written.
            rstream = New StreamReader(Dicfilename, System.Text.Encoding.Default)

            dsrc = Path.GetFileName(Dicfilename)
            dsrc = Dicfilename.Substring(appPath("").Length + 5)

            Do While Not rstream.EndOfStream
                sr = rstream.ReadLine()
                ' Blank lines and lines starting with "//" are skipped; lines without "=" fail the
                ' match and are ignored.
                If Not String.IsNullOrWhiteSpace(sr) AndAlso Not sr.StartsWith("//") Then
                    rs = rgxRule.Match(sr)
                    If rs.Success Then addRule(rs.Groups(1).Value, If(rs.Groups(2).Success, rs.Groups(2).Value, ""), dsrc, Dic, AllowOptimize, NoDup)
                End If
            Loop

            rstream.Close()
        End If
    End Sub

    ''' <summary>
    ''' True when any rule would match somewhere in wrd, not only the whole of it; word dictionaries
    ''' need an exact key under their comparer.
    ''' </summary>
    Friend Function HasWord(wrd As String) As Boolean
        If (Optimize > 0) AndAlso SimpleDicC.ContainsKey(wrd) Then Return True
        If (Optimize > 0) AndAlso SimpleDic.ContainsKey(wrd) Then Return True

        If RegCache Then
            For Each r In DicRpre
                If r.RegExPattern.IsMatch(wrd) Then
                    HasWord = True
                    Exit Function
                End If
            Next
            For Each r In Dic
                If r.RegExPattern.IsMatch(wrd) Then
                    HasWord = True
                    Exit Function
                End If
            Next
            For Each r In DicRpost
                If r.RegExPattern.IsMatch(wrd) Then
                    HasWord = True
                    Exit Function
                End If
            Next
        Else
            For Each r In DicRpre
                If Regex.IsMatch(wrd, r.Pattern, r.RegExOpt) Then
                    HasWord = True
                    Exit Function
                End If
            Next
            For Each r In Dic
                If Regex.IsMatch(wrd, r.Pattern, r.RegExOpt) Then
                    HasWord = True
                    Exit Function
                End If
            Next
            For Each r In DicRpost
                If Regex.IsMatch(wrd, r.Pattern, r.RegExOpt) Then
                    HasWord = True
                    Exit Function
                End If
            Next
        End If


        Return False
    End Function

    ''' <summary>
    ''' Подготовка обычных замен по словарю.
    ''' </summary>
    Private Function DictSimple(txt As String) As String
        ' Replaces each token found between word boundaries with its word dictionary result,
        ' case-sensitive first, and copies all other text unchanged.
        If String.IsNullOrEmpty(txt) Then Return ""

        Dim result As New StringBuilder
        Dim lMatch As MatchCollection
        Dim l As Integer = 0

        lMatch = Regex.Matches(txt, "\b[^" & TagRepChars & "]+?\b")
        l = 0
        Dim itemsimple As DicRule = Nothing
        For Each s As Match In lMatch
            If s.Index > l Then result.Append(txt.Substring(l, s.Index - l))
            l = s.Index + s.Length
            If SimpleDicC.TryGetValue(s.Value, itemsimple) Then
                result.Append(itemsimple.Result)
            ElseIf SimpleDic.TryGetValue(s.Value, itemsimple) Then
                result.Append(itemsimple.Result)
            Else
                result.Append(s.Value)
            End If

        Next

        If l < txt.Length Then result.Append(txt.Substring(l, txt.Length - l))
        Return result.ToString

    End Function

#Region "IDisposable Support"
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' Only the main list and the word dictionaries are dropped; any Process call after this
        ' fails on them.
        If Not Me.disposedValue Then
            If disposing Then
                Me.Dic = Nothing
                Me.SimpleDic = Nothing
                Me.SimpleDicC = Nothing
            End If
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

    Public Function Clone() As Object Implements System.ICloneable.Clone
        ' Created through the constructor, so settings are read again, then overwritten by the
        ' copied fields below.
        Dim d As New DicProcessor

        ' Lists and dictionaries are new containers filled with the same entries, so loading rules
        ' into one instance doesn't change the other.
        d.Dic.AddRange(Me.Dic)
        d.DicRpre.AddRange(Me.DicRpre)
        d.DicRpost.AddRange(Me.DicRpost)

        For Each kvp As KeyValuePair(Of String, DicRule) In SimpleDic
            d.SimpleDic.Add(kvp.Key, kvp.Value)
        Next
        For Each kvp As KeyValuePair(Of String, DicRule) In SimpleDicC
            d.SimpleDicC.Add(kvp.Key, kvp.Value)
        Next

        d.RepMode = Me.RepMode
        d.RegCache = Me.RegCache
        d.RulesRegex = Me.RulesRegex
        d.RulesSimple = Me.RulesSimple
        d.RulesSimpleC = Me.RulesSimpleC
        d.Optimize = Me.Optimize
        d.AllowNumeric = Me.AllowNumeric
        d.SingleThread = Me.SingleThread
        d.LogRules = Me.LogRules
        d.mtPriority = Me.mtPriority

        Return d
    End Function


    ''' <summary>
    ''' Directive form in an unexpanded result, as written in a rule file.
    ''' </summary>
    Private numPattern As New Regex("#\((\$\&|\$\d+|\$\{[A-z][A-z\d]*\}), *([0-6ИРДВТПирдвтп]), *([0-4])\)")
    ''' <summary>
    ''' Directive form after expansion: an optionally negative number that may contain spaces and
    ''' one decimal part after "," or ".".
    ''' </summary>
    Private numResult As New Regex("#\((\-?[\d ]+(?:[\,\.]\d+)?), *([0-6ИРДВТПирдвтп]), *([0-4])\)")

    ''' <summary>
    ''' Matches two non-space characters around one whitespace, i.e. the literal has at least two
    ''' words.
    ''' </summary>
    Private CollPattern As New Regex("\S\s\S")
    ''' <summary>
    ''' Gates the narrowing of multi-word rules in addRule; it has to be set before rules are loaded
    ''' to have any effect.
    ''' </summary>
    Friend OptimizeCollocation As Boolean = True

End Class
End Namespace
