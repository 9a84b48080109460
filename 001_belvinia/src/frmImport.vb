' Holds the state of an import form, declared as a partial Windows Forms class: an XML document
' and project it fills, undo stacks, search-match tracking, a cover image, and handles for a
' thread and a task. The constructor only builds the designer controls, so the other fields keep
' their declared defaults.
Imports System.IO, System.Xml, System.Drawing, System.ComponentModel, System.Text.RegularExpressions

Namespace belvinia
Partial Friend Class frmImport

    Private _unch As Boolean = False
    Public ImportSuccess As Boolean
    Dim strt As TimeSpan
    Dim tbuff As String
    Private book As New XmlDocument
    Friend proJ As New kbProject

    Dim hlp As kbHelpPopup
    Private WhatsThisMode As Boolean = False

    Dim Silent As Boolean = False

    Friend EditProj As kbProject
    Dim SearchTablePrevMousePosition As Point
    Friend Cancelled As Boolean

    Private CoverID As String = "cover"

    Private WithEvents _cover As New MemoryImage
    Dim ShowTpic As Integer = 0

    ''' <summary>
    ''' Starts as Nothing, so a search may not have run yet when this is read.
    ''' </summary>
    Dim SearchResults As System.Text.RegularExpressions.MatchCollection = Nothing
    Private CurrentMatch As Match = Nothing

    Dim ResizePic As PictureBox

    Dim txthread As Threading.Thread
    Dim CalculateLengthTask As System.Threading.Tasks.Task

    ''' <summary>
    ''' Text edits and project states have separate stacks, each returning its most recent snapshot
    ''' first.
    ''' </summary>
    Dim UndoT As New Stack(Of EditSnap)
    Dim UndoP As New Stack(Of kbProject)

    Dim _TBmode As Integer = 0

    Public Sub New()
        MyBase.New()

        ' Этот вызов является обязательным для конструктора форм Windows Forms.
        Me.InitializeComponent()

        ' Добавьте все инициализирующие действия после вызова InitializeComponent().

    End Sub

End Class
End Namespace
