Imports System.IO
Imports belvinia.TextProcessing.WordAnalyse

Namespace belvinia
''' <summary>
''' Dictionary analysis of a text: the words of the text with their counts (proper names only, all
''' words, or the matches of a preset pattern), checked against the dictionaries so the words
''' still missing from them can be found. Words listed in excwords.txt (data folder) are hidden;
''' "Исключения" edits that list (frmDicAnExcEd). With "Однокоренные" on, the words sharing a
''' root with the selected one are listed below. Once a text is analysed its words are checked
''' against the dictionaries: the words no rule covers keep the plain colour. "Контекст" shows the
''' selected word in the text (frmDicAnContext); "В словарь" makes a rule of it in frmDiced.
''' </summary>
Friend Class frmDicAn

    Friend WithEvents Analyser As TextProcessing.WordAnalyse.WordAnalyser
    Private LastText As String = ""
    Private ctx As frmDicAnContext

    Public Sub New()
        InitializeComponent()
        Analyser = New TextProcessing.WordAnalyse.WordAnalyser(Me)
        LoadExceptions()
        Analyser.Filter.HideExc = True
        FillPresets()
        tContext.Checked = Settings.DicAn.ShowContext
    End Sub

    Private ReadOnly Property ExcFile As String
        Get
            Return Path.Combine(kbDataFolder.appPath, "excwords.txt")
        End Get
    End Property

    Private Sub LoadExceptions()
        Analyser.Hidden.Clear()
        If Not File.Exists(ExcFile) Then Exit Sub
        For Each line As String In File.ReadAllLines(ExcFile, System.Text.Encoding.Default)
            If Not String.IsNullOrWhiteSpace(line) AndAlso Not Analyser.Hidden.Contains(line) Then Analyser.Hidden.Add(line)
        Next
    End Sub

    ''' <summary>
    ''' 0 lists proper names, 1 every word; the presets after them are name/pattern pairs from
    ''' Settings.DicAn.Presets, separated by tabs.
    ''' </summary>
    Private Sub FillPresets()
        tPresets.Items.Clear()
        tPresets.Items.Add(New KeyValuePair(Of String, String)("Имена собственные", ""))
        tPresets.Items.Add(New KeyValuePair(Of String, String)("Все слова", ""))
        Dim p As String() = Split(Settings.DicAn.Presets, Chr(9))
        For i As Integer = 0 To p.Length - 2 Step 2
            If p(i).Length > 0 Then tPresets.Items.Add(New KeyValuePair(Of String, String)(p(i), p(i + 1)))
        Next
        tPresets.ComboBox.DisplayMember = "Key"
        tPresets.SelectedIndex = 0
    End Sub

    Private Sub tPresets_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tPresets.SelectedIndexChanged
        If tPresets.SelectedIndex < 0 Then Exit Sub
        tPattern.Text = CType(tPresets.SelectedItem, KeyValuePair(Of String, String)).Value
    End Sub

    ''' <summary>Analyses the text with the chosen preset; the list fills when it is done.</summary>
    Friend Sub DictAnalyze(ByVal t As String)
        LastText = t
        Analyser.OnlyProperNames = tPresets.SelectedIndex = 0
        Analyser.SplitPattern = tPattern.Text
        lStatus.Text = "Анализ текста..."
        Analyser.Analyse(t)
    End Sub

    Friend Sub clear()
        Analyser.Cancel()
        Analyser.Clear()
        Analyser.WordsLinked.Clear()
        ListView1.Items.Clear()
        tLinked.Clear()
        lStatus.Text = ""
    End Sub

    ''' <summary>
    ''' Filters the words again. With UseCachedState, words already judged keep their verdict.
    ''' </summary>
    Friend Sub filterList(ByVal UseCachedState As Boolean)
        Analyser.Filter.Update(UseCachedState)
    End Sub

    ''' <summary>
    ''' RedrawOnly repaints the rows (for example after the dictionary check); otherwise the words
    ''' are filtered again, for example after the exception list has changed.
    ''' </summary>
    Friend Sub UpdateList(ByVal RedrawOnly As Boolean)
        If RedrawOnly Then
            FillWords(True)
        Else
            Analyser.Filter.Update(False)
        End If
    End Sub

    Private Sub FillWords(ByVal RedrawOnly As Boolean)
        If RedrawOnly Then
            For Each it As ListViewItem In ListView1.Items
                CType(it.Tag, word).UpdateLi()
            Next
            Exit Sub
        End If
        ListView1.BeginUpdate()
        ListView1.Items.Clear()
        Dim max As Integer = Val(Settings.DicAn.MaxListSize)
        For Each w As word In Analyser.WordsFiltered
            If max > 0 AndAlso ListView1.Items.Count >= max Then Exit For
            ListView1.Items.Add(w.li)
        Next
        ListView1.EndUpdate()
        lStatus.Text = "Слов: " & Analyser.WordsFiltered.Count & " / " & Analyser.Words.Count
    End Sub

    Private Sub Analyser_UpdateList(ByVal sender As Object, ByVal e As TextProcessing.WordAnalyse.WordAnalyser.UpdateListEventargs) Handles Analyser.UpdateList
        FillWords(e.RedrawOnly)
    End Sub

    Private Sub Analyser_DictionaryProgress(ByVal sender As Object, ByVal e As Progress.ProgressEventArgs) Handles Analyser.DictionaryProgress
        lStatus.Text = "Проверка по словарям..."
    End Sub

    Private Sub Analyser_DictionaryComplete(ByVal sender As Object, ByVal e As System.EventArgs) Handles Analyser.DictionaryComplete
        FillWords(True)
        lStatus.Text = "Слов: " & Analyser.WordsFiltered.Count & " / " & Analyser.Words.Count
    End Sub

    Private Sub Analyser_LinkedUpdate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Analyser.LinkedUpdate
        Dim sb As New System.Text.StringBuilder(Analyser.LinkedPattern & ":  ")
        SyncLock Analyser.WordsLinked
            For Each w As word In Analyser.WordsLinked
                sb.Append(w.kr).Append(" (").Append(w.wordcount).Append(")  ")
            Next
        End SyncLock
        tLinked.Text = sb.ToString
    End Sub

    Private Sub Analyser_AnalyseComplete(ByVal sender As Object, ByVal e As System.EventArgs) Handles Analyser.AnalyseComplete
        tDicRefresh_Click(tDicRefresh, e)
    End Sub

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged
        ShowWordContext()
        If Not tFindRoots.Checked OrElse ListView1.SelectedItems.Count = 0 Then Exit Sub
        Analyser.findLinked(CType(ListView1.SelectedItems(0).Tag, word), "", True)
    End Sub

    ''' <summary>
    ''' Checks the listed words against the active dictionaries, read again, so rules saved in the
    ''' editor since count.
    ''' </summary>
    Private Sub tDicRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tDicRefresh.Click
        If Analyser.Words.Count = 0 Then Exit Sub
        lStatus.Text = "Проверка по словарям..."
        Analyser.Cancel()
        For Each w As word In Analyser.Words
            w.DicResult = Nothing
            w.DicState = TriState.Unknown
        Next
        Analyser.Dic.Load(TextProcessing.Dictionary.DicConfig.DicFiles(TextProcessing.Dictionary.DicConfig.DicGroup.Dictionary))
        Analyser.CheckDic()
    End Sub

    Private Sub tContext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tContext.Click
        Settings.DicAn.ShowContext = tContext.Checked
        If tContext.Checked Then
            ShowWordContext()
        ElseIf ctx IsNot Nothing Then
            ctx.Close()
        End If
    End Sub

    ''' <summary>The selected word in the analysed text, while "Контекст" is on.</summary>
    Private Sub ShowWordContext()
        If Not Settings.DicAn.ShowContext OrElse ListView1.SelectedItems.Count = 0 Then Exit Sub
        Dim w As word = CType(ListView1.SelectedItems(0).Tag, word)
        If w.Indices.Count = 0 Then Exit Sub
        If ctx Is Nothing OrElse ctx.IsDisposed Then
            ctx = New frmDicAnContext
            AddHandler ctx.FormClosed, Sub() tContext.Checked = Settings.DicAn.ShowContext
            ctx.Show(Me)
        End If
        ctx.word = w
    End Sub

    ''' <summary>
    ''' Takes the selected word into the dictionary editor as a new rule "word=word" of the
    ''' dictionary open there, after its selected rule; the stress is then placed in the editor.
    ''' </summary>
    Private Sub tToDic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tToDic.Click, ListView1.DoubleClick
        If ListView1.SelectedItems.Count = 0 Then Exit Sub
        Dim w As word = CType(ListView1.SelectedItems(0).Tag, word)
        If Not frmDiced.Visible Then frmDiced.Show()
        frmDiced.addRule(w.kr, w.kr, False)
        frmDiced.Activate()
    End Sub

    Private Sub tAnalyse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tAnalyse.Click
        If LastText.Length > 0 Then DictAnalyze(LastText)
    End Sub

    Private Sub tExc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tExc.Click
        Dim f As New frmDicAnExcEd
        f.ht = Analyser.Hidden
        f.Show(Me)
    End Sub

    ''' <summary>Hides the selected words by adding them to the exception list.</summary>
    Private Sub tHide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tHide.Click
        If ListView1.SelectedItems.Count = 0 Then Exit Sub
        Dim add As New List(Of String)
        For Each it As ListViewItem In ListView1.SelectedItems
            Dim w As word = CType(it.Tag, word)
            If Not Analyser.Hidden.Contains(w.kr) Then add.Add(w.kr)
            Analyser.TryHide(w)
        Next
        If add.Count > 0 Then File.AppendAllText(ExcFile, vbCrLf & String.Join(vbCrLf, add.ToArray) & vbCrLf, System.Text.Encoding.Default)
        Analyser.Filter.Update(True)
    End Sub

    Private Sub frmDicAn_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Analyser.Cancel()
    End Sub

End Class
End Namespace
