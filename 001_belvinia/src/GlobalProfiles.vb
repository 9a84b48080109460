' Keeps a list of named settings profiles, each an XML file in a Profiles folder under the
' application data path. The list is built lazily on the first read of rb and rebuilt by
' UpdateProfiles after every save or delete, so it follows the folder contents. Loading and saving
' go through SettingsContainer, with the path built from the profile name plus ".xml".
Imports System.IO

Namespace belvinia
Class GlobalProfiles
    Friend Class GlobalProfileItem
        Inherits PresetItem 'наследует PresetName

        Public Property PresetFile As String

        Public Sub New(ByVal filename As String)
            MyBase.New(Nothing)
            ' The preset name is the file name without folder or extension, so "Office.xml" lists
            ' as "Office" and LoadProfile can rebuild the path from it.
            Me.PresetName = System.IO.Path.GetFileNameWithoutExtension(filename)
            Me.PresetFile = filename
        End Sub
    End Class

    Private SyncObj As New Object
    Private _Presets As PresetCollection(Of GlobalProfileItem)

    Public ReadOnly Property rb As PresetCollection(Of GlobalProfileItem)
        Get
            If _Presets Is Nothing Then
                SyncLock SyncObj
                    UpdateProfiles()
                End SyncLock
            End If
            Return _Presets
        End Get
    End Property

    Public Sub UpdateProfiles()

        If _Presets Is Nothing Then
            _Presets = New PresetCollection(Of GlobalProfileItem)
        Else
            _Presets.Clear()
        End If

        ' A missing folder leaves an empty list rather than failing; the folder is only created
        ' when saving.
        If Not Directory.Exists(ProfilesFolder) Then Exit Sub

        Dim fileName As String
        For Each fileName In Directory.GetFiles(ProfilesFolder, "*.xml")
            ' Going through rb here does not recurse: _Presets was set above, so the getter
            ' returns it directly.
            rb.Add(New GlobalProfileItem(fileName))
        Next

    End Sub

    ''' <summary>
    ''' Путь профилей и создание при необходимости
    ''' </summary>
    Public ReadOnly Property ProfilesFolder(Optional CreateIfNotExist As Boolean = False) As String
        Get
            Dim path As String = System.IO.Path.Combine(kbDataFolder.appPath(""), "Profiles")
            If CreateIfNotExist Then
                If Not Directory.Exists(path) Then
                    Directory.CreateDirectory(path)
                End If
            End If
            Return path
        End Get
    End Property

    Public Sub LoadProfile(ByRef settings As kbSettings, ByVal ProfileName As String)
        Dim fullfilename As String = System.IO.Path.Combine(ProfilesFolder, ProfileName & ".xml")
        ' An unknown profile name does nothing and leaves settings unchanged.
        If Not File.Exists(fullfilename) Then Exit Sub

        SettingsContainer.LoadSettings(settings, fullfilename)

    End Sub

    Public Sub SaveProfile(ByVal settings As kbSettings, ByVal ProfileName As String)
        Dim fullfilename As String = System.IO.Path.Combine(ProfilesFolder(True), ProfileName & ".xml")
        SettingsContainer.SaveSettings(settings, fullfilename)
        UpdateProfiles()
    End Sub

    Public Sub DeleteProfile(ByVal ProfileName As String)
        Dim fullfilename As String = System.IO.Path.Combine(ProfilesFolder, ProfileName & ".xml")

        If File.Exists(fullfilename) Then
            Try
                File.Delete(fullfilename)
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End If

        UpdateProfiles()
    End Sub
End Class
End Namespace
