Imports System.Drawing
Imports System.IO.Compression
Imports System.Reflection
Imports belvinia

''' <summary>
''' The library and import jobs of the main window, run through frmWrite's own events and menu
''' items on book files the tests write: each format, a right-button drop that combines, appends
''' or updates, an archive, the project menu's delete and combine, and the library's rows, sort
''' and columns.
''' </summary>
Public Class LibraryImportTests
    Implements IDisposable

    ''' <summary>
    ''' Three books in three formats go in through the command-line path. Only the FictionBook one
    ''' carries an author, a numbered series and a cover, so its row and saved project show whether
    ''' those fields are read.
    ''' </summary>
    <Fact>
    Public Sub ImportsTxtFb2AndHtmlNamedOnTheCommandLine()
        Dim w As frmWrite = MainWindow()
        ' A 4×6 PNG made in memory is embedded in the FictionBook as base64 under the id its
        ' coverpage links to ("#c.png"). This gives the cover check at the end an image to find.
        Dim png As New MemoryStream
        Using b As New Bitmap(4, 6) : b.Save(png, Imaging.ImageFormat.Png) : End Using
        Dim txt As String = Book("Первая.txt", "Глава 1" & vbCrLf & "Жил-был кот.")
        Dim fb2 As String = Book("Сказка.fb2", "<?xml version=""1.0"" encoding=""utf-8""?><FictionBook xmlns=""http://www.gribuser.ru/xml/fictionbook/2.0"" xmlns:l=""http://www.w3.org/1999/xlink""><description><title-info><author><first-name>Иван</first-name><last-name>Петров</last-name></author><book-title>Сказка о рыбаке</book-title><coverpage><image l:href=""#c.png""/></coverpage><sequence name=""Сказки"" number=""2""/></title-info></description><body><section><p>Жил старик у моря.</p></section></body><binary id=""c.png"" content-type=""image/png"">" & Convert.ToBase64String(png.ToArray) & "</binary></FictionBook>")
        Dim html As String = Book("Море.html", "<html><head><title>Страница о море</title></head><body><p>Море было тихим.</p></body></html>")

        w.OpenCmd({txt, fb2, html})
        ImportShown()
        ' The import dialog takes the queued files one after another, each saved with its button.
        For i As Integer = 1 To 3
            ' Each pass expects the dialog still open with the next queued file.
            Assert.True(Global.My.MyProject.Forms.frmImport.Visible)
            Global.My.MyProject.Forms.frmImport.btnAdd.PerformClick()
        Next

        ' Rows joins title, author and series with "|". The text book is titled after its file
        ' name ("Первая"), not its first line "Глава 1", and the page after its <title>. The fairy
        ' tale shows "Иван Петров" and the series as "Сказки №2", from name="Сказки" number="2".
        Assert.Equal({"Первая||", "Сказка о рыбаке|Иван Петров|Сказки №2", "Страница о море||"}, Rows(w))
        ' Libb is keyed by the project file that LoadProj opens; Single fails the test unless
        ' exactly one project bears that name.
        Dim fairyTale As String = kbLibrary.Libb.Single(Function(p) p.Value.Info.Name = "Сказка о рыбаке").Key
        Assert.False(kbProject.LoadProj(fairyTale, True).Info.Cover.IsEmpty)
    End Sub

    ''' <summary>
    ''' Two files are queued, the second empty. After the first is saved, the empty one is refused
    ''' with a message box and the dialog closes instead of showing either file again.
    ''' </summary>
    <Fact>
    Public Sub EmptyFileIsRefusedAndTheBookBeforeItIsNotOfferedAgain()
        Dim w As frmWrite = MainWindow()
        Dim message As String = Nothing
        w.OpenCmd({Book("Полная.txt", "Текст."), Book("Пусто.txt", "")})
        ImportShown()
        ' Close returns True for the first modal form, the refusal box, which stops the timer; the
        ' non-modal import dialog gives False and is left alone. The Using block disposes the
        ' timer once the click returns.
        Using Answer(Function(f) If(f.Modal, Close(f, DialogResult.OK, message), False))
            Global.My.MyProject.Forms.frmImport.btnAdd.PerformClick()
        End Using

        ' Close copied the box's caption before answering it.
        Assert.Equal("BelviNia", message)
        Assert.False(Global.My.MyProject.Forms.frmImport.Visible)
        Assert.Equal({"Полная||"}, Rows(w))
    End Sub

    <Fact>
    Public Sub PastedTextWithoutALeadingWordGetsTheUnnamedTitle()
        Dim w As frmWrite = MainWindow()
        ' The text starts with no letter or digit, so no title can be taken from it.
        Clipboard.SetText("«Ура»")
        w.tClipBoardPaste.PerformClick()
        Assert.Equal("Безымянный", Global.My.MyProject.Forms.frmImport.TextName.Text)
        Global.My.MyProject.Forms.frmImport.btnAdd.PerformClick()

        ' The saved project keeps the fallback title, with empty author and series.
        Assert.Equal({"Безымянный||"}, Rows(w))
    End Sub

    <Fact>
    Public Sub RightButtonDropCombinesFilesIntoOneProject()
        Dim w As frmWrite = MainWindow()
        ' Key state 2 is the right button, so the drop shows rDropMenu, whose item picks what the
        ' import does.
        Drop(w, 2, Book("a.txt", "Текст А."), Book("b.txt", "Текст Б."))
        Assert.True(w.rDropMenu.Visible)
        w.rdCombine.PerformClick()
        w.rDropMenu.Close()
        Global.My.MyProject.Forms.frmImport.btnAdd.PerformClick()

        ' Both files become one project named after the first file, "a", with A's text ahead of
        ' B's.
        Assert.Equal({"a||"}, Rows(w))
        Dim text As String = kbProject.LoadProj(kbLibrary.Libb.Keys.Single, True).Blocks.Text
        Assert.True(text.IndexOf("Текст А.") < text.IndexOf("Текст Б."))
    End Sub

    <Fact>
    Public Sub RightButtonDropAppendsToTheSelectedProject()
        ' The library holds one project, "Основа", which MainWindow selects, so the append has a
        ' target.
        Dim w As frmWrite = MainWindow("Основа", "Старый текст.")
        Drop(w, 2, Book("c.txt", "Новый текст."))
        w.rdAppend.PerformClick()
        w.rDropMenu.Close()
        Global.My.MyProject.Forms.frmImport.btnAdd.PerformClick()

        Assert.Equal({"Основа||"}, Rows(w))
        Dim text As String = kbProject.LoadProj(kbLibrary.Libb.Keys.Single, True).Blocks.Text
        ' The >= 0 check keeps a lost old text from passing, since IndexOf would then give -1,
        ' which is below any found position.
        Assert.True(text.IndexOf("Старый текст.") >= 0 AndAlso text.IndexOf("Старый текст.") < text.IndexOf("Новый текст."))
    End Sub

    <Fact>
    Public Sub RightButtonDropUpdatesTheSelectedProject()
        Dim w As frmWrite = MainWindow("Основа", "Старый текст.")
        ' The project's file and creation date are noted before the update, so it can be checked
        ' that the same file, with its Created date kept, now holds only the new text.
        Dim file As String = kbLibrary.Libb.Keys.Single, created As Date = kbLibrary.Libb(file).Info.Created
        Drop(w, 2, Book("d.txt", "Исправленный текст."))
        w.rdUpdate.PerformClick()
        w.rDropMenu.Close()
        Global.My.MyProject.Forms.frmImport.btnAdd.PerformClick()

        Dim p As kbProject = kbProject.LoadProj(kbLibrary.Libb.Keys.Single, True)
        Assert.Equal(Path.GetFileName(file), Path.GetFileName(p.FullFileName))
        Assert.Equal(created, p.Info.Created)
        Assert.Contains("Исправленный текст.", p.Blocks.Text)
        Assert.DoesNotContain("Старый текст.", p.Blocks.Text)
    End Sub

    <Fact>
    Public Sub ArchiveOfTwoTextFilesBecomesOneProjectEach()
        Dim w As frmWrite = MainWindow()
        ' Book is called with empty text only to make the path in the books folder; File.Create
        ' then starts the file afresh for the archive.
        Dim zip As String = Book("Рассказы.zip", "")
        ' Disposing the ZipArchive writes the archive's directory and closes the file stream, so
        ' the zip is complete before OpenCmd reads it.
        Using z As New ZipArchive(IO.File.Create(zip), ZipArchiveMode.Create)
            For Each n In {"r1", "r2"}
                Using s As New StreamWriter(z.CreateEntry("Рассказы/" & n & ".txt").Open) : s.Write("Текст " & n) : End Using
            Next
        End Using
        Dim listed As String() = Nothing
        ' The handler notes the entries listed by the archive window, confirms with OK and returns
        ' True so the timer stops. Every other form, the import dialog among them, gives False.
        Using Answer(Function(f)
                         If Not TypeOf f Is frmArchive Then Return False
                         listed = DirectCast(f, frmArchive).ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray
                         DirectCast(f, frmArchive).btnOK.PerformClick()
                         Return True
                     End Function)
            w.OpenCmd({zip})
            ImportShown()
        End Using
        ' One save per archive entry, each entry becoming its own project.
        Global.My.MyProject.Forms.frmImport.btnAdd.PerformClick()
        Global.My.MyProject.Forms.frmImport.btnAdd.PerformClick()

        ' Entries are listed with a backslash between folder and name, though they were written
        ' with "/".
        Assert.Equal({"Рассказы\r1.txt", "Рассказы\r2.txt"}, listed)
        Assert.Equal({"r1||", "r2||"}, Rows(w))
    End Sub

    <Fact>
    Public Sub ProjectMenuOpenedOnARowDeletesTheProject()
        ' Sorted by title, row 0 is "Второй" (В comes before П), so that is the project the menu
        ' deletes, leaving "Первый".
        Dim w As frmWrite = MainWindow("Первый", "Текст.", "Второй", "Текст.")
        Dim row As Rectangle = w.ListView1.Items(0).Bounds
        ' A right press on a row switches the list's context menu to cmenuLib; the last assertion
        ' checks it is back to cmenuHeader once the menu closes.
        Raise(w.ListView1, "OnMouseDown", New MouseEventArgs(MouseButtons.Right, 1, row.X + 5, row.Y + 3, 0))
        Assert.Same(w.cmenuLib, w.ListView1.ContextMenuStrip)
        w.cmenuLib.Show(w.ListView1, row.Location)
        Assert.True(w.lmDelete.Enabled)
        Dim question As String = Nothing
        ' The deletion asks first; Yes confirms it, and the box's caption is kept.
        Using Answer(Function(f) If(f.Modal, Close(f, DialogResult.Yes, question), False))
            w.lmDelete.PerformClick()
        End Using
        w.cmenuLib.Close()

        Assert.Equal("BelviNia", question)
        Assert.Equal({"Первый||"}, Rows(w))
        Assert.Same(w.cmenuHeader, w.ListView1.ContextMenuStrip)
    End Sub

    <Fact>
    Public Sub CombinesTwoProjectsAndDeletesTheSources()
        Dim w As frmWrite = MainWindow("Часть 1", "Начало.", "Часть 2", "Конец.")
        ' MainWindow already selected row 0; adding row 1 means both projects are selected when
        ' the combine runs.
        w.ListView1.Items(1).Selected = True
        w.cmenuLib.Show(w.ListView1, Point.Empty)
        ' The combine window gets CheckBox1 ticked and OK clicked. Returning False keeps the timer
        ' running until the modal import dialog of the combined text appears; saving that dialog
        ' ends the answering.
        Using Answer(Function(f)
                         If TypeOf f Is frmCombineProj Then
                             DirectCast(f, frmCombineProj).CheckBox1.Checked = True
                             DirectCast(f, frmCombineProj).btnOK.PerformClick()
                         ElseIf TypeOf f Is frmImport AndAlso f.Modal Then
                             DirectCast(f, frmImport).btnAdd.PerformClick()
                             Return True
                         End If
                         Return False
                     End Function)
            w.lmCombineProj.PerformClick()
        End Using
        w.cmenuLib.Close()

        ' One row remains, titled after the first part, with the first part's text before the
        ' second's.
        Assert.Equal({"Часть 1||"}, Rows(w))
        Dim text As String = kbProject.LoadProj(kbLibrary.Libb.Keys.Single, True).Blocks.Text
        Assert.True(text.IndexOf("Начало.") >= 0 AndAlso text.IndexOf("Начало.") < text.IndexOf("Конец."))
    End Sub

    <Fact>
    Public Sub OlderCompressedProjectInTheLibraryOpens()
        Dim w As frmWrite = MainWindow()
        ' Saved compressed by an earlier version, in its flat layout.
        Dim fn As String = Path.Combine(TestData.DataFolder(), "Lib", "Старая.xml.gz")
        ' Disposing the writer closes the GZipStream, which writes the gzip trailer and closes the
        ' file before FillLib reads it.
        Using s As New StreamWriter(New GZipStream(IO.File.Create(fn), CompressionMode.Compress))
            s.Write("<?xml version=""1.0"" encoding=""utf-8""?><belvinia><title>Старая книга</title><author>Автор</author><block><blocktitle>Глава 1</blocktitle><blocktext>Жил-был кот.</blocktext></block></belvinia>")
        End Using
        w.FillLib()

        ' The old layout's title and author fill the row; it had no series.
        Assert.Equal({"Старая книга|Автор|"}, Rows(w))
        Assert.Contains("Жил-был кот.", kbProject.LoadProj(fn, True).Blocks.Text)
    End Sub

    <Fact>
    Public Sub LibraryRowsSortByTheClickedColumnAndShowTheChosenColumns()
        ' The names are given out of order (Б, А, В) so that sorting has something to change.
        Dim w As frmWrite = MainWindow("Б", "Текст.", "А", "Текст.", "В", "Текст.")
        For Each file As String In kbLibrary.Libb.Keys.ToArray
            Dim p As kbProject = kbProject.LoadProj(file, True)
            ' Each author is "Автор " plus the name, so sorting by author orders the rows as
            ' sorting by title would.
            p.Info.Author = "Автор " & p.Info.Name
            p.Save()
            w.UpdProj(file)
        Next
        Dim author As Integer = w.ListView1.Columns.IndexOf(w.lAuthor)
        Raise(w.ListView1, "OnColumnClick", New ColumnClickEventArgs(author))
        ' The first direction is read from the column's icon (0 meaning ascending), so the test
        ' holds whichever direction the first click gives.
        Dim ascending As Boolean = w.lAuthor.ImageIndex = 0
        Dim sorted As String() = {"А|Автор А|", "Б|Автор Б|", "В|Автор В|"}
        Assert.Equal(If(ascending, sorted, sorted.Reverse.ToArray), Rows(w))
        ' A second click on the same column reverses the order.
        Raise(w.ListView1, "OnColumnClick", New ColumnClickEventArgs(author))
        Assert.Equal(If(ascending, sorted.Reverse.ToArray, sorted), Rows(w))

        ' mShowAuthor toggles the author column. With it hidden, the three fields Rows reads no
        ' longer include an author.
        w.mShowAuthor.PerformClick()
        Try
            Assert.DoesNotContain(w.lAuthor, w.ListView1.Columns.Cast(Of ColumnHeader))
            Assert.DoesNotContain("Автор", String.Join(" ", Rows(w)))
        Finally
            ' Toggled back in Finally so that a failing assertion does not leave the column
            ' hidden.
            w.mShowAuthor.PerformClick()
        End Try
        Assert.Contains(w.lAuthor, w.ListView1.Columns.Cast(Of ColumnHeader))
    End Sub

    <Fact>
    Public Sub ChapterSearchSplitsWithTheTickedPatternsAndKeepsThem()
        Dim w As frmWrite = MainWindow()
        w.OpenCmd({Book("Главы.txt", "Глава 1" & vbCrLf & "Жил-был кот." & vbCrLf & "Глава 2" & vbCrLf & "Кот ушёл." & vbCrLf & "Глава 3" & vbCrLf & "Кот вернулся.")})
        ImportShown()
        Dim fi As frmImport = Global.My.MyProject.Forms.frmImport
        fi.tchpSearch.PerformClick()
        Dim ch As frmImportChapters = Global.My.MyProject.Forms.frmImportChapters
        Try
            ' With the pattern ticks as loaded, each "Глава N" line starts a block named after it.
            ch.btnSplit.PerformClick()
            Assert.Equal({"Глава 1", "Глава 2", "Глава 3"}, fi.proJ.Blocks.Select(Function(b) b.Name).ToArray)
            ' The cut by size puts back the line breaks the text had.
            Assert.Equal("Глава 1" & vbCrLf & "Жил-был кот." & vbCrLf, fi.proJ.Blocks(0).Text)

            ' With the first pattern unticked, the split gives a single block.
            ch.ListView1.Items(0).Checked = False
            ch.btnSplit.PerformClick()
            Assert.Equal(1, fi.proJ.Blocks.Count)
            ' btnSave writes the ticks and the split values into the import settings.
            ch.btnSave.PerformClick()
            Dim patterns As CheckedList(Of String) = SettingsContainer.Settings.Import.ChapterSplitPatterns
            ' Only the first of the seven entries was unticked by the test; the other states are
            ' those the list already had.
            Assert.Equal({False, True, True, True, False, True, False}, patterns.Select(Function(p) p.Checked).ToArray)
            Dim auto As String() = Split(SettingsContainer.Settings.Import.SplitAuto, vbCrLf)
            ' SplitAuto is CRLF-joined: four number lines, then the value of each ticked pattern
            ' in list order.
            Assert.Equal({"500", "4", "500", "0"}, auto.Take(4).ToArray)
            Assert.Equal(patterns.Where(Function(p) p.Checked).Select(Function(p) p.Value).ToArray, auto.Skip(4).ToArray)
        Finally
            ' These settings are shared program state, so the first tick and an empty SplitAuto
            ' are put back even when an assertion fails.
            ch.Close()
            SettingsContainer.Settings.Import.ChapterSplitPatterns(0).Checked = True
            SettingsContainer.Settings.Import.SplitAuto = ""
        End Try
    End Sub

    ''' <summary>The main window and the import dialog are closed after each test.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' xUnit makes a new instance for each test and disposes it afterwards, so every test
        ' starts without these windows. ToArray copies the list because closing a form removes it
        ' from OpenForms.
        For Each f As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) TypeOf x Is frmImport OrElse TypeOf x Is frmWrite).ToArray
            f.Close()
        Next
    End Sub

    ''' <summary>
    ''' The main window over an empty library, or one holding the projects given as name, text
    ''' pairs, with the first row selected.
    ''' </summary>
    Private Shared Function MainWindow(ParamArray projects As String()) As frmWrite
        TestData.ClearLibrary()
        ' The folders the start-up makes, which text preparation reads.
        For Each d In {"1", "2"} : Directory.CreateDirectory(Path.Combine(TestData.DataFolder(), "Dic", d)) : Next
        ' The arguments are read as name, text pairs; each project gets one block named after the
        ' project.
        For i As Integer = 0 To projects.Length - 1 Step 2
            Dim p As New kbProject
            p.Info.Name = projects(i)
            p.Blocks.Add(projects(i), projects(i + 1))
            p.Save()
        Next
        Dim w As frmWrite = Global.My.MyProject.Forms.frmWrite
        ' The default instance is reused, and it is shown only when hidden, since an earlier
        ' test's Dispose may have closed it.
        If Not w.Visible Then w.Show()
        w.FillLib()
        For i As Integer = 1 To 2
            ' Each click on the title column flips its sort, so at most two clicks reach icon 0,
            ' which the tests take as ascending by title.
            If w.lTitle.ImageIndex <> 0 Then Raise(w.ListView1, "OnColumnClick", New ColumnClickEventArgs(0))
        Next
        w.ListView1.SelectedIndices.Clear()
        ' The list is virtual: VirtualListSize gives the row count, and rows are selected by
        ' index.
        If w.ListView1.VirtualListSize > 0 Then w.ListView1.Items(0).Selected = True
        Return w
    End Function

    ''' <summary>Lets the queued files reach the import dialog, which OpenCmd hands on with BeginInvoke.</summary>
    Private Shared Sub ImportShown()
        WaitFor(Function() Global.My.MyProject.Forms.frmImport.Visible, 15)
    End Sub

    ''' <summary>Title, author and series of each library row, in the list's order.</summary>
    Private Shared Function Rows(w As frmWrite) As String()
        ' Only the first three sub-items are joined, so a hidden column shifts which texts appear.
        Return Enumerable.Range(0, w.ListView1.VirtualListSize).Select(Function(i) String.Join("|", w.ListView1.Items(i).SubItems.Cast(Of ListViewItem.ListViewSubItem).Take(3).Select(Function(s) s.Text))).ToArray
    End Function

    Private Shared Function Book(name As String, text As String) As String
        Dim dir As String = Path.Combine(TestData.DataFolder(), "books")
        Directory.CreateDirectory(dir)
        File.WriteAllText(Path.Combine(dir, name), text)
        ' Written with backslashes, as OpenCmd takes a path (MONO_IOMAP maps them).
        Return Path.Combine(dir, name).Replace("/", "\")
    End Function

    ''' <summary>Raises a control's event through its protected On… method, as Windows Forms does.</summary>
    Private Shared Sub Raise(target As Object, onEvent As String, e As EventArgs)
        ' The overload is picked by the exact argument type, so a method with several overloads
        ' resolves to the one taking e.
        target.GetType().GetMethod(onEvent, BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, {e.GetType()}, Nothing).Invoke(target, {e})
    End Sub

    ''' <summary>Files dragged onto the library and dropped, with the mouse keys of keyState (2: right).</summary>
    Private Shared Sub Drop(w As frmWrite, keyState As Integer, ParamArray files As String())
        Dim data As New DataObject(DataFormats.FileDrop, files)
        ' DragEnter comes first, as in a real drag, then DragDrop with Copy as the effect; both
        ' get keyState and the point 20, 20.
        Raise(w.ListView1, "OnDragEnter", New DragEventArgs(data, keyState, 20, 20, DragDropEffects.All, DragDropEffects.None))
        Raise(w.ListView1, "OnDragDrop", New DragEventArgs(data, keyState, 20, 20, DragDropEffects.All, DragDropEffects.Copy))
    End Sub

    ''' <summary>While the result lives, each shown form is handed to handle until it returns True.</summary>
    Private Shared Function Answer(handle As Func(Of Form, Boolean)) As Timer
        ' A Windows Forms timer ticks on the UI thread, so it keeps running while a modal dialog
        ' or message box pumps messages inside the call under test.
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray
                                   ' The timer stops at the first form the handler takes; declined
                                   ' forms are offered again on later ticks.
                                   If f.Visible AndAlso handle(f) Then t.Stop() : Exit For
                               Next
                           End Sub
        t.Start()
        ' The caller disposes the returned timer with Using, which ends the answering.
        Return t
    End Function

    ''' <summary>Answers a message box with result; caption receives its title.</summary>
    Private Shared Function Close(f As Form, result As DialogResult, ByRef caption As String) As Boolean
        caption = f.Text
        ' Setting DialogResult on a modal form closes it, and ShowDialog returns that result.
        f.DialogResult = result
        Return True
    End Function

End Class
