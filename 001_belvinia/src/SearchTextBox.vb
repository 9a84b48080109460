' A TextBox with an embedded clear button and a gray label on its right edge. It raises Search
' once the user stops typing. Each text change restarts DelayTimer, and the tick stops the timer
' and raises Search with the current text, so a burst of keystrokes gives one event. The clear
' button is visible only while there is text. Clicking it empties the text, which in turn
' schedules a Search with an empty string. The same native message, based on the button and label
' widths, is sent in the constructor and again on each resize.
Namespace belvinia
Public Class SearchTextBox : Inherits TextBox

#Region "Clear Button"
    Private WithEvents ClearButton As Button
    Private l As Label
    Sub New()
        MyBase.New()

        ClearButton = New Button
        With ClearButton
            .Text = ""
            .Image = My.Resources.clear_10
            .Padding = New Padding(0)
            .FlatStyle = FlatStyle.Flat
            .FlatAppearance.BorderSize = 0
            .FlatAppearance.MouseDownBackColor = Color.Yellow
            .ImageAlign = ContentAlignment.MiddleCenter
            ' Sized from the control's height when it is constructed. For height 20 the button is
            ' 18x16 at x = Width - 21.
            .Size = New Size(MyBase.Height - 2, MyBase.Height - 4)
            .Location = New Point(MyBase.Width - MyBase.Height - 1, 0)
            .Anchor = AnchorStyles.Top Or AnchorStyles.Right Or AnchorStyles.Bottom
            .Margin = New Padding(0)
            .Cursor = Cursors.Default
            .Visible = False
        End With

        l = New Label
        With l
            .BackColor = MyBase.BackColor
            .ForeColor = Color.Gray
            .Anchor = AnchorStyles.Right
            .AutoSize = False
            .Text = ""
            .TextAlign = ContentAlignment.MiddleRight
            .Size = New Size(MyBase.Height * 2, MyBase.Height - 4)
            ' l.Width already comes from the Size set just above, that is twice the height. For
            ' width 100 and height 20 the label is 40 wide at x = 100-20-3-40 = 37.
            .Location = New Point(MyBase.Width - MyBase.Height - 3 - l.Width, 0)
            .Font = New Font(MyBase.Font, FontStyle.Regular)
        End With

        MyBase.Controls.Add(l)
        MyBase.Controls.Add(ClearButton)
        ' The combined width goes into the high 16 bits of the last argument. For example, 20 + 40
        ' = 60 becomes 60 << 16 = 3,932,160.
        Pinvoke.SendMessage(MyBase.Handle, &HD3, &H2, (ClearButton.Width + l.Width) << 16)
    End Sub

    Private Sub ClearButton_click(sender As System.Object, e As System.EventArgs) Handles ClearButton.Click
        MyBase.Text = ""
    End Sub

    Public Property LabelText As String
        Get
            Return l.Text
        End Get
        Set(value As String)
            l.Text = value
        End Set
    End Property

    Protected Overrides Sub OnResize(e As System.EventArgs)
        MyBase.OnResize(e)
        Pinvoke.SendMessage(MyBase.Handle, &HD3, &H2, (ClearButton.Width + l.Width) << 16)
    End Sub
#End Region

#Region "Delayed Search"
    Private WithEvents DelayTimer As New Timer With {.Interval = 500}
    Public Event Search(ByVal sender As Object, ByVal e As SearchEventArgs)
    Public Class SearchEventArgs : Inherits EventArgs
        Public Property SearchString As String
        Public Sub New(Searchstring As String)
            MyBase.New()
            Me.SearchString = Searchstring
        End Sub
    End Class
    ''' <summary>
    ''' Delay is in milliseconds and takes effect from the next restart of the timer.
    ''' </summary>
    Public Property Delay As Integer
        Get
            Return DelayTimer.Interval
        End Get
        Set(value As Integer)
            DelayTimer.Interval = value
        End Set
    End Property

    Protected Overrides Sub OnTextChanged(e As System.EventArgs)
        MyBase.OnTextChanged(e)
        ' Turning the timer off and on again restarts its countdown from the full interval.
        DelayTimer.Enabled = False
        DelayTimer.Enabled = True
        ClearButton.Visible = Text.Length > 0
    End Sub

    Private Sub DelayTimer_Tick(sender As System.Object, e As System.EventArgs) Handles DelayTimer.Tick
        ' Stopped first so that one pause in typing raises Search only once.
        DelayTimer.Enabled = False
        RaiseEvent Search(Me, New SearchEventArgs(Text))
    End Sub
#End Region

End Class
End Namespace
