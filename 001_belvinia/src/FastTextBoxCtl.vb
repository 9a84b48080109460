Namespace belvinia
''' <summary>
''' Read-only view of a book's text in the import form (its fastest mode): a plain text box
''' without formatting. SelectAbz puts the caret at a position and scrolls it into view;
''' SelectionChanged is raised when the user has moved the selection with mouse or keys.
''' </summary>
Friend Class FastTextBoxCtl
    Inherits UserControl

    Private WithEvents tb As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both, .WordWrap = True, .HideSelection = False, .BorderStyle = BorderStyle.None, .Dock = DockStyle.Fill, .MaxLength = 0}

    Public Event SelectionChanged As EventHandler

    Public Sub New()
        Controls.Add(tb)
    End Sub

    <System.ComponentModel.Browsable(True)>
    Public Overrides Property Text As String
        Get
            Return tb.Text
        End Get
        Set(value As String)
            tb.Text = value
        End Set
    End Property

    Public ReadOnly Property SelectedText As String
        Get
            Return tb.SelectedText
        End Get
    End Property

    Public ReadOnly Property SelectionLength As Integer
        Get
            Return tb.SelectionLength
        End Get
    End Property

    Public Sub SelectAbz(ByVal Position As Integer)
        tb.Select(Math.Max(0, Math.Min(Position, tb.TextLength)), 0)
        tb.ScrollToCaret()
    End Sub

    Protected Overrides Sub OnBackColorChanged(ByVal e As EventArgs)
        MyBase.OnBackColorChanged(e)
        tb.BackColor = BackColor
    End Sub

    Protected Overrides Sub OnFontChanged(ByVal e As EventArgs)
        MyBase.OnFontChanged(e)
        tb.Font = Font
    End Sub

    Private Sub tb_SelectionMoved(ByVal sender As Object, ByVal e As EventArgs) Handles tb.MouseUp, tb.KeyUp
        RaiseEvent SelectionChanged(Me, EventArgs.Empty)
    End Sub
End Class
End Namespace
