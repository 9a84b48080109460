' Lets a set of Windows Forms controls accept dragged files and reports the usable ones through
' the FilesDropped event. Callers fill DropConrols and set FileTypes before calling Register,
' which hooks each control's drag events. FileTypes builds one case-insensitive regex that both
' handlers share through IsExt.
Imports System.Text.RegularExpressions

Namespace belvinia
Friend Class FileDropHandler
    Public DropConrols As New List(Of Control)
    Private _FileTypes As String()
    ''' <summary>
    ''' Handlers are added each time this runs, so calling it twice raises FilesDropped twice per
    ''' drop.
    ''' </summary>
    Public Sub Register()
        For Each c As Control In DropConrols
            c.AllowDrop = True
            AddHandler c.DragEnter, AddressOf c_DragEnter
            AddHandler c.DragDrop, AddressOf c_DragDrop
        Next c
    End Sub

    Public Property FileTypes As String()
        Get
            Return _FileTypes
        End Get
        Set(value As String())
            _FileTypes = value
            ' An empty array clears the regex, and IsExt then accepts every name.
            If value.Length = 0 Then
                fR = Nothing
            Else
                Dim sb = New System.Text.StringBuilder()
                ' Each extension is inserted as regex text, so {"txt","csv"} yields \.txt$|\.csv$.
                For Each ext In value
                    If sb.Length > 0 Then sb.Append("|")
                    sb.Append("\.")
                    sb.Append(ext)
                    sb.Append("$")
                Next
                fR = New Regex(sb.ToString(), RegexOptions.IgnoreCase)
            End If
        End Set
    End Property
    Private fR As Regex

    Private Function IsExt(ByVal f As String) As Boolean
        If FileTypes.Length = 0 Then Return True
        Return fR.IsMatch(f)
    End Function

    Public Event FilesDropped As FilesDroppedEventHandler
    Public Delegate Sub FilesDroppedEventHandler(sender As Object, e As FilesDroppedEventArgs)
    Public Class FilesDroppedEventArgs
        Inherits EventArgs
        Public Property Filenames As IList(Of String)
        Public Sub New(ByVal Filenames As IList(Of String))
            Me.Filenames = Filenames
        End Sub
    End Class

    ''' <summary>
    ''' Keeps only names that match an extension and exist as files, so folders are dropped too; the
    ''' event is skipped when none remain.
    ''' </summary>
    Private Sub c_DragDrop(sender As Object, e As DragEventArgs)
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then

            Dim filenames = DirectCast(e.Data.GetData(DataFormats.FileDrop), String())
            Dim fs = New List(Of String)
            For Each fn As String In filenames
                If IsExt(fn) AndAlso IO.File.Exists(fn) Then
                    fs.Add(fn)
                End If
            Next fn
            If fs.Count > 0 Then
                ' The event's sender is the control that received the drop, not this handler.
                RaiseEvent FilesDropped(sender, New FilesDroppedEventArgs(fs))
            End If

        End If
    End Sub

    Private Sub c_DragEnter(sender As Object, e As DragEventArgs)
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            If FileTypes.Length = 0 Then
                e.Effect = DragDropEffects.Copy
            Else
                Dim filenames = DirectCast(e.Data.GetData(DataFormats.FileDrop), String())
                ' The cursor shows Copy if at least one name matches; the non-matching names are
                ' filtered out later at drop time.
                For Each fn As String In filenames
                    If IsExt(fn) Then
                        e.Effect = DragDropEffects.Copy
                        Return
                    End If
                Next fn
                e.Effect = DragDropEffects.None
            End If
        Else
            e.Effect = DragDropEffects.None

        End If
    End Sub

End Class
End Namespace
