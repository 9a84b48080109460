' Shows the writing statistics held in kbStats.Stats and the archive of written projects, and lets
' the user reset either part or delete single projects. The upd method refreshes the counter
' labels when passed 1, the project ListView when passed 2, and both when passed 0. The list is
' rebuilt from scratch each time by feeding the archive into a SortedSet ordered by the form's
' single StatComparer. Column clicks change that comparer's key and direction before the rebuild.
' The two check boxes are stored in Settings.Stats as one value from 0 to 3.
Imports belvinia.kbStats

Namespace belvinia
Class frmStats

    'формат даты для совавнения при сортировки
    Private Shared LibDateFmt As String = "dd.MM.yyyy HH\:mm\:ss"
    ''' <summary>
    ''' Year-first layout, so ordinal order of the formatted strings matches chronological order.
    ''' </summary>
    Private Shared SortDateFmt As String = "yyyy.MM.dd HH\:mm\:ss"
    Private colres As userinterface.ListviewColumnResizer
    ''' <summary>
    ''' One comparer kept across rebuilds, so the chosen column and direction survive refreshes;
    ''' SortKey starts at 0, the name column, ascending.
    ''' </summary>
    Private srt As New StatComparer

    Private Sub frmStats_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        colres = New userinterface.ListviewColumnResizer(ListView1)
        colres.Resize(True)
        upd()
        ' CheckBox1 stands for 1 and CheckBox2 for 2; any value other than 0, 1 or 2 checks both.
        ' Each box that changes fires CheckedChanged, which writes Settings.Stats back, so an
        ' out-of-range value such as 5 is stored as 3.
        If Settings.Stats = 0 Then
            CheckBox1.Checked = False
            CheckBox2.Checked = False
        ElseIf Settings.Stats = 1 Then
            CheckBox1.Checked = True
            CheckBox2.Checked = False
        ElseIf Settings.Stats = 2 Then
            CheckBox1.Checked = False
            CheckBox2.Checked = True
        Else
            CheckBox1.Checked = True
            CheckBox2.Checked = True
        End If
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        upd(1)
    End Sub

    Private Sub upd(Optional ByVal p As Integer = 0)
        If p = 1 Or p = 0 Then 'независимые значения
            With kbStats.Stats
                lChars.Text = .WrittenChars
                ' CInt rounds to even on halves, so 2700 characters give 1.5 pages, shown as 2,
                ' while 4500 characters give 2.5, shown as 2.
                lPages.Text = CInt(.WrittenChars / 1800)
                lFiles.Text = .WrittenBlocks
                ' 1536 MiB is shown as "1.50 GiB"; exactly 1024 is not greater, so it stays
                ' "1024.00 MiB".
                If .WrittenMiB > 1024 Then
                    lMiB.Text = CType(.WrittenMiB / 1024, Double).ToString("0.00 GiB")
                Else
                    lMiB.Text = (.WrittenMiB).ToString("0.00 MiB")
                End If
                lProj.Text = .WrittenProjects
                lTime.Text = TimeFormat(.WrittenTime)
            End With
        End If
        If p = 2 Or p = 0 Then 'список проектов
            'Получим список записей
            ListView1.Items.Clear()
            ' A SortedSet drops any entry that compares equal to one already added. Two archive
            ' entries whose name, author, sequence, index and all three dates match therefore show
            ' as a single row.
            Dim l As New SortedSet(Of ProjectArchiveEntery)(srt)
            With kbStats.Stats
                For Each kv As KeyValuePair(Of String, ProjectArchiveEntery) In .ProjectsArchive
                    l.Add(kv.Value)
                Next
            End With
            ListView1.BeginUpdate()
            For Each pa As ProjectArchiveEntery In l
                With pa
                    Dim i As New ListViewItem
                    i.Text = .Name
                    ' The sequence column stays blank when Sequence is empty, otherwise reads
                    ' "Sequence №index".
                    i.SubItems.AddRange({.Author,
                               IIf(.Sequence.Length > 0, .Sequence & " №" & .SequenceIndex, ""),
                               .DateAdded.ToString(LibDateFmt),
                               .DateModified.ToString(LibDateFmt),
                               .DateWritten.ToString(LibDateFmt)
                     })
                    ' The archive key is kept in the row so tDel can remove the matching
                    ' dictionary entry.
                    i.Tag = .Key
                    ListView1.Items.Add(i)
                End With
            Next
            ListView1.EndUpdate()
        End If
    End Sub

    Private Sub ListView1_ColumnClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ListView1.ColumnClick
        ' Clicking the active column flips direction. A new column starts ascending for columns
        ' 0-2 and reversed for the date columns 3-5, so the newest dates come first.
        If srt.SortKey = e.Column Then
            srt.SortReverse = Not srt.SortReverse
        Else
            srt.SortReverse = e.Column > 2
            srt.SortKey = e.Column
        End If
        ' Rebuilds counters and list together, since p defaults to 0.
        upd()
        For c As Integer = 0 To ListView1.Columns.Count - 1
            If c = srt.SortKey Then
                ' Header image 1 marks reversed order and 0 normal; -1 clears the other headers.
                ListView1.Columns(c).ImageIndex = IIf(srt.SortReverse, 1, 0)
            Else
                ListView1.Columns(c).ImageIndex = -1
            End If
            ListView1.Columns(c).TextAlign = ListView1.Columns(c).TextAlign
        Next
    End Sub

    Private Sub ListView1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ListView1.SelectedIndexChanged
    End Sub


    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        ' Clear(1) and Clear(2) use the same 1/2 split as upd, so each reset is followed by
        ' refreshing only the part it cleared.
        If MessageBox.Show("Обнулить данные статистики?", "BelviNia", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.OK Then
            Clear(1)
            upd(1)
        End If
    End Sub

    ''' <summary>
    ''' Handles both boxes. The stored value is the sum of 1 for CheckBox1 and 2 for CheckBox2, and
    ''' it is copied to the options form only while that form is shown.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(sender As Object, e As System.EventArgs) Handles CheckBox2.CheckedChanged, CheckBox1.CheckedChanged
        If CheckBox1.Checked And CheckBox2.Checked Then
            Settings.Stats = 3
        ElseIf CheckBox1.Checked Then
            Settings.Stats = 1
        ElseIf CheckBox2.Checked Then
            Settings.Stats = 2
        Else
            Settings.Stats = 0
        End If
        'Устанавливаем на форме настроек
        If frmOptions.Visible Then frmOptions.Stats = Settings.Stats
    End Sub

    Private Sub Button4_Click(sender As System.Object, e As System.EventArgs) Handles Button4.Click
        upd(2)
    End Sub

    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        If MessageBox.Show("Очистить историю записанных проектов?", "BelviNia", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.OK Then
            Clear(2)
            upd(2)
        End If
    End Sub

    Private Sub tDel_Click(sender As System.Object, e As System.EventArgs) Handles tDel.Click
        If ListView1.SelectedItems.Count <= 0 Then Exit Sub
        Dim k = CType(ListView1.SelectedItems(0).Tag, String)
        ' Any exception from removing or saving is caught and ignored; the list is rebuilt from
        ' the archive either way.
        Try
            Stats.ProjectsArchive.Remove(k)
            Save(True)
        Catch ex As Exception

        End Try
        upd(2)
    End Sub

    Private Sub ContextMenuStrip1_Opening(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        ' Suppresses the context menu when no row is selected, matching the guard in tDel.
        If ListView1.SelectedItems.Count <= 0 Then e.Cancel = True
    End Sub

    ''' <summary>
    ''' Builds one composite string per entry with the sorted column's field first, then compares
    ''' those strings field by field.
    ''' </summary>
    Private Class StatComparer
        Implements System.Collections.Generic.IComparer(Of ProjectArchiveEntery)

        Public Property SortKey As Integer
        Public Property SortReverse As Boolean = False
        ''' <summary>
        ''' Only some appends add this separator, so the three-digit index and the dates merge into
        ''' one segment with whatever follows. For key 0 the segments are name, author, sequence,
        ''' then index plus all three dates.
        ''' </summary>
        Private Const FieldSep As Char = ChrW(31)

        Private Function tostr(ByVal x As ProjectArchiveEntery)
            Dim sb As New Text.StringBuilder
            If SortKey = 0 Then 'название
                With sb
                    .Append(x.Name).Append(FieldSep)
                    .Append(x.Author).Append(FieldSep)
                    .Append(x.Sequence).Append(FieldSep)
                    ' Zero padding makes string order match numeric order up to 999: 7 becomes
                    ' "007" and sorts before 12, which becomes "012".
                    .Append(x.SequenceIndex.ToString("000"))
                    .Append(x.DateAdded.ToString(SortDateFmt))
                    .Append(x.DateModified.ToString(SortDateFmt))
                    .Append(x.DateWritten.ToString(SortDateFmt))
                End With
            ElseIf SortKey = 1 Then 'автор
                With sb
                    .Append(x.Author).Append(FieldSep)
                    .Append(x.Sequence).Append(FieldSep)
                    .Append(x.SequenceIndex.ToString("000"))
                    .Append(x.Name).Append(FieldSep)
                    .Append(x.DateAdded.ToString(SortDateFmt))
                    .Append(x.DateModified.ToString(SortDateFmt))
                    .Append(x.DateWritten.ToString(SortDateFmt))
                End With
            ElseIf SortKey = 2 Then 'серия
                With sb
                    .Append(x.Sequence).Append(FieldSep)
                    .Append(x.SequenceIndex.ToString("000"))
                    .Append(x.Name).Append(FieldSep)
                    .Append(x.Author).Append(FieldSep)
                    .Append(x.DateAdded.ToString(SortDateFmt))
                    .Append(x.DateModified.ToString(SortDateFmt))
                    .Append(x.DateWritten.ToString(SortDateFmt))
                End With

            ElseIf SortKey = 3 Then 'добавлен
                With sb
                    .Append(x.DateAdded.ToString(SortDateFmt))
                    .Append(x.Name).Append(FieldSep)
                    .Append(x.Author).Append(FieldSep)
                    .Append(x.Sequence).Append(FieldSep)
                    .Append(x.SequenceIndex.ToString("000"))
                    .Append(x.DateModified.ToString(SortDateFmt))
                    .Append(x.DateWritten.ToString(SortDateFmt))
                End With
            ElseIf SortKey = 4 Then 'изменен
                With sb
                    .Append(x.DateModified.ToString(SortDateFmt))
                    .Append(x.Name).Append(FieldSep)
                    .Append(x.Author).Append(FieldSep)
                    .Append(x.Sequence).Append(FieldSep)
                    .Append(x.SequenceIndex.ToString("000"))
                    .Append(x.DateAdded.ToString(SortDateFmt))
                    .Append(x.DateWritten.ToString(SortDateFmt))
                End With
            ElseIf SortKey = 5 Then 'записан
                With sb
                    .Append(x.DateWritten.ToString(SortDateFmt))
                    .Append(x.Name).Append(FieldSep)
                    .Append(x.Author).Append(FieldSep)
                    .Append(x.Sequence).Append(FieldSep)
                    .Append(x.SequenceIndex.ToString("000"))
                    .Append(x.DateAdded.ToString(SortDateFmt))
                    .Append(x.DateModified.ToString(SortDateFmt))
                End With
            End If
            ' Any SortKey outside 0-5 yields an empty string, which makes every pair compare
            ' equal.
            Return sb.ToString
        End Function

        Public Function Compare(x As ProjectArchiveEntery, y As ProjectArchiveEntery) As Integer Implements System.Collections.Generic.IComparer(Of ProjectArchiveEntery).Compare
            If SortReverse Then 'обратная сортировка
                ' Reverse order swaps the arguments rather than negating the result.
                Return CompareFields(tostr(y), tostr(x))
            Else 'нормальная сортировка
                Return CompareFields(tostr(x), tostr(y))
            End If
        End Function

        Private Function CompareFields(ByVal a As String, ByVal b As String) As Integer
            ' Splitting keeps field boundaries: "Ann" versus "Anna" is decided within the first
            ' segment, whatever the following fields hold.
            Dim fa = a.Split(FieldSep), fb = b.Split(FieldSep)
            For i As Integer = 0 To Math.Min(fa.Length, fb.Length) - 1
                ' String.Compare uses the current culture, and the first differing segment decides
                ' the order.
                Dim r = String.Compare(fa(i), fb(i))
                If r <> 0 Then Return r
            Next
            ' With equal shared segments, the one with fewer segments sorts first. Counts differ
            ' only when a field itself contains the separator; otherwise the result is 0.
            Return fa.Length.CompareTo(fb.Length)
        End Function

    End Class
End Class
End Namespace
