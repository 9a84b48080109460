' Wraps one VST plugin loaded through the Jacobi VST.NET interop. The constructor opens the
' plugin, sets its channel counts, speaker layout and sample rate, builds its editor form,
' restores saved parameters and, if asked, starts processing. Parameters are stored per ID under a
' VSTbanks folder in the application path. The raw chunk (.bin) is tried first and the
' per-parameter XML file is the fallback. The editor form is hidden instead of closed, and its
' visibility opens or closes the plugin editor inside Panel1, while host resize requests resize
' the form. Close shuts the plugin down through the context captured at construction.
Imports System.Xml
Imports System.Threading
Imports System.Runtime.Remoting.Contexts
Imports belvinia.kbTextToSpeech
Imports Jacobi.Vst.Core
Imports Jacobi.Vst.Interop.Host
Imports Jacobi.Vst.Interop
Imports Jacobi.Vst.Core.Host
Imports Jacobi
Imports belvinia.Jacobi.Vst

Namespace belvinia
Friend Class VstPlugin

    Private _Checked As Boolean = True
    ''' <summary>
    ''' The base class reports 0 and VstSideChannel overrides this with 1, so callers can tell the
    ''' two kinds apart.
    ''' </summary>
    Public Overridable ReadOnly Property vType As Integer
        Get
            Return 0
        End Get
    End Property
    Public Property Checked As Boolean
        Get
            Return _Checked
        End Get
        Set(value As Boolean)
            _Checked = value
        End Set
    End Property

    Private fn As String
    Public ReadOnly Property FileName As String
        Get
            Return fn
        End Get
    End Property

    Public Overrides Function ToString() As String
        ' Uses the raw effect name, unlike GetName, which falls back to the file name when the
        ' effect name is blank.
        Return CType(Plugin.PluginCommandStub, IVstPluginCommands20).GetEffectName & " " & ID
    End Function
    Private pc As VstPluginContext
    Public ReadOnly Property Plugin As VstPluginContext
        Get
            Return pc
        End Get
    End Property

    ''' <summary>
    ''' Path without extension; the Save and Load methods append ".xml" or ".bin". Plugins given the
    ''' same ID therefore share one settings file.
    ''' </summary>
    Private ReadOnly Property SettingsFile As String
        Get
            Dim pluginfn As String = validFileName(ID)
            Return appPath("") & "\VSTbanks\" & pluginfn
        End Get
    End Property
    ''' <summary>
    ''' Returns False and writes nothing when there is no plugin context. The VSTbanks folder is
    ''' created whatever FileName is given.
    ''' </summary>
    Friend Function SaveXml(Optional ByVal FileName As String = "") As Boolean
        If String.IsNullOrEmpty(FileName) Then
            FileName = SettingsFile & ".xml"
        End If
        If pc Is Nothing Then
            Return False
        End If
        Dim doc As New XmlDocument
        doc.AppendChild(doc.CreateXmlDeclaration("1.0", "utf-8", System.String.Empty))

        Dim root As XmlNode = doc.CreateNode(XmlNodeType.Element, "Parameters", "")
        doc.AppendChild(root)

        For parameterIdx As Integer = 0 To pc.PluginInfo.ParameterCount - 1

            Dim parameterName As String = CType(pc.PluginCommandStub, IVstPluginCommands10).GetParameterName(parameterIdx)
            Dim parameterValue As Single = CType(pc.PluginCommandStub, IVstPluginCommandsBase).GetParameter(parameterIdx)

            ' Create <parameter id="[Name]">[Value]</parameter> node.
            With root.AppendChild(doc.CreateNode(XmlNodeType.Element, "Parameter", ""))
                .Attributes.Append(doc.CreateAttribute("id")).Value = parameterName
                ' The Single becomes text through VB conversion in the current culture, and
                ' LoadXML parses it back with CSng, so a file round-trips on the same culture.
                .InnerText = parameterValue
            End With

        Next
        If Not IO.Directory.Exists(appPath("") & "\VSTbanks") Then
            IO.Directory.CreateDirectory(appPath("") & "\VSTbanks")
        End If
        doc.Save(FileName)
        Return True
    End Function
    ''' <summary>
    ''' Entries are matched by parameter name, not by index. Parameters with no entry keep their
    ''' current value, and if two parameters share a name, both take the first matching entry. Any
    ''' exception, such as malformed XML or an unparsable number, returns False, but values already
    ''' set before the failure stay applied.
    ''' </summary>
    Friend Function LoadXML(Optional ByVal FileName As String = "") As Boolean
        If String.IsNullOrEmpty(FileName) Then
            FileName = SettingsFile & ".xml"
        End If
        If Not IO.File.Exists(FileName) Then Return False
        Try
            Dim doc As New XmlDocument
            doc.Load(FileName)

            Dim root As XmlNode = doc.SelectSingleNode("Parameters")
            If root Is Nothing Then Return False

            CType(pc.PluginCommandStub, IVstPluginCommands21).BeginSetProgram()
            Try
            For parameterIdx As Integer = 0 To pc.PluginInfo.ParameterCount - 1

                Dim parameterName As String = CType(pc.PluginCommandStub, IVstPluginCommands10).GetParameterName(parameterIdx)
                Dim parameterValue As XmlNode = root.SelectSingleNode("Parameter[@id='" & parameterName & "']")
                If parameterValue Is Nothing Then Continue For
                Dim f As Single = CSng(parameterValue.InnerText)
                CType(pc.PluginCommandStub, IVstPluginCommandsBase).SetParameter(parameterIdx, f)
            Next
            Finally
            ' Runs in Finally so that BeginSetProgram is always paired with EndSetProgram, even
            ' when a conversion throws midway.
            CType(pc.PluginCommandStub, IVstPluginCommands21).EndSetProgram()
            End Try

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Friend Function SaveBin(Optional ByVal FileName As String = "") As Boolean
        If String.IsNullOrEmpty(FileName) Then
            FileName = SettingsFile & ".bin"
        End If
        If pc Is Nothing Then
            Return False
        End If
        ' A Nothing chunk returns False, and callers then fall back to SaveXml.
        Dim chunk() As Byte = CType(pc.PluginCommandStub, IVstPluginCommands10).GetChunk(False)
        If chunk Is Nothing Then Return False
        If Not IO.Directory.Exists(appPath("") & "\VSTbanks") Then
            IO.Directory.CreateDirectory(appPath("") & "\VSTbanks")
        End If
        IO.File.WriteAllBytes(FileName, chunk)
        Return True
    End Function
    Friend Function LoadBin(Optional ByVal FileName As String = "") As Boolean
        If String.IsNullOrEmpty(FileName) Then
            FileName = SettingsFile & ".bin"
        End If
        If Not IO.File.Exists(FileName) Then Return False
        Dim chunk() As Byte = IO.File.ReadAllBytes(FileName)
        ' The plugin returns nonzero when it accepts the chunk. A False result, like a missing
        ' file, makes the constructor fall back to LoadXML.
        Return CType(pc.PluginCommandStub, IVstPluginCommands10).SetChunk(chunk, False) <> 0
    End Function

    Friend UIform As frmVST

    ''' <summary>
    ''' Saves on every user close, then cancels the close so the form and its panel survive and can
    ''' be shown again. Hiding the form raises VisibleChanged, which closes the editor.
    ''' </summary>
    Private Sub UIclosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        If Not SaveBin("") Then SaveXml("")
        e.Cancel = True
        UIform.Visible = False
    End Sub
    ''' <summary>
    ''' Stays True until the form is first sized, either by a host resize request or by the first
    ''' editor opening. Later openings therefore keep the size the user chose.
    ''' </summary>
    Private resizefrm As Boolean = True
    ''' <summary>
    ''' Handles hostCmdStub.cSizeWindow. Anchoring Panel1 only Top/Left while the client size
    ''' changes stops the form from stretching the panel back. The client size is the panel's right
    ''' and bottom edge plus one. All four anchors are then restored so later user resizing
    ''' stretches the panel.
    ''' </summary>
    Private Sub UIPluginResize(ByVal width As Integer, ByVal height As Integer)
        Dim sz As New Size(width, height)
        UIform.Panel1.Anchor = Windows.Forms.AnchorStyles.Top Or Windows.Forms.AnchorStyles.Left
        UIform.Panel1.Size = sz
        UIform.ClientSize = New Size(UIform.Panel1.Bounds.Right + 1, UIform.Panel1.Bounds.Bottom + 1)
        UIform.Panel1.Refresh()
        UIform.Panel1.Anchor = Windows.Forms.AnchorStyles.Left Or Windows.Forms.AnchorStyles.Right Or Windows.Forms.AnchorStyles.Top Or Windows.Forms.AnchorStyles.Bottom
        resizefrm = False
    End Sub
    Private Sub UIvisiblechanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If UIform.Visible Then
            ' Attaches the plugin editor to Panel1's window handle. If the plugin opens no editor,
            ' ToolStripButton1 is checked instead.
            If CType(pc.PluginCommandStub, IVstPluginCommands10).EditorOpen(UIform.Panel1.Handle) Then
                If resizefrm Then
                    UIform.Panel1.Anchor = Windows.Forms.AnchorStyles.Top Or Windows.Forms.AnchorStyles.Left
                    Dim r As Rectangle
                    If CType(pc.PluginCommandStub, IVstPluginCommands10).EditorGetRect(r) Then
                        UIform.Panel1.Size = r.Size
                        ' For example, a 400×300 editor rect at panel location (0,0) gives a
                        ' 401×301 client area.
                        UIform.ClientSize = New Size(UIform.Panel1.Bounds.Right + 1, UIform.Panel1.Bounds.Bottom + 1)
                    Else
                        ' When the plugin reports no rect, the panel fills the client area and
                        ' gets a border.
                        UIform.Panel1.Size = UIform.ClientRectangle.Size
                        UIform.Panel1.BorderStyle = Windows.Forms.BorderStyle.FixedSingle
                    End If
                    UIform.Panel1.Anchor = Windows.Forms.AnchorStyles.Left Or Windows.Forms.AnchorStyles.Right Or Windows.Forms.AnchorStyles.Top Or Windows.Forms.AnchorStyles.Bottom
                    resizefrm = False
                End If
            Else
                UIform.ToolStripButton1.Checked = True
            End If
        Else
            CType(pc.PluginCommandStub, IVstPluginCommands10).EditorClose()
        End If
    End Sub
    Public Sub ShowUI()
        UIform.Show()
        UIform.Activate()
    End Sub

    Private _id As String
    Public Property ID As String
        Get
            Return _id
        End Get
        Set(ByVal value As String)
            _id = value
            ' Needs UIform to exist. The title uses GetName, so a blank effect name shows the file
            ' name. A new ID also changes SettingsFile for later saves and loads.
            UIform.Text = GetName & " " & ID
        End Set
    End Property

    Friend ReadOnly Property GetName() As String
        Get
            Dim s = CType(pc.PluginCommandStub, IVstPluginCommands20).GetEffectName()
            If String.IsNullOrWhiteSpace(s) Then
                s = IO.Path.GetFileNameWithoutExtension(FileName)
            End If
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Leaves the plugin context and form as Nothing, and most members need both.
    ''' </summary>
    Sub New()

    End Sub
    ''' <summary>
    ''' Order matters. Channel counts are set before Open, the speaker arrangement after Open, the
    ''' form before the title, and saved state is loaded before handlers are attached and before the
    ''' sample rate is set.
    ''' </summary>
    Public Sub New(ByVal Filename As String, ByVal InputFormat As kbTTSFMT, Optional ByVal PluginID As String = Nothing, Optional ByVal autostart As Boolean = True)
        fn = Filename
        hostCmdStub = New Jacobi.Vst.HostCommandStub
        pc = VstPluginContext.Create(Filename, hostCmdStub)

        pc.Set("PluginPath", Filename)
        pc.Set("HostCmdStub", CType(hostCmdStub, HostCommandStub))

        pc.PluginInfo.AudioInputCount = InputFormat.Ch
        pc.PluginInfo.AudioOutputCount = InputFormat.Ch

        CType(pc.PluginCommandStub, IVstPluginCommands10).Open()

        Dim speakerCfg As New VstSpeakerArrangement()
        speakerCfg.Type = VstSpeakerArrangementType.SpeakerArrStereo

        With speakerCfg
            ' A stereo left/right arrangement is passed as both the input and the output
            ' arrangement.
            .Speakers = New VstSpeakerProperties() {New VstSpeakerProperties With {.SpeakerType = VstSpeakerTypes.SpeakerL}, New VstSpeakerProperties With {.SpeakerType = VstSpeakerTypes.SpeakerR}}
        End With

        CType(pc.PluginCommandStub, IVstPluginCommands20).SetSpeakerArrangement(speakerCfg, speakerCfg)

        UIform = New frmVST With {.plugin = Me}
        UIform.LoadPresets()

        If String.IsNullOrEmpty(PluginID) Then
            ' A Nothing or empty PluginID is stored as an empty string.
            _id = ""
        Else
            _id = PluginID
        End If
        UIform.Text = CType(pc.PluginCommandStub, IVstPluginCommands20).GetEffectName() & " " & ID

        If Not LoadBin("") Then LoadXML("")

        AddHandler UIform.FormClosing, AddressOf UIclosing
        AddHandler UIform.VisibleChanged, AddressOf UIvisiblechanged
        AddHandler hostCmdStub.cSizeWindow, AddressOf UIPluginResize

        With pc.PluginCommandStub
            .SetSampleRate(InputFormat.Hz)
            ' With autostart False, mains stay off and processing is not started.
            If autostart Then
                .MainsChanged(True)
                .StartProcess()
            End If
        End With
        OriginThread = Thread.CurrentThread
        ' Captured last so that Close can run the plugin shutdown calls in this same context.
        OriginCont = Thread.CurrentContext
    End Sub
    Friend Sub Close()
        ' A hidden form was already saved by UIclosing, so saving and closing the editor happen
        ' only while it is visible.
        If UIform.Visible Then If Not SaveBin("") Then SaveXml("")
        If UIform.Visible AndAlso pc IsNot Nothing Then CType(pc.PluginCommandStub, IVstPluginCommands10).EditorClose()

        ' UIclosing must be detached before UIform.Close, because it would otherwise cancel the
        ' close.
        RemoveHandler hostCmdStub.cSizeWindow, AddressOf UIPluginResize
        RemoveHandler UIform.FormClosing, AddressOf UIclosing
        RemoveHandler UIform.VisibleChanged, AddressOf UIvisiblechanged
        UIform.Close()
        UIform.Dispose()

        If Not pc Is Nothing Then
            ' Shutdown reverses startup: stop processing, switch mains off, then close the plugin.
            ' Afterwards the context is Nothing, so SaveBin and SaveXml return False.
            OriginCont.DoCallBack(
                Sub()
                    CType(pc.PluginCommandStub, IVstPluginCommands23).StopProcess()
                    CType(pc.PluginCommandStub, IVstPluginCommands10).MainsChanged(False)
                    CType(pc.PluginCommandStub, IVstPluginCommands10).Close()
                End Sub)
            pc = Nothing
        End If
    End Sub
    Private OriginThread As Thread
    Private OriginCont As Context
    ''' <summary>
    ''' Host callback object given to the plugin. Its cSizeWindow event carries the plugin's resize
    ''' requests.
    ''' </summary>
    Private hostCmdStub As Jacobi.Vst.HostCommandStub
End Class
End Namespace
