' Counts the words of a text, marks likely proper names, and keeps filtered views of the result
' for a form. Analyse and findLinked queue their work on background tasks. The queued bodies,
' Analyse1 and findLinked1, take workLock and share the case-insensitive map ht, the list _words
' and the filtered list flt. Each analysis rebuilds _words from ht and then calls
' wordfilter.Update, which rebuilds flt, sorts it and numbers each entry's fIndex. Events go to
' the thread of SyncObj when that control needs Invoke, and the events of the nested dictionary
' analyser Dic are passed on through the same raise methods.
Imports System.Text.RegularExpressions

Namespace belvinia.TextProcessingExperimental.WordAnalyse
Friend Class WordAnalyser

    Implements IDisposable

    ''' <summary>
    ''' Used only to raise events on its thread. When it is Nothing, or already on that thread,
    ''' events are raised directly on the calling thread.
    ''' </summary>
    Friend SyncObj As Control

    Friend Property Hidden As New HashSet(Of String)
    Friend Property TempHidden As New HashSet(Of String)
    Friend Property StaticFilterEX As Boolean = False
    Friend Property OnlyProperNames As Boolean = True

    ''' <summary>
    ''' Result of the last analysis after the OnlyProperNames and StaticFilterEX rules are applied;
    ''' flt below is the filtered and sorted view that wordfilter.Update builds from it.
    ''' </summary>
    Protected _words As New List(Of word)
    Protected flt As New List(Of word)
    ''' <summary>
    ''' Keys use the current culture and ignore case, so "Ivan" and "ivan" share one entry, keyed by
    ''' the spelling seen first. The map is kept between runs when Append is set.
    ''' </summary>
    Private ht As New Dictionary(Of String, word)(StringComparer.Create(System.Globalization.CultureInfo.CurrentCulture, True))

    Public Sub New(sync As Control)
        SyncObj = sync
        Dic = New Dictionary.WordAnalyser(SyncObj)
    End Sub

    Friend ReadOnly Property Words As List(Of word)
        Get
            Return _words
        End Get
    End Property

    Friend ReadOnly Property WordsFiltered As List(Of word)
        Get
            Return flt
        End Get
    End Property

    Friend Property SplitPattern As String

    ''' <summary>
    ''' Empties _words and ht only. flt and WordsLinked keep their contents until the next
    ''' Filter.Update or findLinked run.
    ''' </summary>
    Friend Sub Clear()
        _words.Clear()
        ht.Clear()
    End Sub

    Friend ReadOnly Filter As New wordfilter(Me)
    Private analysetask As Task
    Private ReadOnly workLock As New Object

    Friend Sub Analyse(t As String, Optional Append As Boolean = False)

        ' Queues after the previous run, so runs never overlap on ht, _words or flt. The caller
        ' is not blocked.
        If analysetask IsNot Nothing Then
            ' ContinueWith with default options also runs when the previous task faulted, so one
            ' failed run does not stop later queued runs.
            analysetask = analysetask.ContinueWith(Sub(p) Analyse1(t, Append), TaskScheduler.Default)
        Else
            analysetask = New Task(Sub() Analyse1(t, Append))
            analysetask.Start()
        End If

    End Sub


    ''' <summary>
    ''' Tokenises t, counts each word in ht and counts how often it appears as a name, then rebuilds
    ''' _words and the filtered list while holding workLock. AnalyseComplete is raised after the
    ''' lock is released.
    ''' </summary>
    Private Sub Analyse1(t As String, Optional Append As Boolean = False)
        SyncLock workLock

        ' Without Append, counts start from zero. With Append, the word objects already in ht keep
        ' adding to wordcount and isNameCount across texts.
        If Not Append Then ht.Clear()
        Dim wtext As String
        Dim utx() As Char
        Dim IsNx As Boolean

        Dim pat = Me.SplitPattern
        Dim wd As word = Nothing
        Dim mm As MatchCollection
        ' The default pattern takes runs of Cyrillic (with Ё/ё) and Latin letters, so digits and
        ' hyphens split words: "северо-запад" gives two words.
        If String.IsNullOrEmpty(pat) Then
            mm = Regex.Matches(t, "\b[А-Яа-яЁёA-Za-z]+\b")
        Else
            mm = Regex.Matches(t, pat)
        End If
        For Each mt As Match In mm
            ' On a repeat hit, a name is counted only while the stored spelling cp starts with a
            ' capital. A word first stored in lowercase therefore never gains name counts later.
            If ht.TryGetValue(mt.Value, wd) Then
                IsNx = False
                ' A capitalised word with a lowercase rest counts as a name only if the nearest
                ' non-space character in the 9 before it is a letter or a comma. So "the Ivan" counts,
                ' but ". Ivan" does not. The Index >= 9
                ' test keeps Substring in range, so a word in the first 9 characters is never
                ' counted as a name.
                If Char.IsUpper(wd.cp.ToCharArray.First) AndAlso _
                   mt.Index >= 9 AndAlso mt.Value.Length > 1 AndAlso _
                   Char.IsUpper(mt.Value.First) AndAlso StrIsLower(mt.Value.Substring(1)) Then
                    wtext = RTrim(t.Substring(mt.Index - 9, 9))
                    If wtext.Length > 0 Then
                        utx = wtext.ToCharArray
                        IsNx = Regex.Match(utx.Last, "[А-Яа-яЁёA-Za-z,]").Success
                    End If
                End If
                If IsNx Then
                    ' Stores the capitalised spelling, so cp shows the word as it appears when
                    ' used as a name.
                    wd.cp = mt.Value
                    wd.isNameCount += 1
                    wd.isName = True
                End If
                wd.wordcount += 1
            Else
                IsNx = False
                If mt.Index >= 9 AndAlso
                   mt.Value.Length > 1 AndAlso
                   Char.IsUpper(mt.Value.First) AndAlso StrIsLower(mt.Value.Substring(1)) Then
                    wtext = RTrim(t.Substring(mt.Index - 9, 9))
                    If wtext.Length > 0 Then
                        utx = wtext.ToCharArray
                        IsNx = Regex.Match(utx.Last, "[А-Яа-яЁёA-Za-z,]").Success
                    End If
                End If
                wd = New word
                wd.wordcount = 1
                If IsNx Then wd.isNameCount = 1
                wd.cp = mt.Value
                wd.isName = IsNx
                ht.Add(mt.Value, wd)
            End If
        Next
        _words.Clear()
        For Each wd In ht.Values
            ' Drops the name flag when at most 5% of occurrences looked like names. With 100
            ' occurrences, 5 name hits gives 0.05 and the flag is cleared, while 6 hits keeps it.
            If wd.isName AndAlso wd.isNameCount / wd.wordcount <= 0.05 Then wd.isName = False
            ' Reset for all words here; wordfilter.Update then numbers only the words that pass
            ' the filter, so the rest keep -1.
            wd.fIndex = -1
            If (Not Me.OnlyProperNames) Or (wd.isName) Then
                ' StaticFilterEX removes Hidden words at analysis time, while wordfilter.HideExc
                ' hides them only in the filtered view.
                If (Not Me.StaticFilterEX) OrElse (Not Me.Hidden.Contains(wd.cp)) Then
                    _words.Add(wd)
                End If
            End If

        Next

        ' Runs with UseCachedState False, so every word's visibility is computed again from the
        ' current filter settings.
        Filter.Update()
        End SyncLock
        RaiseAnalyseComplete()

    End Sub

    ''' <summary>
    ''' Returns True when no character is uppercase, so digits, punctuation and an empty string all
    ''' count as lower.
    ''' </summary>
    Private Shared Function StrIsLower(ByRef s As String) As Boolean
        Dim utx = s.ToCharArray
        For Each u In utx
            If Char.IsUpper(u) Then Return False
        Next
        Return True
    End Function

    Public Event AnalyseComplete As EventHandler
    Public Event UpdateList As UpdateListEventHandler
    Public Delegate Sub UpdateListEventHandler(sender As Object, e As UpdateListEventargs)
    Public Event DictionaryProgress As DictionaryProgressEventHandler
    Public Delegate Sub DictionaryProgressEventHandler(sender As Object, e As ProgressEventArgs)

    Public Event DictionaryComplete As EventHandler
    Public Event LinkedUpdate As EventHandler

    Private Sub RaiseAnalyseComplete()
        ' Invoke is synchronous, so a worker thread waits here until the handlers on the control's
        ' thread have finished.
        If SyncObj Is Nothing OrElse Not SyncObj.InvokeRequired Then
            RaiseEvent AnalyseComplete(Me, New EventArgs)
        Else
            SyncObj.Invoke(Sub() RaiseEvent AnalyseComplete(Me, New EventArgs))
        End If
    End Sub

    Friend Class UpdateListEventargs
        Inherits EventArgs
        Public Property RedrawOnly As Boolean
    End Class

    Private Sub RaiseUpdateList(RedrawOnly As Boolean)
        Dim e As New UpdateListEventargs
        e.RedrawOnly = RedrawOnly
        If SyncObj Is Nothing OrElse Not SyncObj.InvokeRequired Then
            RaiseEvent UpdateList(Me, e)
        Else
            SyncObj.Invoke(Sub() RaiseEvent UpdateList(Me, e))
        End If
    End Sub

    Private Sub RaiseDictionaryProgress(e As ProgressEventArgs)
        If SyncObj Is Nothing OrElse Not SyncObj.InvokeRequired Then
            RaiseEvent DictionaryProgress(Me, e)
        Else
            SyncObj.Invoke(Sub() RaiseEvent DictionaryProgress(Me, e))
        End If
    End Sub

    Private Sub RaiseDictionaryComplete()
        If SyncObj Is Nothing OrElse Not SyncObj.InvokeRequired Then
            RaiseEvent DictionaryComplete(Me, New EventArgs)
        Else
            SyncObj.Invoke(Sub() RaiseEvent DictionaryComplete(Me, New EventArgs))
        End If
    End Sub

    Private Sub RaiseDLinkedUpdate()
        If SyncObj Is Nothing OrElse Not SyncObj.InvokeRequired Then
            RaiseEvent LinkedUpdate(Me, New EventArgs)
        Else
            SyncObj.Invoke(Sub() RaiseEvent LinkedUpdate(Me, New EventArgs))
        End If
    End Sub

    Friend WithEvents Dic As Dictionary.WordAnalyser
    Private Sub Dic_Complete(sender As Object, e As EventArgs) Handles Dic.Complete
        RaiseDictionaryComplete()
    End Sub
    ''' <summary>
    ''' A partial dictionary result triggers a full list refresh (RedrawOnly False) for listeners.
    ''' </summary>
    Private Sub Dic_CompletePartial(sender As Object, e As EventArgs) Handles Dic.CompletePartial
        RaiseUpdateList(False)
    End Sub
    Private Sub Dic_Progress(sender As Object, e As ProgressEventArgs) Handles Dic.Progress
        RaiseDictionaryProgress(e)
    End Sub


    ''' <summary>
    ''' Setting Visible to Unknown makes a later Filter.Update(True) recompute this word instead of
    ''' using its cached state. The call itself does not refresh any list.
    ''' </summary>
    Friend Sub TryHide(w As word)
        w.Visible = TriState.Unknown
        If Not Hidden.Contains(w.cp) Then Hidden.Add(w.cp)
    End Sub

    Friend Sub CheckDic()
        ' Dictionary files are loaded only the first time, while Dic has no regex rules yet. Later
        ' calls reuse them.
        If Dic.RegexRules.Count = 0 Then Dic.Load(Dictionary.DicConfig.DicFiles(Dictionary.DicConfig.DicGroup.Dictionary))
        Dic.AnalyseMT(Words)
    End Sub


