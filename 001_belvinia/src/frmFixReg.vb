' Checks the speech voice token entries under HKEY_LOCAL_MACHINE for a missing or empty default
' value, a missing or empty Attributes Name or Language value, and string values that contain NUL
' characters, and proposes a replacement for each problem. CheckReg gathers the problems as rkey
' records, sorts them by key path, stores them in _errkeys of a new form and lists them grouped by
' key before showing the form modally. Button1 writes the replacements with Registry.SetValue; if
' that throws, it builds a .reg file with SaveReg and opens it. Button3 exports the current values
' as a .reg backup. Both SaveReg and the listing write one key header per run of equal paths, so
' they rely on the list being sorted.
Imports Microsoft.Win32
Imports System.Collections.Generic
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions

Namespace belvinia
Partial Friend Class frmFixReg
    ''' <summary>
    ''' One reported problem: the full key path as given by RegistryKey.ToString, the value name
    ''' (empty means the default value), the current value, the proposed value, and a description
    ''' that is shown before the name.
    ''' </summary>
    Private Class rkey
        Friend Path As String
        Friend Name As String
        Friend Value As String
        Friend NewValue As String
        Friend Desription As String
        Public Sub New()
        End Sub
        Public Sub New(ByVal p As String, ByVal n As String, ByVal v As String, ByVal nv As String)
            Path = p
            Name = n
            Value = v
            NewValue = nv
        End Sub
    End Class
    ''' <summary>
    ''' Set by CheckReg before the form is shown, already sorted by Path, and then read by
    ''' Button1_Click and SaveReg.
    ''' </summary>
    Private _errkeys As List(Of rkey)
    ''' <summary>
    ''' Compares by Path only, so entries for the same key end up next to each other, while their
    ''' order within a key is not fixed.
    ''' </summary>
    Private Shared Function CompareRkey(ByVal xKey As rkey, ByVal yKey As rkey) As Integer
        Return xKey.Path.CompareTo(yKey.Path)
    End Function
    Private Shared Sub CheckEssentialParameters(ByVal Badkeys As List(Of rkey))
        Dim sk As RegistryKey
        ' Проверим значение по-умолчанию =название голоса, и наличие под-ключа Attributes\Name
        ' В случае нехватки этих значений возможно ошибочное распознавание программой голосов
        ' В Attributes\Language б.б. информация
        Dim vtokens As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Speech\Voices\Tokens", False)
        If vtokens Is Nothing Then Exit Sub
        Dim voicename As String, vendor As String, language As String
        Dim DescriptionName As String
        Dim KeyIsEmpy As Boolean
        For Each subkeyname As String In vtokens.GetSubKeyNames()
            sk = vtokens.OpenSubKey(subkeyname)
            Dim attrib As RegistryKey = sk.OpenSubKey("Attributes")
            ' GetValue("") reads the key's default value and returns Nothing when it is absent,
            ' which gives the "missing" description below.
            voicename = CType(sk.GetValue(""), String)
            If attrib Is Nothing Then
                ' Without an Attributes key, both vendor and language are Nothing, so Name and
                ' Language are each reported as missing.
                vendor = Nothing : language = Nothing : KeyIsEmpy = True
            Else
                ' The "" default turns an absent value into an empty string, so here an absent
                ' Name or Language is reported as "not assigned" and not as missing.
                vendor = CType(attrib.GetValue("Name", ""), String)
                language = CType(attrib.GetValue("Language", ""), String)
                KeyIsEmpy = False
            End If

            ' The replacement name falls back from the Name attribute to the default value to the
            ' subkey name; for example, a token "X" with an empty default and no Attributes key
            ' gets "X" for both the default value and Name.
            If Not String.IsNullOrEmpty(vendor) Then
                DescriptionName = vendor
            ElseIf Not String.IsNullOrEmpty(voicename) Then
                DescriptionName = voicename
            Else
                DescriptionName = subkeyname
            End If

            ' Значение по-умолчанию пустое или отсутствует
            If String.IsNullOrEmpty(voicename) Then
                Dim rk As New rkey
                If voicename Is Nothing Then
                    rk.Desription = "Остутствует параметр: "
                Else
                    rk.Desription = "Значение не присвоено: "
                End If
                ' The path starts with HKEY_LOCAL_MACHINE, the form that Registry.SetValue in
                ' Button1_Click expects.
                rk.Path = sk.ToString
                rk.Name = "" ' параметр по-умолчанию не может иметь имени
                rk.Value = ""
                rk.NewValue = DescriptionName
                Badkeys.Add(rk)
            End If

            ' Значение Vendor пустое/отсутствует
            If String.IsNullOrEmpty(vendor) Then
                Dim rk As New rkey
                If vendor Is Nothing Then
                    rk.Desription = "Отсутствует параметр: "
                Else
                    rk.Desription = "Значение не присвоено: "
                End If
                rk.Path = sk.ToString & "\Attributes"
                rk.Name = "Name"
                rk.Value = ""
                rk.NewValue = DescriptionName
                Badkeys.Add(rk)
            End If

            ' Значение Language пустое/отсутствует
            If String.IsNullOrEmpty(language) Then
                Dim rk As New rkey
                If language Is Nothing Then
                    rk.Desription = "Отсутствует параметр: "
                Else
                    rk.Desription = "Значение не присвоено: "
                End If
                rk.Path = sk.ToString & "\Attributes"
                rk.Name = "Language"
                rk.Value = ""
                ' A missing or empty Language is given "0" as its replacement.
                rk.NewValue = "0"
                Badkeys.Add(rk)
            End If
            If attrib IsNot Nothing Then attrib.Close()
            sk.Close()
        Next
        vtokens.Close()
    End Sub
    ''' <summary>
    ''' Entry point: collects the problems and shows the form only when there is at least one.
    ''' </summary>
    Friend Shared Sub CheckReg()
        ' Проверка реестра на наличие строковых значений с наличием нуль-символов

        Dim voicetokens As RegistryKey

        Dim Badkeys As New List(Of rkey)
        ' Runs the essential-value check first; that check returning early does not stop the NUL
        ' scan below, which opens Tokens again itself.
        CheckEssentialParameters(Badkeys)
        Dim value As String
        Dim rk As rkey

        voicetokens = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Speech\Voices\Tokens", False)
        If IsNothing(voicetokens) Then Exit Sub
        ' В процессе удаления пути к файлам могут оказаться испорченными
        ' Может быть, это как-то связано с символом 0x00
        ' Найдем все строковые значения с нуль-символами
        ' Переведем FileName в Unicode по достижении символа 0x00
        For Each subkeyname As String In voicetokens.GetSubKeyNames
            Dim sk As RegistryKey = voicetokens.OpenSubKey(subkeyname, False)
            If Not IsNothing(sk) Then
                For Each ValueName As String In sk.GetValueNames
                    ' Only REG_SZ values are checked; expandable and multi-string values are
                    ' skipped.
                    If sk.GetValueKind(ValueName) = RegistryValueKind.String Then
                        value = CStr(sk.GetValue(ValueName, ""))
                    Else : Continue For
                    End If
                    If String.IsNullOrEmpty(value) Then Continue For
                    If value.Contains(ChrW(0)) Then
                        ' Cuts off everything from the first NUL to the end, and Singleline lets
                        ' "." match line breaks too; for example, "abc", NUL, "xyz" becomes "abc".
                        Dim NewValue As String = Regex.Replace(value, "\x00.*", "", RegexOptions.Singleline)
                        rk = New rkey(sk.ToString, ValueName, value, NewValue)
                        rk.Desription = "Строка содержит недопустимые символы: "
                        Badkeys.Add(rk)
                    End If
                Next
                sk.Close()
            End If

            ' The same scan for the Attributes subkey; its path matches the one
            ' CheckEssentialParameters builds, so after sorting those entries fall under the same
            ' header.
            sk = voicetokens.OpenSubKey(subkeyname & "\Attributes", False)
            If Not IsNothing(sk) Then
                For Each ValueName As String In sk.GetValueNames
                    If sk.GetValueKind(ValueName) = RegistryValueKind.String Then
                        value = CStr(sk.GetValue(ValueName, ""))
                    Else : Continue For
                    End If
                    If String.IsNullOrEmpty(value) Then Continue For
                    If value.Contains(ChrW(0)) Then
                        Dim NewValue As String = Regex.Replace(value, "\x00.*", "", RegexOptions.Singleline)
                        rk = New rkey(sk.ToString, ValueName, value, NewValue)
                        rk.Desription = "Строка содержит недопустимые символы: "
                        Badkeys.Add(rk)
                    End If
                Next
                sk.Close()
            End If
        Next
        voicetokens.Close()

        If Badkeys.Count > 0 Then
            Badkeys.Sort(AddressOf CompareRkey)
            Dim BadRegInfo As New frmFixReg
            BadRegInfo._errkeys = Badkeys
            Dim prevkey As String = ""
            For Each k As rkey In Badkeys
                ' A bold [path] header starts each new key, with a blank line before every header
                ' except the first.
                If prevkey <> k.Path Then
                    If BadRegInfo.RichTextBox1.TextLength > 0 Then BadRegInfo.RichTextBox1.AppendText(ControlChars.CrLf)
                    ' SelectionFont is set before AppendText so that the appended text takes that
                    ' style.
                    BadRegInfo.RichTextBox1.SelectionFont = New Font(BadRegInfo.RichTextBox1.Font, FontStyle.Bold)
                    BadRegInfo.RichTextBox1.AppendText("[" & k.Path & "]" & ControlChars.CrLf)
                    BadRegInfo.RichTextBox1.SelectionFont = New Font(BadRegInfo.RichTextBox1.Font, FontStyle.Regular)
                    prevkey = k.Path
                End If
                BadRegInfo.RichTextBox1.AppendText(k.Desription)
                If String.IsNullOrEmpty(k.Name) Then
                    BadRegInfo.RichTextBox1.AppendText("(по умолчанию)=")
                Else
                    BadRegInfo.RichTextBox1.AppendText(""""c & k.Name & """=")
                End If
                ' Each NUL is shown as the visible symbol ␀ so the user can see where the string
                ' breaks.
                BadRegInfo.RichTextBox1.AppendText(""""c & k.Value.Replace(ChrW(0), "␀"c) & """")
                ' The second line shows the proposed replacement in name=value form.
                BadRegInfo.RichTextBox1.AppendText(ControlChars.CrLf & "--> """ & k.Name & """=""" & k.NewValue & """"c)
                BadRegInfo.RichTextBox1.AppendText(ControlChars.CrLf & ControlChars.CrLf)
            Next
            ' Modal; the form is disposed once the user closes it.
            BadRegInfo.ShowDialog()
            BadRegInfo.Dispose()
        End If
    End Sub
    Private Sub frmFixReg_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Brings the dialog to the front when it first appears.
        Activate()
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Writes every NewValue as a string value. If any write fails, entries already written stay
    ''' written, and the .reg fallback below writes all of them again.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            For Each k As rkey In _errkeys
                Microsoft.Win32.Registry.SetValue(k.Path, k.Name, k.NewValue)
            Next
            MessageBox.Show("Ошибки реестра успешно исправлены", "KooBAduio", MessageBoxButtons.OK)
        Catch ex As Exception
            ' Если нет прав админимтратора на запись в HKEY_LOCAL_MACHINE, то
            ' запись выполняется через REG-файл с запросом прав администратора
            Dim regfilename As String = Path.Combine(kbDataFolder.appPath, "fixedvoicetokens.reg")
            ' True selects the replacement values rather than the current ones.
            SaveReg(regfilename, True)
            Try
                ' Opens the .reg file through its shell association and waits for that process to
                ' end; if starting it fails, the form stays open.
                System.Diagnostics.Process.Start(regfilename).WaitForExit()
            Catch ex2 As Exception
                MessageBox.Show("Не удалось изменить значения реестра" & vbCrLf & ex.Message, "BelviNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End Try
            ' The temporary file is removed only after the import process has ended.
            File.Delete(regfilename)
        End Try
        Me.Close()
    End Sub
    ''' <summary>
    ''' Saves the current values (NewValues = False) so they can be restored later.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim sf As New SaveFileDialog
        sf.Filter = "Файлы реестра Windows (*.reg)|*.reg"
        sf.FileName = "voicetokens_backup"
        If sf.ShowDialog = Windows.Forms.DialogResult.OK Then
            SaveReg(sf.FileName, False)
        End If
    End Sub
    ''' <summary>
    ''' Builds a .reg file in the "Version 5.00" format, which is read as UTF-16, hence
    ''' Encoding.Unicode when writing.
    ''' </summary>
    Private Sub SaveReg(ByVal regfilename As String, ByVal NewValues As Boolean)
        Dim ErrRegFile As New StringBuilder
        ErrRegFile.AppendLine("Windows Registry Editor Version 5.00")
        ErrRegFile.AppendLine()
        ErrRegFile.AppendLine("[HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Speech\Voices\Tokens]")
        Dim prevkey As String = ""
        For Each k As rkey In Me._errkeys
            If prevkey <> k.Path Then
                ErrRegFile.AppendLine()
                ErrRegFile.AppendLine("[" & k.Path & "]")
                prevkey = k.Path
            End If
            Dim value As String = CStr(IIf(NewValues, k.NewValue, k.Value))
            ' Backslashes are escaped before quotes; in the other order the backslash added for a
            ' quote would be doubled again. For example, a"b\c becomes a\"b\\c.
            If value IsNot Nothing Then value = value.Replace("\", "\\").Replace("""", "\""")
            ErrRegFile.AppendLine("""" & k.Name & """=""" & value & """")
        Next
        ErrRegFile.AppendLine()
        ' On a 64-bit system every occurrence of the prefix, key headers included, is rewritten to
        ' the Wow6432Node path.
        If Environment.Is64BitOperatingSystem Then
            ErrRegFile = ErrRegFile.Replace("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft", "HKEY_LOCAL_MACHINE\SOFTWARE\Wow6432Node\Microsoft")
        End If
        File.WriteAllText(regfilename, ErrRegFile.ToString, System.Text.Encoding.Unicode)
    End Sub
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Try
            ' Opens the readme next to the executable; any failure is ignored.
            System.Diagnostics.Process.Start(Application.StartupPath & "\readme.htm")
        Catch ex As Exception
        End Try
    End Sub
End Class
End Namespace
