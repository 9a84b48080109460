' Shows a context menu of placeholder tags for pauses, illustration number, project and block
' data, and hyperlink parts, and inserts a tag into the TextBox set as Target. When an item is
' clicked, only the first %word% run of its caption is taken from the description and inserted at
' the caret. Target must be assigned before clicks do anything.
Imports System.Text
Imports System.Windows.Forms

Namespace belvinia
Friend Class SpeechStyleAnnounceContextMenu
    Inherits ContextMenuStrip


    ''' <summary>
    ''' Matches percent-wrapped word characters, so "%urls% - ..." gives "%urls%". A "-" entry has
    ''' no such run.
    ''' </summary>
    Private rgtag As New System.Text.RegularExpressions.Regex("%\w+%")

    Sub New()
        MyBase.New()
        Me.Items.Add("%100% - пауза 100 миллисекунд")
        Me.Items.Add("%250% - пауза 250 миллисекунд")
        Me.Items.Add("%500% - пауза 500 миллисекунд")
        Me.Items.Add("%1000% - пауза 1000 миллисекунд")
        Me.Items.Add("-")
        Me.Items.Add("%img% - номер иллюстрации")
        Me.Items.Add("-")
        Me.Items.Add("%T% - название проекта")
        Me.Items.Add("%a% - автор")
        Me.Items.Add("%s% - серия/цикл")
        Me.Items.Add("%sn% - индекс серии/цикла")
        Me.Items.Add("%f% - имя аудиофайла")
        Me.Items.Add("%t% - название блока/главы")
        Me.Items.Add("%n% - номер блока")
        Me.Items.Add("%nn% - номер блока")
        Me.Items.Add("%N% - количество блоков")
        Me.Items.Add("%p% - номер части")
        Me.Items.Add("%P% - количество частей")
        Me.Items.Add("-")
        Me.Items.Add("%urln% - порядковый номер гиперссылки")
        Me.Items.Add("%url% - полный адрес гиперссылки")
        Me.Items.Add("%urls% - сокращенный адрес ссылки (только доменное имя)")

    End Sub


    Protected Overrides Sub OnItemClicked(e As System.Windows.Forms.ToolStripItemClickedEventArgs)
        MyBase.OnItemClicked(e)
        Dim s As String = e.ClickedItem.Text
        ' Without a target there is nowhere to insert, so the click is ignored.
        If Me.Target Is Nothing Then
            Return
        End If
        If String.IsNullOrEmpty(s) Then Return
        Dim mt As System.Text.RegularExpressions.Match = rgtag.Match(s)
        If Not mt.Success Then
            Exit Sub
        End If
        s = mt.Value


        ' The tag is inserted at SelectionStart and any selected text is kept. Text is then
        ' reassigned as a whole.
        Try
            Dim pos As Integer = Target.SelectionStart
            Dim sel As Integer = Target.SelectionLength
            Dim ss As String = Target.Text
            ss = ss.Insert(pos, s)
            Target.Text = ss

            ' Puts the caret right after the tag: at pos 5, "%500%" (length 5) leaves it at 10
            ' with nothing selected.
            Target.SelectionStart = pos + s.Length
            Target.SelectionLength = 0
        Catch ex As Exception

        End Try

    End Sub

    Private _Target As TextBox
    Public Property Target As System.Windows.Forms.TextBox
        Get
            Return _Target
        End Get
        Set(value As System.Windows.Forms.TextBox)
            _Target = value
        End Set
    End Property
End Class
End Namespace
