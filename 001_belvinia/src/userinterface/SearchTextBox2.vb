' Search box that debounces typing. Each text change restarts a Windows Forms timer and shows the
' clear button only while there is text. When the timer ticks, it stops itself and raises Search
' with the current text. As a result, a burst of typing produces one search after a quiet period
' of Delay milliseconds. Escape clears the box through the clear button's handler. Clearing is
' itself a text change, so a Search with an empty string follows after the delay.
Namespace belvinia.userinterface
Public Class SearchTextBox
    Public Class SearchEventArgs
        Inherits EventArgs

        Private _SearchString As String
        Public Property SearchString() As String
            Get
                Return _SearchString
            End Get
            Set(ByVal value As String)
                _SearchString = value
            End Set
        End Property

        Public Sub New(ByVal Searchstring As String)
            MyBase.New
            Me.SearchString = Searchstring
        End Sub
    End Class
    Public Event Search(ByVal sender As Object, ByVal e As SearchEventArgs)

    Private WithEvents DelayTimer As New Timer() With {.Interval = 500}
    ''' <summary>
    ''' A Windows Forms timer rejects an interval below 1 with ArgumentOutOfRangeException.
    ''' </summary>
    Public Property Delay() As Integer
        Get
            Return DelayTimer.Interval
        End Get
        Set(ByVal value As Integer)
            DelayTimer.Interval = value
        End Set
    End Property

    Private Sub TextBox1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        ' KeyData includes modifier keys, so Shift+Escape does not match and leaves the text as it
        ' is.
        If e.KeyData = Keys.Escape Then
            ClearButton_Click(Me.ClearButton, New EventArgs)
        End If
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress

    End Sub

    Private Sub TextBox1_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.SizeChanged

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

        ' Turning the timer off and on restarts its countdown. Example: typing "abc" with 200 ms
        ' gaps and Delay 500 gives one Search for "abc", 500 ms after the last key.
        DelayTimer.Enabled = False
        DelayTimer.Enabled = True
        ClearButton.Visible = TextBox1.Text.Length > 0

    End Sub


    Private Sub DelayTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DelayTimer.Tick
        ' Stopping first makes each quiet period raise Search only once, not again on every later
        ' interval.
        DelayTimer.Enabled = False
        RaiseEvent Search(Me, New SearchEventArgs(TextBox1.Text))
    End Sub

    Private Sub ClearButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearButton.Click
        TextBox1.Clear()
    End Sub

End Class
End Namespace
