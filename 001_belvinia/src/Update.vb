' Runs one-time upgrade steps when the running product version is newer than the version stored in
' settings. Settings from a 2.0.11.x build, with files in the Lib folder, trigger a notice and a
' library conversion, and every such upgrade ends with SaveSettings.
Namespace belvinia
Friend Class Update

    Protected Friend Shared Sub UpdateRoutine(ByVal PrevVersion As Version, ByVal FirstRun As Boolean)

        Dim _app As New Version(Application.ProductVersion)
        Dim _settings As Version = Nothing

        If Not Version.TryParse(SettingsContainer.Settings.Version, _settings) Then

            _settings = New Version(0, 0, 0, 0)

        End If

        If _app > _settings Then

            If _settings < Version.Parse("2.0.11.00") Then

            ElseIf _settings < Version.Parse("2.0.12.00") Then

                ' Counts only top-level files, and GetFiles throws if the Lib folder does not
                ' exist.
                If IO.Directory.GetFiles(IO.Path.Combine(kbDataFolder.appPath, "Lib")).Count > 0 Then

                    My.Forms.SplashScreen1.Visible = False

                    MessageBox.Show("Необходимо выполнить конвертацию имеющихся файлов проектов в библиотеке." & vbCrLf & _
                        "Резервные копии для совместимости со старыми версиями программы будут перемещены в папку ""Lib_backup"".",
                        "BelviNia - обновление библиотеки", MessageBoxButtons.OK, MessageBoxIcon.Information)

                    My.Forms.SplashScreen1.Visible = True

                    My.Forms.SplashScreen1.StatusText = "Обновление проектов в библиотеке..."

                    UpdateConvertLib.ConvertLib()

                End If

            End If

            SettingsContainer.SaveSettings()

        End If

    End Sub

End Class
End Namespace
