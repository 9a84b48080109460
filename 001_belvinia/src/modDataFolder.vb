' Resolves and caches the application's data folder. The appPath property first looks for an
' existing settings.xml through GetAppFolder, which may copy an older unversioned folder into a
' versioned subfolder with CopyDir. Only when nothing is found does it ask the user through
' SetAppFolder. The cached path is then reused, and a subfolder name can be appended to it.
Namespace belvinia
Module modDataFolder
    Private _appPath As String

    Public ReadOnly Property appPath(Optional ByVal SubFolder As String = "") As String
        Get
            SyncLock syncobj
                syncobj.GetHashCode()
                If String.IsNullOrEmpty(_appPath) Then
                    _appPath = GetAppFolder()
                End If
                ' Reached only when no settings.xml was found, so the user's choice is cached like
                ' a found folder.
                If String.IsNullOrEmpty(_appPath) Then
                    _appPath = SetAppFolder()
                End If
            End SyncLock
            If String.IsNullOrEmpty(SubFolder) Then Return _appPath
            Return System.IO.Path.Combine(_appPath, SubFolder)
        End Get
    End Property

    Public Portable As Boolean = False
    Public IsUninstalling As Boolean = False

    Private syncobj As New Object
    Private Const APPFOLDERNAME As String = "BelviNia"
    Private Const APPSUBFOLDERNAME As String = "2.1.1.0"

    ''' <summary>
    ''' The first match wins, in this order: settings.xml beside the executable, then in its
    ''' portable subfolder, then in the versioned per-user folder, then in the versioned
    ''' machine-wide folder, then in the unversioned per-user and machine-wide folders. Returns
    ''' Nothing when none exists.
    ''' </summary>
    Private Function GetAppFolder() As String
        Dim strAppfolder As String = Nothing
        Dim src As String
        If System.IO.File.Exists(IO.Path.Combine(Application.StartupPath, "settings.xml")) Then  'portable mode
            strAppfolder = Application.StartupPath
        ElseIf System.IO.File.Exists(IO.Path.Combine(Application.StartupPath, "portable\settings.xml")) Then  'portable mode
            strAppfolder = Application.StartupPath
            strAppfolder = IO.Path.Combine(strAppfolder, "portable")
        ElseIf System.IO.File.Exists(System.IO.Path.Combine(ApplicationData, APPFOLDERNAME, APPSUBFOLDERNAME, "settings.xml")) Then
            strAppfolder = System.IO.Path.Combine(ApplicationData, APPFOLDERNAME, APPSUBFOLDERNAME)
        ElseIf System.IO.File.Exists(System.IO.Path.Combine(CommonApplicationData, APPFOLDERNAME, APPSUBFOLDERNAME, "settings.xml")) Then
            strAppfolder = System.IO.Path.Combine(CommonApplicationData, APPFOLDERNAME, APPSUBFOLDERNAME)
        ElseIf System.IO.File.Exists(System.IO.Path.Combine(ApplicationData, APPFOLDERNAME, "settings.xml")) Then
            ' An unversioned folder is migrated: its content is copied into the versioned
            ' subfolder, which becomes the data folder, and the source files are left in place.
            src = System.IO.Path.Combine(ApplicationData, APPFOLDERNAME)
            strAppfolder = System.IO.Path.Combine(ApplicationData, APPFOLDERNAME, APPSUBFOLDERNAME)
            If Not System.IO.Directory.Exists(strAppfolder) Then System.IO.Directory.CreateDirectory(strAppfolder)
            CopyDir(src, strAppfolder)
        ElseIf System.IO.File.Exists(System.IO.Path.Combine(CommonApplicationData, APPFOLDERNAME, "settings.xml")) Then
            src = System.IO.Path.Combine(CommonApplicationData, APPFOLDERNAME)
            strAppfolder = System.IO.Path.Combine(CommonApplicationData, APPFOLDERNAME, APPSUBFOLDERNAME)
            If Not System.IO.Directory.Exists(strAppfolder) Then System.IO.Directory.CreateDirectory(strAppfolder)
            CopyDir(src, strAppfolder)
        End If
        Return strAppfolder
    End Function

    Private Sub CopyDir(ByVal sourceDir As String, ByVal targetDir As String)
        Dim di As New IO.DirectoryInfo(sourceDir)
        Dim ddi As New IO.DirectoryInfo(targetDir)

        For Each i As IO.FileInfo In di.EnumerateFiles("*.*", IO.SearchOption.AllDirectories)
            If i.Directory.FullName.ToLower = ddi.FullName.ToLower OrElse i.Directory.FullName.ToLower.StartsWith(ddi.FullName.ToLower & "\") Then Continue For
            ' Relative path, e.g. source "C:\A\BelviNia", file "C:\A\BelviNia\sub\x.xml" gives
            ' "sub\x.xml" under the target.
            Dim di1 As New IO.FileInfo(IO.Path.Combine(ddi.FullName, i.FullName.Substring(di.FullName.Length + 1)))
            If Not di1.Directory.Exists Then di1.Directory.Create()
            ' Existing target files are overwritten with the source copy.
            i.CopyTo(di1.FullName, True)
        Next
    End Sub
    Private Function ApplicationData() As String
        Return Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
    End Function
    Private Function CommonApplicationData() As String
        Return Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
    End Function

    ''' <summary>
    ''' Result 1 selects the versioned per-user folder, 2 a portable folder beside the executable
    ''' and 3 the versioned machine-wide folder; any other result leaves strAF as Nothing.
    ''' </summary>
    Private Function SetAppFolder() As String
        Dim strAF As String = Nothing
        Dim res As Integer = frmSetData.ShowDialog
        If res = 1 Then
            strAF = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), _
                                    APPFOLDERNAME, APPSUBFOLDERNAME)
            If Not System.IO.Directory.Exists(strAF) Then System.IO.Directory.CreateDirectory(strAF)
        ElseIf res = 2 Then
            strAF = Application.StartupPath
            strAF = IO.Path.Combine(strAF, "portable")
        ElseIf res = 3 Then
            strAF = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), _
                                    APPFOLDERNAME, APPSUBFOLDERNAME)
            If Not System.IO.Directory.Exists(strAF) Then System.IO.Directory.CreateDirectory(strAF)
        End If
        frmSetData.Dispose()
        ' The trailing backslash is trimmed so the returned path never ends in a separator.
        If Not strAF Is Nothing AndAlso strAF.EndsWith("\") Then
            strAF = strAF.Substring(0, strAF.Length - 1)
        End If
        ' This also creates the portable folder, which the branches above do not create. Any
        ' failure here, including one caused by a Nothing path, is ignored, and the path is still
        ' returned.
        Try
            If Not IO.Directory.Exists(strAF) Then IO.Directory.CreateDirectory(strAF)
        Catch ex As Exception
        End Try
        Return strAF
    End Function
End Module
End Namespace
