' Handles the application's lifecycle events. Unhandled exceptions are reported through an error
' form. With /uninstall, startup shows the uninstall dialog and exits. Otherwise it checks program
' files, loads settings, creates the library and dictionary folders, copies default dictionaries
' and initializes speech synthesizers. A second launch hands its command-line arguments to the
' running instance. Settings are loaded before the thread counts are read.
Imports kbScriptEngine
Imports System.IO
Imports SevenZip
Imports My.Resources
Imports Jacobi.Vst
Imports Jacobi.Vst.Core
Imports Jacobi.Vst.Interop.Host
Imports BelviNia
Imports BelviNia.kbTextToSpeech

Namespace My
    Partial Friend Class MyApplication
        ''' <summary>
        ''' Only terminating exceptions show the form. A non-Exception object is shown as its text
        ''' together with the current time.
        ''' </summary>
        Public Sub UnhandledExceptionEventRaised(ByVal sender As Object, ByVal e As System.UnhandledExceptionEventArgs)
            If (e.IsTerminating = True) Then
                Dim form As New frmMyError
#If Not DEBUG Then
                ' In release builds the Continue button is disabled, so only exiting is offered.
                form.btnContinue.Enabled = False
#End If
                If TypeOf e.ExceptionObject Is Exception Then
                    Dim ex As Exception = DirectCast(e.ExceptionObject, Exception)
                    form.ShowErr(ex, "AppDomainException")
                Else
                    Dim er As Object = e.ExceptionObject
                    form.ShowErr(er.ToString(), "AppDomainException", Now)
                End If
            End If
        End Sub
        ''' <summary>
        ''' The error form's ExitApp value decides whether the application closes, and the form is
        ''' disposed once it has been read.
        ''' </summary>
        Private Sub MyApplication_UnhandledException(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs)
            Dim form As New frmMyError
            form.ShowErr(e.Exception, "MyApplicationException")
            e.ExitApplication = form.ExitApp
            form.Dispose()
        End Sub

        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
            ' Called before any other startup step.
            AddErrorHandlers()
            ' The uninstall dialog opens only when ScanAppFolder returns a non-empty string.
            ' Either way the process ends here without loading settings.
            If My.Application.CommandLineArgs.Contains("/uninstall") Then
                If String.IsNullOrEmpty(ScanAppFolder()) = False Then
                    SplashScreen1.Visible = False
                    frmUninstall.ShowDialog()
                End If
                System.Windows.Forms.Application.Exit()
                End
            End If
            SplashScreen1.StatusText = "Проверка компонентов программы..."
            ' End stops the process immediately when the file check fails.
            If frmCheckProgrammFiles.CheckFiles() = False Then End
            SplashScreen1.StatusText = "Загрузка настроек..."
            LoadSettings()
            UPDprior()
            ' Parent folders are created before their subfolders, and all of them exist before
            ' CopyDefDics runs.
            If Directory.Exists(appPath & "\Lib") = False Then Directory.CreateDirectory(appPath() & "\Lib")
            If Directory.Exists(appPath & "\Dic") = False Then Directory.CreateDirectory(appPath() & "\Dic")
            If Directory.Exists(appPath & "\Dic\1") = False Then Directory.CreateDirectory(appPath() & "\Dic\1")
            If Directory.Exists(appPath & "\Dic\2") = False Then Directory.CreateDirectory(appPath() & "\Dic\2")
            CopyDefDics()
            SplashScreen1.StatusText = "Инициализация речевых синтезаторов..."
            Call InitializeTTS()
            ' The fallback applies only when ProcessorCount is zero or less. Each zero thread
            ' count is then raised to 1, so WriteThreads 0 and TextThreads 4 become 1 and 4.
            If Environment.ProcessorCount <= 0 Then
                If SettingsContainer.Settings.Audio.WriteThreads = 0 Or SettingsContainer.Settings.Performance.TextThreads = 0 Then
                    SplashScreen1.Visible = False
                    MessageBox.Show("Не удалось определить количество доступных логических процессоров. Будет использован однопоточный режим." & vbNewLine & "Проверьте настройки программы.", "BelviNia", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    If SettingsContainer.Settings.Audio.WriteThreads = 0 Then
                        SettingsContainer.Settings.Audio.WriteThreads = 1
                    End If
                    If SettingsContainer.Settings.Performance.TextThreads = 0 Then
                        SettingsContainer.Settings.Performance.TextThreads = 1
                    End If
                End If
            End If
        End Sub

        ''' <summary>
        ''' Non-empty arguments bring the running window forward and go to frmWrite.OpenCmd. Any
        ''' exception from this is swallowed.
        ''' </summary>
        Private Sub MyApplication_StartupNextInstance(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupNextInstanceEventArgs) Handles Me.StartupNextInstance
            Try
                If e.CommandLine.Count > 0 Then
                    e.BringToForeground = True
                    frmWrite.OpenCmd(e.CommandLine.ToArray())
                End If
            Catch ex As Exception

            End Try
        End Sub
    End Class
End Namespace
