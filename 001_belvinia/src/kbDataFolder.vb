Imports System.Security.AccessControl
Imports System.Security.Principal
Imports System.IO

Namespace belvinia
Module kbDataFolder
    Private _appPath As String
    Private Const APPFOLDERNAME As String = "BelviNia"
    Private Const APPSUBFOLDERNAME As String = "2.1.1.0"

    Public Portable As Boolean = False
    Public IsUninstalling As Boolean = False
    Private syncobj As New Object

    'Checks whether the current user is an admin or not
    Private _isadmin As Integer = -1
    ''' <summary>
    ''' Cached as a tri-state so the role check runs once: -1 means not checked yet, 1 means admin,
    ''' 0 means not admin.
    ''' </summary>
    Private ReadOnly Property IsAdmin As Boolean
        Get
            If _isadmin = -1 Then
                Dim wp As New WindowsPrincipal(WindowsIdentity.GetCurrent)
                If wp.IsInRole(WindowsBuiltInRole.Administrator) Then
                    _isadmin = 1
                Else
                    _isadmin = 0
                End If
            End If
            Return _isadmin <> 0
        End Get
    End Property

    ''' <summary>
    ''' Returns the data folder
    ''' </summary>
    ''' <param name="SubFolder">A subfolder within the main data folder.</param>
    Public ReadOnly Property appPath(Optional SubFolder As String = "") As String
        Get
            ' The lock makes sure only one caller scans or shows the setup dialog. Later callers
            ' reuse the cached _appPath.
            SyncLock syncobj
                syncobj.GetHashCode()
                If String.IsNullOrEmpty(_appPath) Then _appPath = ScanAppFolder()
                ' Reached only when no existing settings were found, so the user is asked on first
                ' run.
                If String.IsNullOrEmpty(_appPath) Then _appPath = SetAppFolder()
            End SyncLock

            If String.IsNullOrEmpty(SubFolder) Then Return _appPath
            Return Path.Combine(_appPath, SubFolder)
        End Get
    End Property

    ''' <summary>
    ''' Checks where the appdata folder is.
    ''' </summary>
    Friend Function ScanAppFolder() As String
        Dim appFolder As String = Nothing
        Dim cmdData As String = Nothing

        ' Stops one short of the last argument, so cnt + 1 is always a valid index. A trailing
        ' "/d" with no path after it is ignored.
        For cnt = 0 To My.Application.CommandLineArgs.Count - 2
            If My.Application.CommandLineArgs(cnt).ToLower = "/d" Then
                cmdData = My.Application.CommandLineArgs(cnt + 1)
                Exit For
            End If
        Next

        ' Precedence order: the command-line path, then settings.xml beside the exe, then the
        ' portable folder, then the user's versioned folder, then the shared versioned folder,
        ' then the two older unversioned layouts. If nothing matches, Nothing is returned.
        If Not String.IsNullOrEmpty(cmdData) Then
            ' Strips surrounding double quotes from a quoted path such as "C:\My Data".
            appFolder = cmdData.Trim(Chr(34))
            If Not Directory.Exists(appFolder) Then Directory.CreateDirectory(appFolder)
        ElseIf File.Exists(Path.Combine(Application.StartupPath, "settings.xml")) Then
            appFolder = Application.StartupPath
        ElseIf File.Exists(Path.Combine(Application.StartupPath, "portable\settings.xml")) Then
            appFolder = Path.Combine(Application.StartupPath, "portable")
        ElseIf File.Exists(Path.Combine(ApplicationData(), APPFOLDERNAME, APPSUBFOLDERNAME, "settings.xml")) Then
            appFolder = Path.Combine(ApplicationData(), APPFOLDERNAME, APPSUBFOLDERNAME)
        ElseIf File.Exists(Path.Combine(CommonApplicationData(), APPFOLDERNAME, APPSUBFOLDERNAME, "settings.xml")) Then
            appFolder = Path.Combine(CommonApplicationData(), APPFOLDERNAME, APPSUBFOLDERNAME)
            If Not CheckPermission(appFolder) Then SetPermissions(appFolder)
        ElseIf File.Exists(Path.Combine(ApplicationData(), APPFOLDERNAME, "settings.xml")) Then
            ' In the older layout, settings lived directly in the BelviNia folder. Its contents
            ' are copied into the versioned subfolder, and the old files are left in place.
            Dim oldFolder = Path.Combine(ApplicationData(), APPFOLDERNAME) 'take note of the old folder
            appFolder = Path.Combine(ApplicationData(), APPFOLDERNAME, APPSUBFOLDERNAME) 'get the new folder
            If Not Directory.Exists(appFolder) Then Directory.CreateDirectory(appFolder) 'create the folder
            CopyDir(oldFolder, appFolder) 'copy everything in the old folder to the new folder
        ElseIf File.Exists(Path.Combine(CommonApplicationData(), APPFOLDERNAME, "settings.xml")) Then
            Dim oldFolder = Path.Combine(CommonApplicationData(), APPFOLDERNAME)
            appFolder = Path.Combine(CommonApplicationData(), APPFOLDERNAME, APPSUBFOLDERNAME)
            If Not Directory.Exists(appFolder) Then Directory.CreateDirectory(appFolder)
            ' Permissions are set before copying so other users can also write the migrated files.
            If Not CheckPermission(appFolder) Then SetPermissions(appFolder)
            CopyDir(oldFolder, appFolder)
        End If

        Return appFolder
    End Function

    Private Sub CopyDir(sourcePath As String, destPath As String)
        Dim sourceDir As New IO.DirectoryInfo(sourcePath)
        Dim destDir As New IO.DirectoryInfo(destPath)
        For Each item In sourceDir.EnumerateFiles("*.*", SearchOption.AllDirectories)
            ' The destination is a subfolder of the source, so enumeration also returns files
            ' already sitting in the destination or its subfolders.
            If item.Directory.FullName.ToLower = destDir.FullName.ToLower OrElse item.FullName.ToLower.StartsWith(destDir.FullName.TrimEnd(Path.DirectorySeparatorChar).ToLower & Path.DirectorySeparatorChar) Then Continue For
            ' The + 1 drops the path separator after the source root. For example, with source
            ' C:\A, the file C:\A\x\f.txt maps to dest\x\f.txt.
            Dim target As New IO.FileInfo(Path.Combine(destDir.FullName, item.FullName.Substring(sourceDir.FullName.Length + 1)))
            If Not (target.Directory.Exists) Then IO.Directory.CreateDirectory(target.DirectoryName)
            ' Overwrite is True, so an existing target file is replaced with the source copy.
            item.CopyTo(target.FullName, True)
        Next
    End Sub

    ''' <summary>
    ''' Gets the %appdata% folder
    ''' </summary>
    Private Function ApplicationData() As String
        Return Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
    End Function

    ''' <summary>
    ''' Gets the %programdata% folder
    ''' </summary>
    Private Function CommonApplicationData() As String
        Return Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
    End Function

    ''' <summary>
    ''' Sets permissions on a folder.
    ''' </summary>
    ''' <param name="dirPath">The folder to set permissions on.</param>
    Private Sub SetPermissions(dirPath As String)
        SetPermissions(New IO.DirectoryInfo(dirPath))
    End Sub

    ''' <summary>
    ''' Changes the permissions on a folder to let other users write and access it.
    ''' </summary>
    ''' <param name="info">The directory to modify</param>
    Private Sub SetPermissions(info As System.IO.DirectoryInfo)
        Dim ds As DirectorySecurity
        Dim bu As New SecurityIdentifier(WellKnownSidType.BuiltinUsersSid, Nothing)
        ds = info.GetAccessControl
        ' Grants Modify to BUILTIN\Users, inherited by both subfolders and files.
        ds.AddAccessRule(New FileSystemAccessRule(bu, FileSystemRights.Modify, InheritanceFlags.ContainerInherit Or InheritanceFlags.ObjectInherit, PropagationFlags.None, AccessControlType.Allow))
        Try
            info.SetAccessControl(ds)
        Catch ex As Exception
            'access denied
            RunAsAdmin() 'tells the computer to restart the app in an elevated setting so we can set permissions.
        End Try
    End Sub

    Private Sub RunAsAdmin(Optional ifFail As Action = Nothing)
        Dim info As New ProcessStartInfo
        info.Verb = "runas"
        info.FileName = Application.ExecutablePath
        ' Process.Start throws if the user declines the elevation prompt, and ifFail then runs.
        ' The Finally ends this process in every case, so this method never returns.
        Application.Exit()
        Try
            Process.Start(info)
        Catch
            If ifFail IsNot Nothing Then ifFail.Invoke()
        Finally
            End
        End Try
    End Sub

    ''' <summary>
    ''' Checks if a folder is writable
    ''' </summary>
    ''' <param name="destDir">The folder to check.</param>
    ''' <returns>True if writable, False otherwise</returns>
    Private Function CheckPermission(destDir As String) As Boolean
        'Check if the folder exist
        If String.IsNullOrEmpty(destDir) OrElse Not Directory.Exists(destDir) Then
            Return False
        End If

        'Check permission
        Try
            Dim ds = Directory.GetAccessControl(destDir)
            Dim bu As New SecurityIdentifier(WellKnownSidType.BuiltinUsersSid, Nothing)
            ' Counts both explicit and inherited rules. Only an Allow rule for Users that includes
            ' Modify passes.
            For Each rule As AuthorizationRule In ds.GetAccessRules(True, True, GetType(SecurityIdentifier))
                If rule.IdentityReference = bu Then
                    Dim x = CType(rule, FileSystemAccessRule)
                    If x.AccessControlType = AccessControlType.Allow AndAlso x.FileSystemRights.HasFlag(FileSystemRights.Modify) Then
                        Return True
                    End If
                End If
            Next
            Return False
        Catch
            ' Any failure while reading the ACL is treated as not writable.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Asks the user where to keep the data folder and creates it.
    ''' </summary>
    Private Function SetAppFolder() As String
        Dim folder As String = Nothing

        ' OK selects the user folder, Cancel the portable folder, and Abort the shared machine
        ' folder. Any other result leaves folder as Nothing.
        Select Case frmSetData.ShowDialog()
            Case DialogResult.OK
                folder = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), APPFOLDERNAME, APPSUBFOLDERNAME)
                If Not IO.Directory.Exists(folder) Then IO.Directory.CreateDirectory(folder)
            Case DialogResult.Cancel
                folder = Path.Combine(Application.StartupPath, "portable")
                If Not Directory.Exists(folder) Then Directory.CreateDirectory(folder)
            Case DialogResult.Abort
                folder = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), APPFOLDERNAME, APPSUBFOLDERNAME)
                Dim di = IO.Directory.CreateDirectory(folder)
                If Not CheckPermission(folder) Then
                    If Not IsAdmin Then
                        Dim fi As New FileInfo(Path.Combine(folder, "settings.xml"))
                        Try
                            ' The empty settings.xml lets the elevated restart find the shared
                            ' folder in ScanAppFolder and fix its permissions there.
                            fi.Create.Close()
                        Catch ex As Exception

                        End Try
                        ' If elevation fails, the placeholder is removed so the next run does not
                        ' pick the shared folder.
                        RunAsAdmin(Sub()
                                       Try
                                           fi.Delete()
                                       Catch ex As Exception

                                       End Try
                                   End Sub)
                    Else
                        SetPermissions(di)
                    End If
                End If
        End Select

        frmSetData.Dispose()
        ' Trims a trailing backslash so that Path.Combine with subfolders yields consistent paths.
        If folder IsNot Nothing AndAlso folder.EndsWith("\") Then folder = folder.Substring(0, folder.Length - 1)
        Try
            If Not Directory.Exists(folder) Then Directory.CreateDirectory(folder)
        Catch ex As Exception

        End Try

        Return folder
    End Function

End Module
End Namespace
