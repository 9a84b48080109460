' A WinForms user control that edits the settings of an external command-line encoder: executable,
' arguments, a post-processing command, input stream format, output format, file extension and a
' stderr flag. Each property reads or writes one child control directly, and ToPreset and
' FromPreset copy these values to and from a kbSettingsElements.CustomEncoder. Every edit raises
' ControlValueChanged for the iSetBindable consumer. TextArg and TextPost record themselves as the
' insertion target when entered or clicked, so the tag menu and the browse menu insert text at
' that box's caret. Preset list events are passed on unchanged as PresetLoad, PresetAdd and
' PresetRemove.
Imports System.ComponentModel

Namespace belvinia
Partial Friend Class customparam_control
    Implements iSetBindable

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Аргументы
    ''' </summary>
    Public Property arguments() As String
        Get
            Return TextArg.Text
        End Get
        Set(ByVal value As String)
            TextArg.Text = value
        End Set
    End Property
    ''' <summary>
    ''' Имя исполняемого файла
    ''' </summary>
    Public Property exefile() As String
        Get
            Return TextExe.Text
        End Get
        Set(ByVal value As String)
            TextExe.Text = value
        End Set
    End Property
    ''' <summary>
    ''' Команда записи тэгов
    ''' </summary>
    Public Property posttask() As String
        Get
            Return TextPost.Text
        End Get
        Set(ByVal value As String)
            TextPost.Text = value
        End Set
    End Property
    ''' <summary>
    ''' Формат потока
    ''' </summary>
    Public Property StreamFormat() As Integer
        Get
            ' Returns -1 when nothing is selected. control_Load only fills in 0 if no value has
            ' been set yet.
            Return ComboFmt.SelectedIndex
        End Get
        Set(ByVal value As Integer)
            ComboFmt.SelectedIndex = value
        End Set
    End Property
    ''' <summary>
    ''' Формат вывода
    ''' </summary>
    Public Property OutStreamFormat() As Integer
        Get
            ' Maps "no selection" to 0, so a preset never stores -1 for the output format.
            If ComboOutFMT.SelectedIndex >= 0 Then Return ComboOutFMT.SelectedIndex Else Return 0
        End Get
        Set(ByVal value As Integer)
            ' The ComboBox throws ArgumentOutOfRangeException for an index outside its items, so a
            ' preset value must fit the item list.
            ComboOutFMT.SelectedIndex = value
        End Set
    End Property
    ''' <summary>
    ''' Расширение файлов
    ''' </summary>
    Public Property FileExtension() As String
        Get
            Return TextExt.Text
        End Get
        Set(ByVal value As String)
            TextExt.Text = value
        End Set
    End Property

    Private Sub control_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Runs only when no format is chosen, so a format set through FromPreset before the
        ' control loads is kept.
        If ComboFmt.SelectedIndex < 0 Then ComboFmt.SelectedIndex = 0
    End Sub
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Dim dial = New OpenFileDialog
        dial.Filter = "Приложения (*.exe)|*.exe"
        With dial
            ' The dialog opens at the current executable's folder only if that file exists.
            ' Otherwise it uses its default location.
            If IO.File.Exists(TextExe.Text) Then
                .FileName = IO.Path.GetFileName(TextExe.Text)
                .InitialDirectory = IO.Path.GetDirectoryName(TextExe.Text)
            End If
            ' The text box changes only on OK with a non-empty name, so cancelling keeps the old
            ' path.
            If .ShowDialog() = Windows.Forms.DialogResult.OK AndAlso .FileName.Length <> 0 Then TextExe.Text = .FileName
            .Dispose()
        End With
    End Sub
    Private Sub TextExt_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextExt.Validating
        ' The single-character check keeps a lone "." as it is. For example ".FLAC" loses the dot
        ' here and becomes "flac" on the next line.
        If TextExt.Text.StartsWith(".") AndAlso TextExt.Text.Length > 1 Then
            TextExt.Text = TextExt.Text.Substring(1)
        End If
        TextExt.Text = TextExt.Text.ToLower()
    End Sub
    Dim activeTb As TextBox
    Dim LockUpd As Boolean = False
    ''' <summary>
    ''' Enter and MouseUp both set activeTb, so the last argument or post-command box the user used
    ''' stays the target after focus moves to the menu. It is Nothing until one of them is entered.
    ''' </summary>
    Private Sub activeTB_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextArg.Enter, TextPost.Enter
        Try
            activeTb = sender
        Catch ex As Exception

        End Try
    End Sub
    Private Sub activeTB_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextPost.MouseUp, TextArg.MouseUp
        Try
            activeTb = sender
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Inserts the clicked item's Tag text at the caret of activeTb. Items with an empty Tag do
    ''' nothing.
    ''' </summary>
    Private Sub menutags_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles menutags.ItemClicked
        If IsNothing(activeTb) Then Exit Sub
        Try
            Dim startPos As Integer = activeTb.SelectionStart
            Dim selLen As Integer = activeTb.SelectionLength
            Dim textcmd As String = activeTb.Text
            Dim tag As String = e.ClickedItem.Tag
            If String.IsNullOrEmpty(tag) Then Exit Sub
            ' Text is inserted at the selection start and any selected text is kept. For example,
            ' "-b x" with the caret at 3 and tag "%in%" gives "-b %in%x".
            textcmd = textcmd.Insert(startPos, tag)
            activeTb.Text = textcmd
            ' Moves the caret to just after the inserted tag, so in the example above it lands at
            ' 7 and a further tag follows it.
            activeTb.SelectionStart = startPos + tag.Length
            activeTb.SelectionLength = 0
        Catch ex As Exception

        End Try
    End Sub

    Private Sub PresetControl1_PresetLoaded(ByVal sender As Object, ByVal e As PresetControl.PresetLoadedEventArgs)
        If e.Errors Then
            ComboOutFMT.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Uses CheckedChanged, so a change made in code, such as by FromPreset, also raises the event.
    ''' </summary>
    Private Sub mStdErr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mStdErr.CheckedChanged
        RaiseEvent ControlValueChanged(Me, New EventArgs)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Toggles the advanced menu, which opens just below Button1.
        If advMenu.Visible Then advMenu.Hide() Else advMenu.Show(Button1, New Point(0, Button1.Height + 1))
    End Sub
    ''' <summary>
    ''' TextChanged and SelectedIndexChanged also fire on changes made in code, so the property
    ''' setters and FromPreset raise this too, once for each field whose value actually changes.
    ''' </summary>
    Public Event ControlValueChanged As EventHandler Implements iSetBindable.ControlValueChanged

    Private Sub TextExe_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextExe.TextChanged
        RaiseEvent ControlValueChanged(Me, New EventArgs)
    End Sub

    Private Sub TextArg_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextArg.TextChanged
        RaiseEvent ControlValueChanged(Me, New EventArgs)
    End Sub

    Private Sub ComboFmt_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboFmt.SelectedIndexChanged
        RaiseEvent ControlValueChanged(Me, New EventArgs)
    End Sub

    Private Sub ComboOutFMT_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboOutFMT.SelectedIndexChanged
        RaiseEvent ControlValueChanged(Me, New EventArgs)
    End Sub

    Private Sub TextExt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextExt.TextChanged
        RaiseEvent ControlValueChanged(Me, New EventArgs)
    End Sub

    Private Sub TextPost_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextPost.TextChanged
        RaiseEvent ControlValueChanged(Me, New EventArgs)
    End Sub

    Public Event PresetLoad As PresetListControl.PresetEventHandler
    Public Event PresetAdd As PresetListControl.PresetEventHandler
    Public Event PresetRemove As PresetListControl.PresetEventHandler
    ''' <summary>
    ''' The preset list's original sender and arguments are passed through untouched.
    ''' </summary>
    Private Sub PresetListControl1_PresetChanged(ByVal sender As Object, ByVal e As PresetListControl.PresetEventArgs) Handles PresetListControl1.PresetChanged
        RaiseEvent PresetLoad(sender, e)
    End Sub

    Private Sub PresetListControl1_PresetSave(ByVal sender As Object, ByVal e As PresetListControl.PresetEventArgs) Handles PresetListControl1.PresetSave
        RaiseEvent PresetAdd(sender, e)
    End Sub

    Private Sub PresetListControl1_PresetRemove(ByVal sender As Object, ByVal e As PresetListControl.PresetEventArgs) Handles PresetListControl1.PresetRemove
        RaiseEvent PresetRemove(sender, e)
    End Sub
    ''' <summary>
    ''' Stream can be stored as -1 if no input format is selected, while OutputStream falls back to
    ''' 0.
    ''' </summary>
    Friend Sub ToPreset(p As kbSettingsElements.CustomEncoder)
        p.Arguments = arguments
        p.EXE = exefile
        p.Extension = FileExtension
        p.OutputStream = OutStreamFormat
        p.Postcmd = posttask
        p.ReadStdErr = mStdErr.Checked
        p.Stream = StreamFormat
    End Sub
    ''' <summary>
    ''' Each assignment goes through a property setter, so loading a preset can raise
    ''' ControlValueChanged several times.
    ''' </summary>
    Friend Sub FromPreset(p As kbSettingsElements.CustomEncoder)
        arguments = p.Arguments
        exefile = p.EXE
        FileExtension = p.Extension
        OutStreamFormat = p.OutputStream
        posttask = p.Postcmd
        mStdErr.Checked = p.ReadStdErr
        StreamFormat = p.Stream

    End Sub

    Private Sub menuBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuBrowse.Click
        If IsNothing(activeTb) Then Exit Sub
        ' Using disposes the dialog on every exit path, including the early Exit Sub.
        Using f1 As New OpenFileDialog
        f1.Multiselect = False
        f1.Filter = "Исполняемые файлы (*.exe)|*.exe"
        If f1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Try
                Dim startPos As Integer = activeTb.SelectionStart
                Dim selLen As Integer = activeTb.SelectionLength
                Dim textcmd As String = activeTb.Text
                ' The path is wrapped in double quotes so a path containing spaces stays one
                ' command-line argument.
                Dim filename = """" & f1.FileName & """" 'Пробелы в длинных именах - вздор!!!
                If String.IsNullOrEmpty(filename) Then Exit Sub
                textcmd = textcmd.Insert(startPos, filename)
                activeTb.Text = textcmd
                activeTb.SelectionStart = startPos + filename.Length
                activeTb.SelectionLength = 0
            Catch ex As Exception

            End Try
        End If
        End Using
    End Sub
End Class
End Namespace
