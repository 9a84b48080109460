' Splits a text into words with a regex on a background task, counts each word's occurrences and
' positions, and guesses proper names from capitalisation in mid-sentence. Analyse restarts the
' task; Analyse1 fills the map ht, rebuilds Words from it, then the nested wordfilter builds
' WordsFiltered, sorts it and numbers fIndex. Events reach the UI through SyncObj with BeginInvoke
' when needed. The Dic analyser works over Words and its events are passed on, while findLinked
' searches WordsFiltered on its own task for words sharing a stem.
#Region "Imports"

Imports System.Collections.Concurrent
Imports System.Text.RegularExpressions
Imports belvinia.TextProcessing.Dictionary

#End Region

Namespace belvinia.TextProcessing.WordAnalyse

	Friend Class WordAnalyser
		Implements IDisposable

		''' <summary>для синхронизации событий с элементами</summary>
		Friend SyncObj As Control
		''' <summary>
		''' Hidden ignores case under modMisc.kbTextCulture, but TempHidden uses the default
		''' case-sensitive comparer, so TempHidden entries must match kr exactly.
		''' </summary>
		Friend Property Hidden As HashSet(Of String) = New HashSet(Of String)(StringComparer.Create(modMisc.kbTextCulture, True))
		Friend Property TempHidden As HashSet(Of String) = New HashSet(Of String)
		Friend Property StaticFilterEX As Boolean = False
		''' <summary>
		''' When True, Words keeps only entries whose isName survives the 5% rule in Analyse1.
		''' </summary>
		Friend Property OnlyProperNames As Boolean = True

		Protected _words As New List(Of word)
		Protected flt As New List(Of word)
		''' <summary>
		''' Keys ignore case, so "Москва" and "москва" share one entry. The map persists between
		''' Append runs.
		''' </summary>
		Private ht As New Dictionary(Of String, word)(StringComparer.Create(modMisc.kbTextCulture, True))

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

		Private _SplitPattern As String
		Friend Property SplitPattern As String
			Get
				Return _SplitPattern
			End Get
			Set(value As String)
				_SplitPattern = value
			End Set
		End Property

		Friend ReadOnly Filter As wordfilter = New wordfilter(Me)

		''' <summary>
		''' WordsFiltered and WordsLinked keep their contents until the next Filter.Update or
		''' findLinked.
		''' </summary>
		Friend Sub Clear()
			_words.Clear()
			ht.Clear()
		End Sub

		Private analysetask As Task
		Private analysecancel As Boolean = False

		''' <summary>
		''' Cancelling is cooperative: the flag is set, and the caller blocks until Analyse1 checks
		''' it at the next match or word. A cancelled run skips Filter.Update and AnalyseComplete.
		''' Results arrive only through AnalyseComplete, since this returns at once.
		''' </summary>
		Friend Sub Analyse(t As String, Optional Append As Boolean = False)
			If analysetask IsNot Nothing AndAlso Not analysetask.IsCompleted Then
				analysecancel = True
				analysetask.Wait()
			End If
			analysecancel = False
			analysetask = New Task(Sub() Analyse1(t, Append))
			analysetask.Start()
		End Sub

		Private Sub Analyse1(t As String, Optional Append As Boolean = False)
			' With Append the counts build on the existing entries; otherwise counting starts
			' fresh.
			If Append = False Then ht.Clear()
			Dim pat As String = SplitPattern
			Dim wh As word = Nothing
			Dim sc() As Char
			Dim isn As Boolean
			Dim ls As String
			Dim ms As MatchCollection
			If String.IsNullOrEmpty(pat) Then
				ms = Regex.Matches(t, "\b[А-Яа-яЁёA-Za-z]+\b")
			Else
				ms = Regex.Matches(t, pat)
			End If

			For Each m As Match In ms
				If analysecancel Then Return
				' A name hit needs a match at index 9 or later, at least two characters, and only
				' its first letter uppercase. The last character of the 9 before it, after
				' trailing spaces are trimmed, must be a letter or comma, e.g. "сказал, Иван"
				' counts but "конец. Иван" does not.
				If ht.TryGetValue(m.Value, wh) Then
					isn = False
					' For an existing entry the test runs only if the stored spelling starts
					' uppercase, so a word first seen in lowercase never gains name hits.
					If Char.IsUpper(wh.kr.ToCharArray.First) Then
						If m.Index >= 9 AndAlso m.Value.Length > 1 AndAlso Char.IsUpper(m.Value.First) Then
							If strIsLower(m.Value.Substring(1)) Then
								ls = RTrim(t.Substring(m.Index - 9, 9))
								If ls.Length > 0 Then
									sc = ls.ToCharArray
									isn = Regex.Match(CStr(sc.Last), "[А-Яа-яЁёA-Za-z,]").Success
								End If
							End If
						End If
					End If
					If isn Then
						' kr takes the latest spelling capitalised in mid-sentence.
						wh.kr = m.Value
						wh.isNameCount += 1
						wh.isName = True
					End If
					wh.wordcount += 1
				Else
					isn = False
					If m.Index >= 9 AndAlso m.Value.Length > 1 AndAlso Char.IsUpper(m.Value.First) Then
						If strIsLower(m.Value.Substring(1)) Then
							ls = RTrim(t.Substring(m.Index - 9, 9))
							If ls.Length > 0 Then
								sc = ls.ToCharArray
								isn = Regex.Match(CStr(sc.Last), "[А-Яа-яЁёA-Za-z,]").Success
							End If
						End If
					End If
					wh = New word()
					wh.wordcount = 1
					If (isn) Then wh.isNameCount = 1
					wh.kr = m.Value
					wh.isName = isn
					ht.Add(m.Value, wh)
				End If
				' Positions reset when the entry last came from a different string instance, while
				' wordcount keeps accumulating under Append.
				If wh.Text IsNot t Then wh.Text = t : wh.Indices.Clear()
				wh.Indices.Add(m.Index)
			Next

			_words.Clear()
			For Each wh In ht.Values
				If analysecancel Then Return
				' The name flag survives only if more than 5% of occurrences were hits: 1 of 20
				' gives 0.05 and is dropped, 2 of 20 is kept.
				If wh.isName AndAlso wh.isNameCount / wh.wordcount <= 0.05 Then wh.isName = False
				' Reset so words that miss the filtered list keep fIndex -1.
				wh.fIndex = -1
				If Not (OnlyProperNames) Or wh.isName Then
					' Hidden words are removed here only when StaticFilterEX is set; otherwise the
					' filter's HideExc decides.
					If Not StaticFilterEX OrElse Not Hidden.Contains(wh.kr) Then
						_words.Add(wh)
					End If
				End If
			Next
			If analysecancel Then Return
			Filter.Update()
			RaiseAnalyseComplete()
		End Sub

		''' <summary>
		''' True when no character is uppercase, which includes digits and the empty string.
		''' </summary>
		Private Shared Function strIsLower(ByRef s As String) As Boolean
			Dim ch As Char
			For Each ch In s.ToCharArray
				If Char.IsUpper(ch) Then Return False
			Next
			Return True
		End Function

		Friend Class UpdateListEventargs
			Inherits EventArgs
			Public Property RedrawOnly As Boolean
		End Class

		Public Event AnalyseComplete As EventHandler
		Public Event UpdateList(sender As Object, e As UpdateListEventargs)
		Public Event DictionaryProgress(sender As Object, e As Progress.ProgressEventArgs)
		Public Event DictionaryComplete As EventHandler
		Public Event LinkedUpdate As EventHandler

		''' <summary>
		''' Runs the handler at once without SyncObj or when already on its thread; otherwise it is
		''' queued without waiting.
		''' </summary>
		Private Sub RaiseAnalyseComplete()
			If SyncObj Is Nothing OrElse Not SyncObj.InvokeRequired Then
				RaiseEvent AnalyseComplete(Me, New EventArgs())
			Else
				SyncObj.BeginInvoke(Sub() RaiseEvent AnalyseComplete(Me, New EventArgs()))
			End If
		End Sub

		Private Sub RaiseUpdateList(RedrawOnly As Boolean)
			Dim ea As New UpdateListEventargs With {.RedrawOnly = RedrawOnly}
			If SyncObj Is Nothing OrElse Not SyncObj.InvokeRequired Then
				RaiseEvent UpdateList(Me, ea)
			Else
				SyncObj.BeginInvoke(Sub() RaiseEvent UpdateList(Me, ea))
			End If
		End Sub

		Private Sub RaiseDictionaryProgress(e As Progress.ProgressEventArgs)
			If SyncObj Is Nothing OrElse Not SyncObj.InvokeRequired Then
				RaiseEvent DictionaryProgress(Me, e)
			Else
				SyncObj.BeginInvoke(Sub() RaiseEvent DictionaryProgress(Me, e))
			End If
		End Sub

		Private Sub RaiseDictionaryComplete()
			If SyncObj Is Nothing OrElse Not SyncObj.InvokeRequired Then
				RaiseEvent DictionaryComplete(Me, New EventArgs())
			Else
				SyncObj.BeginInvoke(Sub() RaiseEvent DictionaryComplete(Me, New EventArgs()))
			End If
		End Sub

		Private Sub RaiseLinkedUpdate()
			If SyncObj Is Nothing OrElse Not SyncObj.InvokeRequired Then
				RaiseEvent LinkedUpdate(Me, New EventArgs())
			Else
				SyncObj.BeginInvoke(Sub() RaiseEvent LinkedUpdate(Me, New EventArgs()))
			End If
		End Sub

		Friend WithEvents Dic As Dictionary.WordAnalyser
		''' <summary>
		''' Partial dictionary results only ask for a redraw (RedrawOnly True), whereas
		''' Filter.Update raises UpdateList with False.
		''' </summary>
		Private Sub Dic_Complete(sender As Object, e As EventArgs) Handles Dic.Complete
			RaiseDictionaryComplete()
		End Sub

		Private Sub Dic_CompletePartial(sender As Object, e As EventArgs) Handles Dic.CompletePartial
			RaiseUpdateList(True)
		End Sub

		Private Sub Dic_Progress(sender As Object, e As Progress.ProgressEventArgs) Handles Dic.Progress
			RaiseDictionaryProgress(e)
		End Sub

		''' <summary>
		''' Unknown forces this word to be re-evaluated even by a cached Filter.Update.
		''' </summary>
		Friend Sub TryHide(w As word)
			w.Visible = TriState.Unknown
			If Not Hidden.Contains(w.kr) Then Hidden.Add(w.kr)
		End Sub

		Friend Sub Cancel()
			Dic.Cancel()
		End Sub

		''' <summary>
		''' Rule files load lazily when no regex rules are present, then the dictionary runs over
		''' all of Words, not the filtered list.
		''' </summary>
		Friend Sub CheckDic()
			If Dic.RegexRules.Count = 0 Then
				Dic.Load(DicConfig.DicFiles(Dictionary.DicConfig.DicGroup.Dictionary))
			End If
			Dic.AnalyseMT(Words)
		End Sub

		Friend Class wordfilter
			Public Property Invert As Boolean = False
			Public Property HideExc As Boolean = False
			Public Property HideDic As Boolean = False
			Public Property FilterRegex As Boolean = False
			Private _IgnoreCase As Boolean = True
			Private _FilterString As String
			Public Property IgnoreCase As Boolean
				Get
					Return _IgnoreCase
				End Get
				Set(value As Boolean)
					_IgnoreCase = value
					updregex()
				End Set
			End Property
			Public Property FilterString As String
				Get
					Return _FilterString
				End Get
				Set(value As String)
					_FilterString = value
					updregex()
				End Set
			End Property
			Private FilterRgx As Regex = Nothing

			''' <summary>
			''' On a bad pattern FilterRgx becomes Nothing. With FilterRegex on, every word not
			''' settled by the cache is then hidden, since its Visible stays False.
			''' </summary>
			Private Sub updregex()
				Try
					FilterRgx = New Regex(FilterString, IIf(IgnoreCase, RegexOptions.IgnoreCase, RegexOptions.None))
				Catch ex As Exception
					FilterRgx = Nothing
				End Try
			End Sub

			Sub New(owner As WordAnalyser)
				An = owner
			End Sub

			''' <summary>
			''' With UseCachedState, words already True or False keep their verdict and only Unknown
			''' ones are rechecked. After sorting with Sorter, fIndex equals the list position.
			''' </summary>
			Friend Sub Update(Optional UseCachedState As Boolean = False)
				Me.UseCachedState = UseCachedState
				An.flt.Clear()
				An.flt.AddRange(An.Words.Where(flt))
				An.flt.Sort(An.Sorter)
				Dim i As Integer
				For i = 0 To An.flt.Count - 1
					An.flt(i).fIndex = i
				Next
				An.RaiseUpdateList(False)
			End Sub

			Private flt As Func(Of word, Boolean) = AddressOf filterfunc

			Private An As WordAnalyser
			Private UseCachedState As Boolean = False

			''' <summary>
			''' Writes Visible as a side effect and returns it converted to Boolean (TriState.True
			''' is -1, so True). Checks run in order TempHidden, Hidden, dictionary, text. On an
			''' exception the word is shown after a message box.
			''' </summary>
			Private Function filterfunc(ByVal w As word) As Boolean
				Try
					If UseCachedState Then
						If w.Visible = TriState.False Then Return False
						If w.Visible = TriState.True Then Return True
					End If
					w.Visible = TriState.False
					w.fIndex = -1
					If An.TempHidden.Contains(w.kr) Then Return False
					If HideExc AndAlso An.Hidden.Contains(w.kr) Then Return False
					If HideDic And w.DicState = TriState.True Then Return False
					If Not String.IsNullOrWhiteSpace(FilterString) Then
						If FilterRegex Then
							If FilterRgx IsNot Nothing Then
								w.Visible = If(FilterRgx.IsMatch(w.kr) Xor Invert, TriState.True, TriState.False)
							End If
						Else
							' Plain substring test; CompareMethod.Text ignores case, e.g. "ан"
							' finds "Иван", and Invert flips the result.
							If (InStr(w.kr, FilterString,
							   IIf(IgnoreCase, CompareMethod.Text, CompareMethod.Binary)) > 0) Xor Invert Then
								w.Visible = TriState.True
							Else
								w.Visible = TriState.False
							End If
						End If
					Else
						w.Visible = TriState.True
					End If
					Return w.Visible
				Catch ex As Exception
					MessageBox.Show(ex.ToString)
					Return True
				End Try
			End Function

		End Class

		Friend Sorter As New wordcomparer
		Private disposedValue As Boolean 'To detect redundant calls

		Protected Overridable Sub Dispose(disposing As Boolean)
			If Not Me.disposedValue Then
				If disposing Then
				End If
			End If
			Me.disposedValue = True
		End Sub
		Public Sub Dispose() Implements IDisposable.Dispose
			Dispose(True)
			GC.SuppressFinalize(Me)
		End Sub

		Private _WordsLinked As New List(Of word)
		Friend ReadOnly Property WordsLinked As List(Of word)
			Get
				Return _WordsLinked
			End Get
		End Property

		Private findLinkedtask As Task
		Private _LinkedPattern As String
		Private _abort As Boolean = False

		''' <summary>
		''' Waits for any earlier search, even a finished one, after asking it to stop. The new
		''' results replace WordsLinked.
		''' </summary>
		Friend Sub findLinked(word As word, pat As String, ignorecase As Boolean)
			If findLinkedtask IsNot Nothing Then
				_abort = True
				findLinkedtask.Wait()
			End If
			_abort = False
			findLinkedtask = New Task(Sub() findLinked1(word, pat, ignorecase))
			findLinkedtask.Start()
		End Sub

		Friend Property LinkedPattern As String
			Get
				Return _LinkedPattern
			End Get
			Set(value As String)
				_LinkedPattern = value
			End Set
		End Property

		''' <summary>
		''' Scans the filtered list, not Words. An abort or exception returns without touching
		''' WordsLinked or raising LinkedUpdate.
		''' </summary>
		Private Sub findLinked1(word As word, pat As String, ignorecase As Boolean)
			Dim l As New List(Of word)
			If pat.Length = 0 Then pat = FindPattern(word.kr)
			LinkedPattern = pat
			Dim ptt As New Regex(DicFunctions.PatternToRegEx(pat, -1, False), IIf(ignorecase, RegexOptions.IgnoreCase, RegexOptions.None))
			Try
				For Each wrd In flt
					If _abort Then
						Return
					End If
					If ptt.IsMatch(wrd.kr) Then l.Add(wrd)
				Next
			Catch ex As Exception
				Return
			End Try
			' Readers of WordsLinked should lock the same list, since it is replaced from the
			' worker thread.
			SyncLock WordsLinked
				WordsLinked.Clear()
				WordsLinked.AddRange(l)
			End SyncLock
			RaiseLinkedUpdate()
		End Sub

		''' <summary>
		''' Counts words containing the text (unanchored and case-sensitive) and stops at 2. The
		''' word itself matches, so a count above 1 means another word shares the prefix and a
		''' wildcard pattern is returned.
		''' </summary>
		Private Function FindPattern(wrd As String) As String
			Dim c As Integer
			Dim es As String = Regex.Escape(wrd)
			Dim ps As String = es & ".*\b"
			c = 0
			For Each w In Words
				If Regex.IsMatch(w.kr, ps) Then
					c += 1
					If c > 1 Then Exit For
				End If
			Next
			If c > 1 Then Return wrd & "*"

			' Greedy .+ strips the shortest listed ending: "Ивана" gives "Иван", and "Петром"
			' gives "Петр" because "м" alone is not listed.
			Dim m As Match = Regex.Match(wrd, ".+(?=(?i)(а|я|у|ом|ым|е|ы|й|ов|ам|ах|ой|ей|ль|ля|лю|лем|ле|ли|ью)\b)")
			If Not m.Success Then Return wrd
			ps = m.Value & ".*\b"
			c = 0
			For Each w In Words
				If Regex.IsMatch(w.kr, ps) Then
					c += 1
					If c > 1 Then Exit For
				End If
			Next
			If c > 1 Then Return m.Value & "*"
			Return wrd
		End Function

	End Class

End Namespace
