Imports System.Threading
Imports System.IO
Imports System.Configuration
Imports System.Collections.Specialized
Imports System.Xml
Imports System.Text.RegularExpressions
Namespace belvinia
''' <summary>
''' Locates and caches the folder that holds settings.xml.
''' </summary>
Public Module modSettings
    Private _appPath As String
    Private syncobj As New Object
    ''' <summary>
    ''' Create=False looks for an existing file without showing the folder dialog.
    ''' </summary>
    Public ReadOnly Property appPath(Optional ByVal Create As Boolean = True) As String
        Get
            If String.IsNullOrEmpty(_appPath) Then
                ' An open frmSetData means the folder is already being chosen, so this waits until
                ' _appPath is set instead of opening a second dialog.
                For Each frm As Form In Application.OpenForms
                    If TypeOf frm Is frmSetData Then
                        While String.IsNullOrEmpty(_appPath)
                            Thread.Sleep(10)
                        End While


                        Return _appPath
                    End If
                Next

                ' If nothing is found and Create is False, _appPath stays empty and the next call
                ' searches again.
                setAppFolder(Create)
            End If

            Return _appPath
        End Get
    End Property
    Public Sub setAppFolder(Optional ByVal Create As Boolean = True)
        ' Search order is program folder, then the user's AppData\BelviNia, then the all-users
        ' data folder's BelviNia; the first holding settings.xml wins, so a file beside the
        ' executable overrides both.
        If File.Exists(Path.Combine(Application.StartupPath, "settings.xml")) Then
            _appPath = Application.StartupPath
        ElseIf File.Exists(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "BelviNia") & "\settings.xml") Then
            _appPath = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "BelviNia")
        ElseIf File.Exists(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "BelviNia") & "\settings.xml") Then
            _appPath = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "BelviNia")
        ElseIf Create Then
            ' The dialog result picks the location: OK is per user, Cancel the program folder,
            ' Abort the shared folder. Any other result leaves _appPath unset.
            Dim res = frmSetData.ShowDialog()
            If res = DialogResult.OK Then
                _appPath = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "BelviNia")
                If Not Directory.Exists(_appPath) Then Directory.CreateDirectory(_appPath)
            ElseIf res = DialogResult.Cancel Then
                _appPath = Application.StartupPath
            ElseIf res = DialogResult.Abort Then
                _appPath = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "BelviNia")
                If Not Directory.Exists(_appPath) Then Directory.CreateDirectory(_appPath)
            End If
            ' Disposing the default instance makes the next use build a new form.
            frmSetData.Dispose()
        End If

        ' Keeps paths uniform, e.g. "C:\App\" becomes "C:\App".
        If _appPath IsNot Nothing AndAlso _appPath.EndsWith("\") Then
            _appPath = _appPath.Substring(0, _appPath.Length - 1)
        End If
    End Sub
    Public Portable As Boolean = False
    Public IsUninstalling As Boolean = False

End Module
''' <summary>
''' Settings provider that keeps every setting in settings.xml under a "Settings" root: roaming
''' settings directly under the root, the rest under an element named after this computer.
''' </summary>
Public Class kbsettings
    Inherits SettingsProvider

#Region " Code for locating the XML File "
    Const SETTINGSROOT As String = "Settings"
    ' XmlDocument that represents our settings file.
    Private m_SettingsXML As XmlDocument = Nothing

    Public Overrides Sub Initialize(ByVal name As String, ByVal col As NameValueCollection)
        ' Reading SettingsXML here loads or creates the document during initialization, so a
        ' corrupt file is reported before the first value is read.
        Dim doc As XmlDocument = SettingsXML
        ' The passed name is ignored; the fixed ApplicationName is used.
        MyBase.Initialize(ApplicationName, col)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "PortableSettingsProvider"
        End Get
    End Property

    Public Overrides Property ApplicationName() As String
        Get
            Return "BelviNia"
        End Get
        Set(ByVal value As String)
            'do nothing
        End Set
    End Property

    Private ReadOnly Property SettingsFileNameX() As String
        Get
            ' On first use this may show the folder dialog.
            Return Path.Combine(modSettings.appPath, "settings.xml")
        End Get
    End Property
    Private syncobj As New Object
#End Region

#Region " Override Methods "

    ''' <summary>
    ''' Failures are swallowed: a setting that cannot be stored is skipped and a failed save leaves
    ''' the file as it was, with no message.
    ''' </summary>
    Public Overrides Sub SetPropertyValues(ByVal context As System.Configuration.SettingsContext, ByVal propvals As System.Configuration.SettingsPropertyValueCollection)
        'Iterate through the settings to be stored
        'Only IsDirty=True settings are given to the provider
        For Each propval As SettingsPropertyValue In propvals
            Try
                If propval Is Nothing = False Then
                    SetValue(propval)
                End If
            Catch ex As Exception
            End Try
        Next

        Try
            'Save the application settings file
            SettingsXML.Save(SettingsFileNameX)
        Catch ex As Exception

        End Try
    End Sub

    Public Overrides Function GetPropertyValues(ByVal context As System.Configuration.SettingsContext, ByVal props As System.Configuration.SettingsPropertyCollection) As System.Configuration.SettingsPropertyValueCollection
        'Create new collection of values
        Dim values As New SettingsPropertyValueCollection
        'Iterate through the settings to be retrieved
        For Each setting As SettingsProperty In props
            Dim value As New SettingsPropertyValue(setting)
            ' Values read from the file are not dirty, so they are written back only after they
            ' change.
            value.IsDirty = False

            ' The stored text is the serialized form; the framework converts it to the property
            ' type.
            value.SerializedValue = GetValue(setting)
            values.Add(value)
        Next
        Return values
    End Function

    Private ReadOnly Property SettingsXML() As XmlDocument
        Get
            ' The lock makes concurrent first access load or create only one document.
            SyncLock syncobj
                syncobj.GetHashCode()
                ' If we dont hold an xml document, try opening one.  
                ' If it doesnt exist then create a new one ready.
                If m_SettingsXML Is Nothing Then


                    m_SettingsXML = New XmlDocument
                    ' No resolver, so loading never fetches external DTDs or entities.
                    m_SettingsXML.XmlResolver = Nothing

                    Dim blnCreateNew As Boolean = True

                    If File.Exists(SettingsFileNameX) Then
                        ' Load the xml file
                        Try
                            m_SettingsXML.Load(SettingsFileNameX)
                            blnCreateNew = False
                        Catch ex As Exception
                            ' The xml file is corrupt
                            m_SettingsXML = New XmlDocument
                            blnCreateNew = True
                            ' The unreadable file is kept as settings.xml.bak, replacing any
                            ' earlier backup, because the next save overwrites settings.xml.
                            File.Copy(SettingsFileNameX, SettingsFileNameX & ".bak", True)
                            MessageBox.Show("Не удалось загрузить настройки программы из файла ""Settings.xml"": " & vbCrLf & ex.Message _
                                            , "Ошибка загрузки настроек", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End Try
                    End If

                    ' Check to see if we need to create a new xml document
                    ' We need to do this if we couldnt load one in then we need to create the neccessary nodes from scratch.
                    If blnCreateNew Then
                        ' If it doesnt exist then we need to create a new xml document
                        ' Specify the xml, version, encoding and standalone properties

                        Dim xmlDec As XmlDeclaration = m_SettingsXML.CreateXmlDeclaration("1.0", "utf-8", String.Empty)
                        ' A new document gets an XML declaration and an empty Settings root.
                        m_SettingsXML.AppendChild(xmlDec)

                        ' Create a new xml root node
                        Dim rootNode As XmlNode = m_SettingsXML.CreateNode(XmlNodeType.Element, SETTINGSROOT, "")
                        m_SettingsXML.AppendChild(rootNode)
                    End If
                End If

                Return m_SettingsXML
            End SyncLock
        End Get
    End Property

#End Region

#Region " Private Methods "

    Private Function GetValue(ByVal setting As SettingsProperty) As String
        Dim Value As String = ""

        Dim settingNode As XmlNode
        If IsRoaming(setting) Then
            ' The setting name is used unchanged as the element name.
            settingNode = SettingsXML.SelectSingleNode(SETTINGSROOT & "/" & setting.Name)
        Else
            settingNode = SettingsXML.SelectSingleNode(SETTINGSROOT & "/" & CompName & "/" & setting.Name)
        End If

        If Not settingNode Is Nothing Then
            ' The node was found so get the value
            Value = settingNode.InnerText
        ElseIf setting.DefaultValue IsNot Nothing Then
            ' The node wasnt found so get the DefaultValue if 
            ' it isnt Nothing, otherwise return an empty string
            Value = setting.DefaultValue.ToString()
        Else
            Value = ""
        End If
        Return Value
    End Function

    Private Sub SetValue(ByVal propVal As SettingsPropertyValue)
        If IsNothing(propVal) Then Exit Sub
        Dim settingNode As XmlNode
        Try
            If IsRoaming(propVal.Property) Then
                settingNode = SettingsXML.SelectSingleNode(SETTINGSROOT & "/" & propVal.Name)
            Else
                settingNode = SettingsXML.SelectSingleNode(SETTINGSROOT & "/" & CompName & "/" & propVal.Name)
            End If
        Catch ex As Exception
            ' A failed lookup is treated as a missing node, so a new one is created below.
            settingNode = Nothing
        End Try

        If Not settingNode Is Nothing Then
            ' Check to see if the node exists, if so then set its new value
            settingNode.InnerText = Convert.ToString(propVal.SerializedValue)
        Else
            If IsRoaming(propVal.Property) Then
                settingNode = SettingsXML.CreateElement(propVal.Name)
                settingNode.InnerText = Convert.ToString(propVal.SerializedValue)
                SettingsXML.SelectSingleNode(SETTINGSROOT).AppendChild(settingNode)
            Else
                ' Store the value as an XmlElement
                ' Create the new value in a new node

                Dim compNode As XmlNode

                ' Find the MachineName node and create it if it doesn't exist"
                Try
                    ' A missing computer element returns Nothing and is created in the check
                    ' below.
                    compNode = SettingsXML.SelectSingleNode(SETTINGSROOT & "/" & CompName)
                Catch ex As Exception
                    compNode = SettingsXML.CreateElement(CompName)
                    SettingsXML.SelectSingleNode(SETTINGSROOT).AppendChild(compNode)
                End Try

                If compNode Is Nothing Then
                    compNode = SettingsXML.CreateElement(CompName)
                    SettingsXML.SelectSingleNode(SETTINGSROOT).AppendChild(compNode)
                End If

                settingNode = SettingsXML.CreateElement(propVal.Name)
                settingNode.InnerText = Convert.ToString(propVal.SerializedValue)

                compNode.AppendChild(settingNode)
            End If
        End If
    End Sub

    Private ReadOnly Property CompName() As String
        Get
            ' Characters other than Latin or Cyrillic letters, digits, hyphen and space become
            ' "_", and a leading digit gets a "_" prefix, e.g. "7PC#1" becomes "_7PC_1".
            Dim strCompName As String = Regex.Replace(My.Computer.Name, "[^A-Za-zА-Яа-яёЁ\- \d]", "_")
            If Regex.IsMatch(strCompName, "^\d") Then
                strCompName = "_" & strCompName
            End If
            ' Falls back to a fixed element name when the computer name yields nothing.
            If String.IsNullOrEmpty(strCompName) Then
                strCompName = "LocalSettings"
            End If
            Return strCompName
        End Get
    End Property

    ''' <summary>
    ''' Roaming here means any SettingsManageabilityAttribute is present; with none the function
    ''' returns False.
    ''' </summary>
    Private Function IsRoaming(ByVal prop As SettingsProperty) As Boolean
        ' Determine if the setting is marked as Roaming
        For Each d As DictionaryEntry In prop.Attributes
            Dim a As Attribute = CType(d.Value, Attribute)

            If TypeOf a Is System.Configuration.SettingsManageabilityAttribute Then
                Return True
            End If
        Next
    End Function

#End Region

End Class
End Namespace
