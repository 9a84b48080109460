Imports System.Reflection
Imports belvinia

''' <summary>
''' The help menu's services: the update check the user starts from the main window's menu, the
''' error report and the context help of frmImport.
''' </summary>
Public Class HelpUpdateTests

    ''' <summary>
    ''' Clicks Справка > Проверка обновлений on a main window, with the update notice at
    ''' UpdateInfoUrl holding Notice (none when Nothing), and waits for the answer: the heading of
    ''' frmUpdate when it opens, else the text of the message box. Both are closed.
    ''' </summary>
    Private Shared Function CheckFromMenu(ByVal Notice As String) As String
        Dim file As String = Path.Combine(DataFolder(), "update.txt")
        If Notice Is Nothing Then IO.File.Delete(file) Else IO.File.WriteAllText(file, Notice)
        frmUpdate.UpdateInfoUrl = file
        Dim answer As String = Nothing
        Using fw As New frmWrite, timer As New Timer With {.Interval = 100}
            Dim handle As IntPtr = fw.Handle
            AddHandler timer.Tick,
                Sub()
                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                        If TypeOf f Is frmUpdate AndAlso f.Visible Then
                            answer = DirectCast(f, frmUpdate).lInfo.Text
                            f.Close()
                        ElseIf f.Modal Then
                            answer = CStr(f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f))
                            f.Close()
                        End If
                    Next
                End Sub
            timer.Start()
            fw.mmUpdate.PerformClick()
            WaitFor(Function() answer IsNot Nothing, 10)
        End Using
        Return answer
    End Function

    ''' <summary>The data folder with the dictionary folders the start makes, which the main window and frmImport read.</summary>
    Private Shared Function DataFolder() As String
        For Each d As String In {"1", "2"}
            Directory.CreateDirectory(Path.Combine(TestData.DataFolder(), "Dic", d))
        Next
        Return TestData.DataFolder()
    End Function

    <Fact>
    Public Sub UpdateCheckOffersNewerVersionOnly()
        Dim current As Version = Global.My.MyProject.Application.Info.Version
        Dim newer As String = New Version(current.Major, current.Minor, current.Build, current.Revision + 1).ToString
        Assert.StartsWith("Доступна новая версия " & newer, CheckFromMenu(newer & vbLf & "http://127.0.0.1/belvinia" & vbLf & "Исправления"))
        Assert.Equal("Установлена последняя версия программы.", CheckFromMenu(current.ToString & vbLf & "http://127.0.0.1/belvinia"))
    End Sub

    <Fact>
    Public Sub UpdateCheckReportsUnreadableNotice()
        Assert.StartsWith("Не удалось получить сведения об обновлениях.", CheckFromMenu(Nothing))
        Assert.StartsWith("Не удалось получить сведения об обновлениях.", CheckFromMenu("<html>Not found</html>"))
    End Sub

    ''' <summary>
    ''' Shows the report through Report and answers it by Answer (each report, when the start of the
    ''' program has joined the handlers too); gives the report's text.
    ''' </summary>
    Private Shared Function Answered(ByVal Report As Action, ByVal Answer As Action(Of frmMyError)) As String
        Dim shown As String = Nothing
        Using timer As New Timer With {.Interval = 100}
            AddHandler timer.Tick,
                Sub()
                    For Each f As Form In Application.OpenForms.Cast(Of Form).Where(Function(r) r.Visible AndAlso r.Modal).ToArray()
                        If TypeOf f Is frmMyError Then
                            shown = DirectCast(f, frmMyError).TextBox1.Text
                            Answer(f)
                        Else
                            f.Close()
                        End If
                    Next
                End Sub
            timer.Start()
            Report()
        End Using
        Return shown
    End Function

    <Fact>
    Public Sub ErrorOnUiThreadIsReportedAndContinueGoesOn()
        TestData.DataFolder()
        Dim handlers As Type = GetType(frmMyError).Assembly.GetType("belvinia.MyErrorHandlers")
        Dim onUi As Threading.ThreadExceptionEventHandler = [Delegate].CreateDelegate(GetType(Threading.ThreadExceptionEventHandler), handlers.GetMethod("ThreadException", BindingFlags.Static Or BindingFlags.NonPublic))
        Dim onOther As UnhandledExceptionEventHandler = [Delegate].CreateDelegate(GetType(UnhandledExceptionEventHandler), handlers.GetMethod("AppDomainException", BindingFlags.Static Or BindingFlags.NonPublic))
        AddErrorHandlers()
        Try
            Dim closed As Boolean = False
            Using owner As New Form
                AddHandler owner.FormClosed, Sub() closed = True
                owner.Show()
                Dim shown As String = Answered(Sub() Application.OnThreadException(New InvalidOperationException("Сбой в окне")),
                                               Sub(f) f.btnContinue.PerformClick())
                Assert.Contains("InvalidOperationException: Сбой в окне", shown)
                Assert.False(closed)
            End Using
        Finally
            RemoveHandler Application.ThreadException, onUi
            RemoveHandler AppDomain.CurrentDomain.UnhandledException, onOther
        End Try
    End Sub

    <Fact>
    Public Sub ErrorReportExitsOnExitAndOnCloseWhenItCannotGoOn()
        TestData.DataFolder()
        Using report As New frmMyError
            Answered(Sub() report.ShowErr(New IOException("Сбой"), "AppDomainException"), Sub(f) f.btnExit.PerformClick())
            Assert.True(report.ExitApp)
        End Using
        ' A terminating error offers no continue: closing the window ends the program too.
        Using report As New frmMyError
            report.btnContinue.Enabled = False
            Answered(Sub() report.ShowErr(New IOException("Сбой"), "AppDomainException"), Sub(f) f.Close())
            Assert.True(report.ExitApp)
        End Using
    End Sub

    <Fact>
    Public Sub HelpButtonThenClickShowsTopicOfControl()
        DataFolder()
        Using fi As New frmImport
            fi.Show()
            For Each c As Control In {fi.TextName, fi.CheckBox2}
                ' The title bar's "?" (Mono's windowing never raises it, so it is raised here) then a click on the control.
                GetType(Form).GetMethod("OnHelpButtonClicked", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(fi, {New ComponentModel.CancelEventArgs})
                Dim at As Drawing.Point = fi.PointToClient(c.PointToScreen(New Drawing.Point(3, 3)))
                GetType(Control).GetMethod("OnMouseDown", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(fi, {New MouseEventArgs(MouseButtons.Left, 1, at.X, at.Y, 0)})
                fi.Capture = False ' as the button's release does
            Next
            Dim popups As String() = Application.OpenForms.OfType(Of frmhlppopup).Select(Function(p) p.rHelpText.Text).ToArray()
            ' A user reads the popup before it goes: its caret timer has run out by then.
            WaitFor(Function() False, 0.5)
            For Each p As frmhlppopup In Application.OpenForms.OfType(Of frmhlppopup).ToArray() : p.Close() : Next
            WaitFor(Function() False, 0.5)
            Assert.Equal(2, popups.Length)
            Assert.Contains("Название, автор, серия", popups(0))
            Assert.Contains("Название книги, автор, серия", popups(0))
            Assert.Contains("Включить фоновую обработку словарями", popups(1))
        End Using
    End Sub

End Class
