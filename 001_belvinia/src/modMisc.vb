' Shared helpers for the application's forms and services: centering and locating controls,
' formatting times and version text, escaping strings, Base64-wrapped Deflate compression of
' strings, process priority, a folder under the system temp path, and a plain-text system report.
' Most members stand alone. tmpPath and KBTempDir create the same temp folder that ClearTempDir
' deletes, and the next read of either recreates it. VersionString builds its text once and caches
' it in _VersionString. CopyDefDics, UPDprior and GetSystemNfo read or update values in Settings,
' so those settings must already be loaded.
Imports Microsoft.Win32
Imports System.IO

Namespace belvinia
Module modMisc
    ''' <summary>
    ''' Owner window for the debug message box in DbgBox.
    ''' </summary>
    Friend MainWindowSync As frmWrite
    Public Const WM_SETREDRAW As Integer = 11
    Friend ReadOnly Property kbTextCulture As System.Globalization.CultureInfo
        Get
            Return System.Globalization.CultureInfo.CurrentCulture
        End Get
    End Property
    ''' <summary>
    ''' Named system mutex, requested as already owned by the thread that first initializes this
    ''' module.
    ''' </summary>
    Dim kbMutex As New System.Threading.Mutex(True, "BelviNia_test_build")
    Private _VersionString As String = Nothing
    Public Const DebugMode As Boolean = False
    Public tRatio As New List(Of Double)
    Public optpage As Integer = 0
    Private logw As System.IO.StreamWriter

    ''' <summary>
    ''' Limits val to min..max using CompareTo, e.g. Clamp(15, 0, 10) gives 10 and Clamp(-3, 0, 10)
    ''' gives 0; the min test runs first, so min wins if it exceeds max.
    ''' </summary>
    Public Function Clamp(Of T As IComparable(Of T))(ByVal val As T, ByVal min As T, ByVal max As T) As T
        If val.CompareTo(min) < 0 Then Return min
        If val.CompareTo(max) > 0 Then Return max
        Return val
    End Function

    Public Sub CenterFrm(ByVal frm As Form)
        ' Centers only when an owner is set, but Top and Left are kept from going negative either
        ' way. The halves come from / and are rounded back to Integer, e.g. owner Left 100 and
        ' Width 800 with form Width 400 give Left 100 + 400 - 200 = 300.
        If Not frm.Owner Is Nothing Then
            frm.Left = frm.Owner.Left + (frm.Owner.Width / 2) - (frm.Width / 2)
            frm.Top = frm.Owner.Top + (frm.Owner.Height / 2) - (frm.Height / 2)
        End If
        If frm.Top < 0 Then frm.Top = 0
        If frm.Left < 0 Then frm.Left = 0

    End Sub
    ''' <summary>
    ''' Same centering against an explicit owner, which need not be frm.Owner; owner must not be
    ''' Nothing.
    ''' </summary>
    Public Sub CenterFrm(ByVal frm As Form, ByVal owner As Form)
        frm.Left = owner.Left + (owner.Width / 2) - (frm.Width / 2)
        frm.Top = owner.Top + (owner.Height / 2) - (frm.Height / 2)
        If frm.Top < 0 Then frm.Top = 0
        If frm.Left < 0 Then frm.Left = 0
    End Sub

    Public Sub DbgBox(ByVal text As String)
        ' While DebugMode is False this shows nothing.
        If DebugMode Then
            MessageBox.Show(MainWindowSync, text, "DBG", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        Return
    End Sub


    Public Function TimeFormat(ByVal t As TimeSpan) As String
        ' TimeSpan.MaxValue marks an unknown time and becomes "??:??:??".
        If t = TimeSpan.MaxValue Then Return "??:??:??"
        ' Days appear only from one full day up, e.g. 26 hours gives "1.02:00:00" and 90 minutes
        ' gives "01:30:00".
        If t.TotalDays >= 1 Then Return t.ToString("d\.hh\:mm\:ss") Else Return t.ToString("hh\:mm\:ss")
    End Function

    Public Function EscapeXMLAttribute(ByVal s As String) As String

        ' Keeps word characters, digits and - . _ + ( ) [ ] { } and replaces every other character
        ' with its UTF-16 code in uppercase hex via ky, with no marker or padding, e.g. "a b&c"
        ' becomes "a20b26c".
        Return System.Text.RegularExpressions.Regex.Replace(s, "[^\w\d\-\._\+\(\)\[\]\{\}]", AddressOf ky, System.Text.RegularExpressions.RegexOptions.IgnoreCase)
    End Function
    Private Function ky(ByVal m As System.Text.RegularExpressions.Match) As String
        Return AscW(m.Value).ToString("X")
    End Function

    Friend ReadOnly Property HibernateAllowed As Boolean
        Get
            ' Any exception from the native call leaves the result False.
            Dim tmp As Boolean = False
            Try
                tmp = Pinvoke.IsPwrHibernateAllowed()
            Catch ex As Exception

            End Try
            Return tmp
        End Get
    End Property
    ReadOnly Property tmpPath As String
        Get
            Dim sPath As String = IO.Path.Combine(IO.Path.GetTempPath, "BelviNia")
            ' Creates the folder on demand, so callers can write into the returned path at once.
            If Not IO.Directory.Exists(sPath) Then
                IO.Directory.CreateDirectory(sPath)
            End If
            Return sPath
        End Get
    End Property
    ReadOnly Property VersionString As String
        Get
            ' Built on the first read and cached; a Nothing or empty cache causes a rebuild.
            If String.IsNullOrEmpty(_VersionString) Then
                Try
                    Dim tVersion As New kbVersion(Application.ProductVersion)
                    ' Major.minor.build.revision, then day, month and year from kbVersion as
                    ' (dd.mm.yyyy), then " #n" with n = DayBuild + 1 only when DayBuild is above
                    ' 0, e.g. DayBuild 2 gives " #3". The + is evaluated before the &.
                    _VersionString = String.Format("{0}.{1}.{2}.{3} ({4:00}.{5:00}.{6:0000}){7}", _
                                                   tVersion.Major, _
                                                   tVersion.Minor, _
                                                   tVersion.Build, _
                                                   tVersion.GetVersion.Revision, _
                                                   tVersion.Day, _
                                                   tVersion.Month, _
                                                   tVersion.Year, _
                                                   If(tVersion.DayBuild > 0, " #" & tVersion.DayBuild + 1, ""))
                Catch ex As Exception
                    ' If the version cannot be parsed or formatted, the raw ProductVersion text is
                    ' cached instead.
                    _VersionString = Application.ProductVersion
                End Try
            End If
            Return _VersionString
        End Get
    End Property
    Friend ReadOnly Property HelpPath As String
        Get
            Return IO.Path.Combine(IO.Path.GetPathRoot(Application.StartupPath), "pr\BelviNia\trunk\Help")
        End Get
    End Property
    Friend Function CoreCount() As Integer
        Return CPUinfo.CPUThreadCount
    End Function
    Friend Function GetSystemNfo() As String
        Dim inf As New System.Text.StringBuilder
        Dim key As RegistryKey = Registry.LocalMachine

        ' Any failing statement, such as a missing registry key leaving a Nothing key, is skipped,
        ' and the report continues with whatever lines succeeded.
        On Error Resume Next

        inf.AppendLine()
        inf.AppendLine()
        inf.AppendLine("**********************")
        inf.AppendLine("System info:")
        inf.AppendLine()
        inf.Append(My.Computer.Info.OSFullName)
        inf.Append(IIf(Environment.Is64BitOperatingSystem, " 64 bit ", " 32 bit "))
        inf.AppendLine(" (" & My.Computer.Info.InstalledUICulture.ToString & ")")
        inf.AppendLine(Environment.OSVersion.ToString)
        ' Walks HKLM\HARDWARE\DESCRIPTION\SYSTEM\CentralProcessor\0 one level at a time to read
        ' the first processor's vendor, name, identifier and clock speed, then closes the keys
        ' innermost first.
        Dim hardwareKey As RegistryKey = key.OpenSubKey("HARDWARE")
        Dim descriptionKey As RegistryKey = hardwareKey.OpenSubKey("DESCRIPTION")
        Dim systemKey As RegistryKey = descriptionKey.OpenSubKey("SYSTEM")
        Dim centralProcessorKey As RegistryKey = systemKey.OpenSubKey("CentralProcessor")
        Dim number0Key As RegistryKey = centralProcessorKey.OpenSubKey("0")
        inf.AppendLine(number0Key.GetValue("VendorIdentifier"))
        inf.AppendLine(number0Key.GetValue("ProcessorNameString"))
        inf.AppendLine(number0Key.GetValue("Identifier"))
        inf.AppendLine(number0Key.GetValue("~Mhz") & "MHz")
        number0Key.Close()
        centralProcessorKey.Close()
        systemKey.Close()
        descriptionKey.Close()
        hardwareKey.Close()
        ' Bytes to whole megabytes, truncated by Int, e.g. 8589934592 bytes gives 8192MB.
        inf.AppendLine("RAM: " & Int(My.Computer.Info.TotalPhysicalMemory / 1048576) & "MB")
        Dim apath As String = kbDataFolder.appPath
        ' Only the kind of location is reported, not the real path; ApplicationData is tested
        ' before CommonApplicationData and the startup folder.
        If apath.StartsWith(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), StringComparison.CurrentCultureIgnoreCase) Then
            apath = "%apppath%"
        ElseIf apath.StartsWith(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), StringComparison.CurrentCultureIgnoreCase) Then
            apath = "%programdata%"
        ElseIf apath.StartsWith(Application.StartupPath, StringComparison.CurrentCultureIgnoreCase) Then
            apath = "%portable%"
        Else
            apath = "unknown"
        End If
        inf.AppendLine("DATAFOLDER: " & apath)
        inf.AppendLine()
        inf.AppendLine("TTS: [" & Settings.TTS.API & "]" & Settings.TTS.Engine)
        ' Any null characters, e.g. from registry values, are shown as ? so the report stays plain
        ' text.
        Return inf.Replace(vbNullChar, "?").ToString
    End Function

    Friend Function GetControlLocation(ByVal ctrl As Control) As Point
        ' Adds each ancestor's Location to the control's own, up to and including the topmost
        ' parent, so the sum is relative to whatever contains that topmost control.
        Dim pos As Point = ctrl.Location
        While ctrl.Parent IsNot Nothing
            pos.Offset(ctrl.Parent.Location)
            ctrl = ctrl.Parent
        End While
        Return pos
    End Function

    Friend Function UniqueFileName(ByVal fname As String, ByVal ext As String) As String
        ' Tries fname.ext, then fname(2).ext, fname(3).ext and so on until a name not on disk is
        ' found, e.g. "c:\out\a" with "txt" gives "c:\out\a(2).txt" when a.txt exists. fname has
        ' no extension, and the found name is not reserved.
        Dim i As Integer = 2
        Dim fnbase As String = fname

        Do While File.Exists(fname + "." + ext)
            fname = fnbase + "(" + CStr(i) + ")"
            i = i + 1
        Loop
        Return fname + "." + ext
    End Function

    Friend Sub UPDprior()
        ' Values 0, 1, 3 and 4 map to Idle, BelowNormal, AboveNormal and High; 2 and every other
        ' value give Normal.
        Select Case Settings.Performance.Prioritykbprocess
            Case 0
                Process.GetCurrentProcess.PriorityClass = ProcessPriorityClass.Idle
            Case 1
                Process.GetCurrentProcess.PriorityClass = ProcessPriorityClass.BelowNormal
            Case 3
                Process.GetCurrentProcess.PriorityClass = ProcessPriorityClass.AboveNormal
            Case 4
                Process.GetCurrentProcess.PriorityClass = ProcessPriorityClass.High
            Case Else
                Process.GetCurrentProcess.PriorityClass = ProcessPriorityClass.Normal
        End Select
    End Sub

    Friend Sub ClearTempDir()
        Try
            ' Deletes the shared temp folder and everything in it; any error, such as a file still
            ' in use, is ignored and may leave the folder partly emptied.
            Dim tmpDi As New System.IO.DirectoryInfo(System.IO.Path.Combine(System.IO.Path.GetTempPath, "BelviNia"))
            If tmpDi.Exists Then tmpDi.Delete(True)
        Catch ex As Exception

        End Try
    End Sub

    Friend ReadOnly Property KBTempDir() As String
        Get
            Dim tmpPath As String = System.IO.Path.Combine(System.IO.Path.GetTempPath, "BelviNia")
            If Not System.IO.Directory.Exists(tmpPath) Then System.IO.Directory.CreateDirectory(tmpPath)
            Return tmpPath
        End Get
    End Property

    ''' <summary>
    ''' DoubleBuffered is a protected member of Control, so a subclass is needed to switch it on for
    ''' a ListView.
    ''' </summary>
    Class ListViewDB
        Inherits ListView
        Public Sub New()
            DoubleBuffered = True
        End Sub
    End Class


    Friend Sub apLog(ByVal tline As String)
    End Sub
    Function ChangeExtension(ByVal Filename As String, ByVal NewExt As String) As Object
        ' NewExt is given without the dot, e.g. ("c:\a\b.txt", "wav") gives "c:\a\b.wav"; the
        ' String result is returned as Object.
        Return Path.Combine(Path.GetDirectoryName(Filename), Path.GetFileNameWithoutExtension(Filename)) & "." & NewExt
    End Function
    Function CompressString64(ByVal inputstring As String) As String
        Dim outputstream As New MemoryStream
        Dim sw As StreamWriter
        ' Text goes through StreamWriter into Deflate into memory, and the compressed bytes are
        ' then Base64 encoded.
        Dim zipstream As System.IO.Compression.DeflateStream = New System.IO.Compression.DeflateStream(outputstream, System.IO.Compression.CompressionMode.Compress)
        sw = New StreamWriter(zipstream)
        sw.Write(inputstring)
        ' Closing the writer flushes its buffer and finishes the Deflate data; ToArray still works
        ' on the closed MemoryStream, so the full output is read only after all streams are
        ' closed.
        sw.Close()
        zipstream.Close()
        outputstream.Close()
        Return Convert.ToBase64String(outputstream.ToArray())
    End Function

    Function DecompressString64(ByVal compressedstring As String) As String

        Dim bin() As Byte

        ' Input must be Base64 of raw Deflate data as made by CompressString64; anything else
        ' throws, either here or on the read.
        bin = Convert.FromBase64String(compressedstring)

        Dim inputstream As New MemoryStream(bin)

        Dim sr As StreamReader

        Dim retstring As String

        Dim unzipper As System.IO.Compression.DeflateStream = New System.IO.Compression.DeflateStream(inputstream, System.IO.Compression.CompressionMode.Decompress)

        sr = New StreamReader(unzipper)
        retstring = sr.ReadToEnd
        sr.Close()
        unzipper.Close()
        inputstream.Close()

        Return retstring
    End Function
    Friend Sub CopyDefDics()
        ' When the data folder is the program folder, the default dictionaries are already in
        ' place, so nothing is copied.
        If Equals(appPath, Application.StartupPath) Then Exit Sub
        Dim iPath As String, oPath As String, sFolder As String, sDicFile As String

        ' Any failure, including a missing target subfolder that makes File.Copy throw, silently
        ' ends the whole copy and leaves files and settings as far as they got.
        Try
            ' Dic, Dic\1 and Dic\2 feed dicfiles, dicfilesPreprocess and dicfilesPostprocess
            ' respectively.
            For Each sFolder In {"Dic", "Dic\1", "Dic\2"}
                iPath = IO.Path.Combine(Application.StartupPath, sFolder)
                If IO.Directory.Exists(iPath) Then
                    For Each sDicFile In IO.Directory.GetFiles(iPath, "*.dic")
                        oPath = IO.Path.Combine(appPath, sFolder, IO.Path.GetFileName(sDicFile))
                        ' Existing files in the data folder are never overwritten, and only newly
                        ' copied names are added to a list.
                        If Not IO.File.Exists(oPath) Then
                            IO.File.Copy(sDicFile, oPath)
                            ' A list of "*" is left alone; otherwise the name is appended after a
                            ' comma, e.g. "a.dic" becomes "a.dic,b.dic".
                            If sFolder = "Dic" And Not Settings.Dic.dicfiles = "*" Then
                                Settings.Dic.dicfiles = Settings.Dic.dicfiles + "," + IO.Path.GetFileName(oPath)
                            End If
                            If sFolder = "Dic\1" And Not Settings.Dic.dicfilesPreprocess = "*" Then
                                Settings.Dic.dicfilesPreprocess = Settings.Dic.dicfilesPreprocess + "," + IO.Path.GetFileName(oPath)
                            End If
                            If sFolder = "Dic\2" And Not Settings.Dic.dicfilesPostprocess = "*" Then
                                Settings.Dic.dicfilesPostprocess = Settings.Dic.dicfilesPostprocess + "," + IO.Path.GetFileName(oPath)
                            End If
                        End If
                    Next
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

End Module
End Namespace