#Region " IDisposable Support "
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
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


    ''' <summary>
    ''' Sets the order of flt in wordfilter.Update, and so the fIndex values.
    ''' </summary>
    Friend ReadOnly Sorter As New wordcomparer

#Region "FindLinked method"
    ''' <summary>
    ''' A subset of the filtered list flt, not of Words, so a word hidden by the filter is never
    ''' linked.
    ''' </summary>
    Friend ReadOnly Property WordsLinked As New List(Of word)
    Private findLinkedtask As Task

    Friend Sub findLinked(word As word, pat As String, ignorecase As Boolean)

        If findLinkedtask IsNot Nothing Then
            ' Linked searches form their own queue, but findLinked1 takes the same workLock as
            ' Analyse1, so a search never runs during an analysis.
            findLinkedtask = findLinkedtask.ContinueWith(Sub(p) findLinked1(word, pat, ignorecase), TaskScheduler.Default)
        Else
            findLinkedtask = New Task(Sub() findLinked1(word, pat, ignorecase))
            findLinkedtask.Start()
        End If

    End Sub

    Friend Property LinkedPattern As String


    Private Sub findLinked1(word As word, pat As String, ignorecase As Boolean)
        SyncLock workLock
        WordsLinked.Clear()
        ' An empty pattern is derived from the word itself by FindPattern. The result is kept in
        ' LinkedPattern for callers to read.
        If pat.Length = 0 Then pat = FindPattern(word.cp)
        LinkedPattern = pat
        Dim rxp As String = DicFunctions.PatternToRegEx(pat, -1, False)
        Dim options As RegexOptions = IIf(ignorecase, RegexOptions.IgnoreCase, RegexOptions.None)
        Dim r As New Regex(rxp, options)
        WordsLinked.AddRange(flt.Where(Function(x) r.IsMatch(x.cp)))
        End SyncLock
        RaiseDLinkedUpdate()
    End Sub

    ''' <summary>
    ''' Returns wrd + "*" when at least two words in Words contain wrd. If not, it cuts off a
    ''' Russian case ending and tries the stem the same way. If neither test finds two matches, it
    ''' returns wrd unchanged. The test is not anchored at the start and is case-sensitive, and the
    ''' word itself counts as one of the two matches.
    ''' </summary>
    Private Function FindPattern(wrd As String) As String
        Dim rxp As String = Regex.Escape(wrd)
        Dim rxp2 As String = rxp + ".*\b"
        Dim cnt As Integer = 0
        For Each w In Words
            If Regex.IsMatch(w.cp, rxp2) Then
                cnt += 1
                If cnt > 1 Then Exit For
            End If
        Next
        If cnt > 1 Then Return wrd + "*"
        ' The lookahead keeps the ending out of the match. For "Иваном" the stem is "Иван",
        ' because "ом" is followed by a word boundary. The inline (?i) makes only the ending
        ' case-insensitive.
        Dim tmp As Match = Regex.Match(wrd, ".+(?=(?i)(а|я|у|ом|ым|е|ы|й|ов|ам|ах|ой|ей|ль|ля|лю|лем|ле|ли|ью)\b)")
        If Not tmp.Success Then Return wrd
        rxp2 = tmp.Value + ".*\b"
        cnt = 0
        For Each w In Words
            If Regex.IsMatch(w.cp, rxp2) Then
                cnt += 1
                If cnt > 1 Then Exit For
            End If
        Next
        If cnt > 1 Then Return tmp.Value + "*"
        Return wrd
    End Function
#End Region

    Friend Class wordfilter

        Public Property Invert As Boolean = False
        Public Property HideExc As Boolean = False
        Public Property HideDic As Boolean = False
        Public Property FilterRegex As Boolean = False
        Public Property IgnoreCase As Boolean = True
        Public Property FilterString As String = ""

        ''' <summary>
        ''' Decides one word's visibility and stores it in w.Visible. TempHidden always hides,
        ''' Hidden hides only with HideExc, and words found in the dictionary hide only with
        ''' HideDic. After that, a substring or regex match, XORed with Invert, decides. A blank
        ''' FilterString shows every remaining word, whatever Invert is.
        ''' </summary>
        Private flt As Func(Of word, Boolean) = Function(w As word) As Boolean
                                                    Try
                                                        ' Cached mode trusts any settled True/False state;
                                                        ' only words with Visible Unknown (see TryHide) are
                                                        ' evaluated again.
                                                        If UseCachedState Then
                                                            If w.Visible = TriState.False Then Return False
                                                            If w.Visible = TriState.True Then Return True
                                                        End If
                                                        ' Set before the early returns, so a word that is
                                                        ' hidden by those checks keeps False and fIndex -1.
                                                        w.Visible = TriState.False
                                                        w.fIndex = -1
                                                        If An.TempHidden.Contains(w.cp) Then Return False
                                                        If HideExc AndAlso An.Hidden.Contains(w.cp) Then Return False
                                                        If HideDic And w.DicState = TriState.True Then Return False
                                                        If Not String.IsNullOrWhiteSpace(FilterString) Then
                                                            If FilterRegex Then
                                                                If Regex.IsMatch(w.cp, FilterString, IIf(IgnoreCase, RegexOptions.IgnoreCase, RegexOptions.None)) Xor Invert Then
                                                                    w.Visible = TriState.True
                                                                Else
                                                                    w.Visible = TriState.False
                                                                End If
                                                            ElseIf (InStr(w.cp, FilterString, IIf(IgnoreCase, CompareMethod.Text, CompareMethod.Binary)) > 0) Xor Invert Then
                                                                w.Visible = TriState.True
                                                            Else
                                                                w.Visible = TriState.False
                                                            End If
                                                        Else
                                                            w.Visible = TriState.True
                                                        End If
                                                        ' TriState.True is -1 and False is 0, so CBool gives
                                                        ' True and False.
                                                        Return CBool(w.Visible)
                                                    Catch ex As ArgumentException
                                                        ' An invalid regex in FilterString raises
                                                        ' ArgumentException, and every word is then hidden
                                                        ' instead of failing the update.
                                                        Return False
                                                    Catch ex As Exception
                                                        MessageBox.Show(ex.ToString)
                                                        Return True
                                                    End Try
                                                End Function

        Private An As WordAnalyser
        Private UseCachedState As Boolean = False

        Public Sub New(owner As WordAnalyser)
            An = owner
        End Sub

        ''' <summary>
        ''' Rebuilds the owner's flt from Words, sorts it with Sorter and sets each entry's fIndex
        ''' to its position, then raises UpdateList. Pass True to reuse the visibility already
        ''' stored on each word.
        ''' </summary>
        Friend Sub Update(Optional UseCachedState As Boolean = False)
            Me.UseCachedState = UseCachedState
            An.flt.Clear()
            An.flt.AddRange(An.Words.Where(flt))
            An.flt.Sort(An.Sorter)
            For i = 0 To An.flt.Count - 1
                An.flt(i).fIndex = i
            Next
            An.RaiseUpdateList(False)
        End Sub

    End Class

End Class
End Namespace
