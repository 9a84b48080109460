Imports belvinia
Imports belvinia.kbTextToSpeech

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The start as the user sees it: the program's own entry (My.MyApplication) reads the settings
''' from the data folder under the user's application data (Mono takes it from XDG_CONFIG_HOME),
''' goes through its start-up steps and opens frmWrite, whose library list shows the projects of
''' the data folder's Lib\.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub StartsFromSettingsToMainWindowWithLibrary()
        ' A data folder from an earlier run with one project, saved by the program's own classes.
        TestData.DataFolder()
        TestData.ClearLibrary()
        Dim project As New kbProject
        project.Info.Name = "Проверочная книга"
        project.Info.Author = "Автор"
        project.Blocks.Add("Глава 1", "Текст первой главы.")
        project.Save()
        ' A crash during that run's synthesizer setup left its marker holding only the
        ' byte-order mark: the start goes on and removes it.
        Dim marker As String = Path.Combine(TestData.DataFolder(), "ttsinit.err")
        File.WriteAllBytes(marker, New Byte() {&HEF, &HBB, &HBF})

        ' Under the test runner the exe folder (Application.StartupPath) is the runner's, which
        ' lacks the program's own files: the file check lists them and the user goes on. Any
        ' other question is noted and closed. Once frmWrite is up, its library rows are read
        ' and it is closed, which ends the program.
        Dim listSize As Integer = -1, row As String = Nothing, questions As New List(Of String)
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick,
            Sub()
                For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                    If TypeOf f Is frmCheckProgrammFiles Then
                        DirectCast(f, frmCheckProgrammFiles).btnContinue.PerformClick()
                    ElseIf f.Modal Then
                        questions.Add(f.GetType().Name & ": " & f.Text)
                        f.Close()
                    ElseIf TypeOf f Is frmWrite AndAlso f.Visible Then
                        Dim lv As ListView = DirectCast(f, frmWrite).ListView1
                        listSize = lv.VirtualListSize
                        If listSize > 0 Then row = String.Join("|", lv.Items(0).SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text))
                        timer.Stop()
                        f.Close()
                    End If
                Next
            End Sub
        timer.Start()
        ' A copy of the program the user runs at the same time would take the start as its
        ' second instance: this one runs on its own.
        GetType(Global.My.MyApplication).BaseType.GetProperty("IsSingleInstance", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(Global.My.MyProject.Application, False)
        Dim markerLeft As Boolean
        Try
            Global.My.MyApplication.Main(New String() {})
        Finally
            markerLeft = File.Exists(marker)
            File.Delete(marker)
        End Try

        Assert.Empty(questions)
        Assert.False(markerLeft)
        Assert.Equal(kbTTSDotNet.CachedVoices.Last(), SettingsContainer.Settings.TTS.Engine)
        Assert.Equal(1, listSize)
        Assert.StartsWith("Проверочная книга|Автор|", row)
    End Sub

End Class
