' Creates the configured speech engine once at startup to check that it works. A marker file,
' ttsinit.err in the application folder, lets the next start detect a crash during that check. The
' file is created empty before the engine is built, and it receives the API number and engine
' name, separated by a tab, just before the voice is selected. It is deleted when the check ends
' or when the user chooses to exit. A file left over from an earlier run therefore shows how far
' that run got: an empty file leads to an offer of compatibility mode, and a line leads to an
' offer to blacklist that voice.
Namespace belvinia.kbTextToSpeech
    Module kbTTSinit
        Public Sub InitializeTTS()
            frmFixReg.CheckReg()
            Dim ErrInfo = New IO.FileInfo(kbDataFolder.appPath("ttsinit.err"))
            Dim ErrStream As IO.StreamWriter
            Dim showmessage = False
            If ErrInfo.Exists Then
                My.Forms.SplashScreen1.Visible = False
                ' An empty file means the crash came before the voice line was written, that is
                ' while creating the engine or listing its voices.
                If ErrInfo.Length = 0L Then
                    If MessageBox.Show(String.Format("Во время прыдыдущего запуска программы произошла непредвиденная ошибка при инициализации класса речевого синтеза [{1}] .{0}Включить режим совместимости?{0}(отключить режим совместимости можно в разделе ""Исправление неполадок"" в окне настроек программы)", vbCrLf, If(SettingsContainer.Settings.TTS.API = 0, ".NET", "SAPI5")), "BelviNia", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = System.Windows.Forms.DialogResult.Yes Then
                        If SettingsContainer.Settings.TTS.API = 0 Then
                            SettingsContainer.Settings.TTS.TroubleShootDisableDotNetManaged = True
                        Else
                            SettingsContainer.Settings.TTS.TroubleShootDisableSpeechLib = True
                        End If
                        showmessage = True
                    End If
                End If
                If ErrInfo.Length > 0L Then
                    Dim ErrStreamR = New IO.StreamReader(ErrInfo.OpenRead, System.Text.Encoding.UTF8)
                    Dim Errinstance() As String = Split(ErrStreamR.ReadLine, vbTab)
                    ErrStreamR.Close()
                    ' The line is split on tabs into API and engine name, where API "0" means the
                    ' .NET synthesizer and anything else SAPI5; a line without a tab gives one
                    ' element and no prompt.
                    If Errinstance.Length > 1 AndAlso MessageBox.Show(String.Format("Во время прыдыдущего запуска программы произошла непредвиденная ошибка при инициализации речевого синтезатора [{1}] ""{2}"" .{0}Внести данный движок в черный список?{0}(Изменить черные списки модулей речевого синтеза можноо в разделе ""Исправление неполадок"" в окне настроек программы)", vbCrLf, If(Errinstance(0) = "0", ".NET", "SAPI5"), Errinstance(1)), "BelviNia", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = System.Windows.Forms.DialogResult.Yes Then
                        If Errinstance(0) = "0" Then
                            ' The name is appended to the blacklist text that GetVoices and
                            ' SetVoice consult.
                            SettingsContainer.Settings.TTS.TroubleShootBlacklistNet &= Errinstance(1)
                        Else
                            SettingsContainer.Settings.TTS.TroubleShootBlacklistSpeechlib &= Errinstance(1)
                        End If
                        showmessage = True
                    End If
                End If
            End If
            Dim tmptts As IkbTTSSynth = Nothing
            ' Create truncates or recreates the marker, and AutoFlush puts the voice line on disk
            ' at once so that it survives a crash inside SetVoice.
            ErrStream = New IO.StreamWriter(ErrInfo.Create, New System.Text.UTF8Encoding(False)) With {.AutoFlush = True}
            Try
                If SettingsContainer.Settings.TTS.API = 0 Then
                    tmptts = New kbTTSDotNet
                Else
                    tmptts = New kbTTSSpeechLib
                End If
                ' When the user has just accepted a troubleshooting change, the voice checks are
                ' skipped for this run.
                If Not showmessage Then
                    If tmptts.GetVoices.Length <= 0 Then
                        My.Forms.SplashScreen1.Visible = False
                        MessageBox.Show("Не удалось получить список установленных голосовых движков" & vbCrLf & "Проверьте настройки программы.", "BelviNia", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Try
                    End If
                    ErrStream.WriteLine(SettingsContainer.Settings.TTS.API & vbTab & SettingsContainer.Settings.TTS.Engine)
                    If Not tmptts.SetVoice(SettingsContainer.Settings.TTS.Engine) Then
                        My.Forms.SplashScreen1.Visible = False
                        MessageBox.Show("Выбранный голос """ & SettingsContainer.Settings.TTS.Engine & """ недоступен." & vbCrLf & "Будет использован голос по-умолчанию:" & vbCrLf & """" & tmptts.GetVoices()(0) & """" & vbCrLf & _
                "Проверьте настройки программы.", "BelviNia", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        ' Falls back to the first listed voice and saves it into the settings.
                        SettingsContainer.Settings.TTS.Engine = tmptts.GetVoices()(0)
                    End If
                End If
            Catch ex As Exception
                Dim ef As New frmMyError
                My.Forms.SplashScreen1.Visible = False
                ef.ShowErr("Ошибка при инициализации речевого синтеза:" & vbCrLf & vbCrLf & ex.ToString, "TTSInitException", Now)
                If ef.ExitApp Then
                    ' The marker is removed before ending, so an exit the user chose is not taken
                    ' for a crash on the next start.
                    ErrStream.Close()
                    ErrInfo.Delete()
                    End
                End If
                ef.Dispose()
            End Try
            If tmptts IsNot Nothing Then
                tmptts.Dispose()
            End If
            ErrStream.Close()
            ErrInfo.Delete()
        End Sub
    End Module
End Namespace
