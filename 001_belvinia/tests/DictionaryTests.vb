Imports belvinia
Imports belvinia.TextProcessing
Imports belvinia.TextProcessing.WordAnalyse

''' <summary>
''' The stress dictionaries as the user meets them: the editor (frmDiced), the analysis of a text
''' (frmDicAn), the choice of active dictionaries (frmDicSelect), the test window (frmDicTest) and
''' the preparation of a project's text. Each test writes its own .dic files into the data
''' folder's Dic\ and makes them the active dictionaries; the settings are put back afterwards.
''' </summary>
Public Class DictionaryTests
    Implements IDisposable

    Private ReadOnly saved As String()

    Public Sub New()
        TestData.DataFolder()
        saved = {SettingsContainer.Settings.Dic.dicfiles, SettingsContainer.Settings.Dic.dicfilesPreprocess, SettingsContainer.Settings.Dic.dicfilesPostprocess}
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        SettingsContainer.Settings.Dic.dicfiles = saved(0)
        SettingsContainer.Settings.Dic.dicfilesPreprocess = saved(1)
        SettingsContainer.Settings.Dic.dicfilesPostprocess = saved(2)
    End Sub

    ''' <summary>Writes Dic\name (UTF-8) and makes it the only active dictionary.</summary>
    Private Shared Function UseDic(name As String, ParamArray rules As String()) As String
        Dim folder As String = Path.Combine(TestData.DataFolder(), "Dic")
        Directory.CreateDirectory(folder)
        File.WriteAllLines(Path.Combine(folder, name), rules, Text.Encoding.UTF8)
        SettingsContainer.Settings.Dic.dicfiles = name
        SettingsContainer.Settings.Dic.dicfilesPreprocess = ""
        SettingsContainer.Settings.Dic.dicfilesPostprocess = ""
        Return Path.Combine(folder, name)
    End Function

    ''' <summary>
    ''' Answers every modal window that comes up with the button giving result, as the user
    ''' would, and notes its title.
    ''' </summary>
    Private Shared Function Answer(result As DialogResult, questions As List(Of String)) As Timer
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick,
            Sub()
                For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                    If Not f.Modal Then Continue For
                    questions.Add(f.Text)
                    Dim b As Button = AllControls(f).OfType(Of Button).FirstOrDefault(Function(x) x.DialogResult = result)
                    If b IsNot Nothing Then b.PerformClick() Else f.DialogResult = result
                Next
            End Sub
        t.Start()
        Return t
    End Function

    Private Shared Function AllControls(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(AllControls(x)))
    End Function

    ''' <summary>The text of a one-block project after the program's preparation.</summary>
    Private Shared Function Prepared(text As String) As String
        Dim p As New kbProject
        p.Info.Name = "Проверка словарей"
        p.Blocks.Add("Глава", text)
        p.Stat.dictFlag = True
        Dim task As ProjectTask = New ProjectProcessor().CreateTask(p)
        task.Task.Start()
        task.Task.Wait()
        Return p.Blocks(0).Prompt.ToString(True).Trim()
    End Function

    <Fact>
    Public Sub EditorAddsRuleSavesItAndAsksAboutUnsavedChangesOnClosing()
        ' A commented regex rule is kept as written.
        Dim file As String = UseDic("editor.dic", "//#(з)амок=\1а<мок", "кот=ко<т")
        Dim questions As New List(Of String)
        Dim ed As New frmDiced
        ed.Show()
        ed.Size = New Drawing.Size(900, 600)
        Assert.Equal("editor.dic", ed.comboDic.Text)
        ed.FastColoredTextBox1.Text = "замок"
        ed.TextBox2.Text = "за<мок"
        ' A left click on "add" (the handler reads the mouse button), then "save".
        GetType(Control).GetMethod("OnMouseClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(ed.btnAddRule, {New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)})
        ed.ToolSave.PerformClick()
        Assert.Equal({"//#(з)амок=\1а<мок", "замок=за<мок", "кот=ко<т"}, IO.File.ReadAllLines(file))

        ' A rule deleted and not saved: closing asks, and "No" leaves the file as saved.
        ed.btnDelRule.PerformClick()
        Dim t As Timer = Answer(DialogResult.No, questions)
        ed.Close()
        t.Stop()
        Assert.Equal({"Обнаружены изменения в словарях"}, questions)
        Assert.Equal({"//#(з)амок=\1а<мок", "замок=за<мок", "кот=ко<т"}, IO.File.ReadAllLines(file))

        ' Opened again: the saved rules are read back, in the window's last size.
        ed = New frmDiced
        ed.Show()
        Assert.Equal(3, ed.dicList.VirtualListSize)
        Assert.Equal(New Drawing.Size(900, 600), ed.Size)
        ed.Close()
    End Sub

    <Fact>
    Public Sub ActiveRuleChangesThePreparedText()
        UseDic("prepare.dic", "$Замок=Зам<ок", "замок=за<мок")
        Assert.Equal("Старый за<мок и Зам<ок.", Prepared("Старый замок и Замок."))
    End Sub

    <Fact>
    Public Sub LinkInBracketsLeavesBracketsAndFullStopInTheText()
        UseDic("link.dic", "кот=ко<т")
        Assert.Equal("Сайт кота (). Дальше.", Prepared("Сайт кота (http://example.com). Дальше."))
    End Sub

    <Fact>
    Public Sub MissingPreprocessFolderDoesNotStopPreparation()
        UseDic("pre.dic", "замок=за<мок")
        Dim pre As String = Path.Combine(TestData.DataFolder(), "Dic", "1")
        Dim moved As String = pre & ".away"
        If Directory.Exists(pre) Then Directory.Move(pre, moved)
        Try
            SettingsContainer.Settings.Dic.dicfilesPreprocess = "*"
            Assert.Equal("Старый за<мок.", Prepared("Старый замок."))
        Finally
            If Directory.Exists(moved) Then Directory.Move(moved, pre)
        End Try
    End Sub

    <Fact>
    Public Sub AnalysisFindsUncoveredWordAndTakesItIntoTheEditor()
        Dim file As String = UseDic("analysis.dic", "замок=за<мок")
        Dim an As New frmDicAn
        an.Show()
        an.tPresets.SelectedIndex = 1
        an.DictAnalyze("Старый замок, Игорь." & vbCrLf & "Высокая башня. Замок стоял.")
        WaitFor(Function() an.Analyser.Words.Count > 0 AndAlso an.Analyser.Words.All(Function(w) w.DicState <> TriState.Unknown), 15)
        Dim words As Dictionary(Of String, word) = an.Analyser.Words.ToDictionary(Function(w) w.kr.ToLower)
        Assert.Equal(TriState.True, words("замок").DicState)
        Assert.Equal(TriState.False, words("башня").DicState)
        ' A capital after a comma is a name already where the word first stands.
        Assert.Equal(1, words("игорь").isNameCount)
        Assert.Equal(0, words("высокая").isNameCount)

        ' "Контекст" marks the word where it stands in the text, after a vbCrLf line break.
        an.ListView1.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "башня").Selected = True
        an.tContext.PerformClick()
        Assert.Equal("башня", Application.OpenForms.OfType(Of frmDicAnContext).Single().FastColoredTextBox1.SelectedText)
        an.tContext.PerformClick()

        ' The uncovered word becomes a rule in the editor, which asks about it on closing.
        an.tToDic.PerformClick()
        Dim ed As frmDiced = Application.OpenForms.OfType(Of frmDiced).Single()
        Assert.Contains("башня=башня", ed.dicEdB.Select(Function(r) r.RuleString))
        Dim t As Timer = Answer(DialogResult.Yes, New List(Of String))
        ed.Close()
        t.Stop()
        an.Close()
        Assert.Equal({"замок=за<мок", "башня=башня"}, IO.File.ReadAllLines(file))
    End Sub

    <Fact>
    Public Sub NewDictionaryTakesRulesMovedFromAnother()
        Dim file As String = UseDic("from.dic", "кот=ко<т", "замок=за<мок")
        SettingsContainer.Settings.Dic.dicfiles = "*"
        Dim ed As New frmDiced
        ed.Show()
        ' "New dictionary" asks for its name.
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick,
            Sub()
                Dim f As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) x.Modal)
                If f Is Nothing Then Exit Sub
                t.Stop()
                AllControls(f).OfType(Of TextBox).First().Text = "target"
                AllControls(f).OfType(Of Button).First(Function(b) b.DialogResult = DialogResult.OK).PerformClick()
            End Sub
        t.Start()
        ed.ToolNew.PerformClick()
        Assert.Equal("target.dic", ed.comboDic.Text)
        Assert.Equal("*", SettingsContainer.Settings.Dic.dicfiles)

        ' The second rule of from.dic is sent to the new dictionary.
        ed.comboDic.SelectedIndex = ed.comboDic.ComboBox.FindStringExact("from.dic")
        ed.dicList.Items(1).Selected = True
        ed.tSendTo.ShowDropDown()
        ed.tSendTo.DropDownItems.Cast(Of ToolStripItem).First(Function(i) i.Text = "target.dic").PerformClick()
        Assert.Contains("замок=за<мок", IO.File.ReadAllLines(Path.Combine(Path.GetDirectoryName(file), "target.dic")))
        Assert.Equal({"кот=ко<т"}, ed.dicEdB.Select(Function(r) r.RuleString))
        Dim questions As New List(Of String)
        t = Answer(DialogResult.Yes, questions)
        ed.Close()
        t.Stop()
        Assert.Equal({"кот=ко<т"}, IO.File.ReadAllLines(file))
    End Sub

    <Fact>
    Public Sub ChosenDictionariesDecideWhatTheTextBecomes()
        UseDic("second.dic", "замок=замо<к")
        UseDic("first.dic", "замок=за<мок")
        Assert.Equal("за<мок", Prepared("замок"))

        ' In the choice dialog the first dictionary is unchecked and the second checked.
        Dim sel As New frmDicSelect
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick,
            Sub()
                If Not sel.Visible Then Exit Sub
                t.Stop()
                sel.clbDic.SetItemChecked(sel.clbDic.Items.IndexOf("first.dic"), False)
                sel.clbDic.SetItemChecked(sel.clbDic.Items.IndexOf("second.dic"), True)
                sel.btnOK.PerformClick()
            End Sub
        t.Start()
        sel.ShowDialog()
        Assert.Equal("second.dic", SettingsContainer.Settings.Dic.dicfiles)
        Assert.Equal("замо<к", Prepared("замок"))
    End Sub

    <Fact>
    Public Sub TestWindowShowsDictionaryNumeralAndRegexResults()
        UseDic("test.dic", "замок=за<мок")
        Dim numeric As String = Path.Combine(TestData.DataFolder(), "numeric.dic")
        IO.File.WriteAllText(numeric, "\d+([.,]\d+)?,1,0")
        Dim dt As New frmDicTest
        Try
            dt.Show()
            dt.tDic.PerformClick()
            dt.RichTextBox1.Text = "Старый замок"
            dt.ToolStripButton6.PerformButtonClick()
            Assert.Equal("Старый за<мок", dt.RichTextBox2.Text.Trim())
            Assert.Equal("замок", dt.ListView1.Items(0).SubItems(2).Text)

            dt.tNum.PerformClick()
            dt.RichTextBox1.Text = "5 котов"
            dt.ToolStripButton5.PerformClick()
            Assert.Equal({"пять", "котов"}, dt.RichTextBox2.Text.Split({" "c}, StringSplitOptions.RemoveEmptyEntries))
            ' Each leading zero is spoken once, also before a decimal comma.
            dt.RichTextBox1.Text = "агент 007 выпил 0,5 литра"
            dt.ToolStripButton5.PerformClick()
            Assert.Equal("агент ноль ноль семь выпил ноль целых и пять десятых литра",
                         String.Join(" ", dt.RichTextBox2.Text.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)))

            dt.tRegex.PerformClick()
            dt.RichTextBox1.Text = "\d+"
            dt.RichTextBox2.Text = "a1b22"
            dt.ToolStripButton6.PerformButtonClick()
            Assert.Equal("Совпадений: 2", dt.ToolStripLabel1.Text)
        Finally
            dt.Close()
            IO.File.Delete(numeric)
            modNumeric.LoadNDic()
        End Try
    End Sub

End Class
