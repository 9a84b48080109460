' Holds per-word statistics from a text analysis and sorts them for a list view. Each word owns a
' ListViewItem built on first read of li and refreshed on every later read, with Tag pointing back
' to the word; wordcomparer orders words by a chosen key and direction.
Namespace belvinia.TextProcessing.WordAnalyse
Friend Class word
    Public kr As String
    Public wordcount As Integer
    Public isName As Boolean
    Public isNameCount As Integer
    Public Index As UInteger
    Public fIndex As Integer
    Public Property DicResult As String
    Public Visible As TriState = TriState.Unknown
    ''' <summary>
    ''' The text last analysed and the start of each occurrence of the word in it (frmDicAnContext
    ''' shows them); kx is the form that is highlighted there.
    ''' </summary>
    Public Text As String
    Public Indices As New List(Of Integer)
    Public ReadOnly Property kx As String
        Get
            Return kr
        End Get
    End Property

    Private _DicState As TriState = TriState.Unknown

    Public Property DicState As TriState
        Get
            Return _DicState
        End Get
        Set(value As TriState)
            _DicState = value
        End Set
    End Property

    Private _li As ListViewItem
    Public ReadOnly Property li As ListViewItem
        Get
            ' Refreshing on each read keeps the row's text, count and colour in step with the
            ' fields.
            UpdateLi()
            Return _li
        End Get
    End Property
    Public Sub UpdateLi()
        If _li Is Nothing Then
            _li = New ListViewItem(kr)
            _li.SubItems.Add(wordcount)
            _li.Tag = Me
        Else
            _li.Text = kr
            _li.SubItems(1).Text = wordcount
        End If
        ' Dictionary hits use the configured highlight colour with the lookup result as tooltip;
        ' other words revert to the window text colour.
        If Me.DicState = TriState.True Then
            _li.ForeColor = SettingsContainer.Settings.DicAn.HlColor
            _li.ToolTipText = DicResult
        Else
            _li.ToolTipText = kr
            _li.ForeColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.WindowText)
        End If
    End Sub
End Class

Friend Class wordcomparer
    Implements IComparer(Of word)

    ''' <summary>
    ''' sortKey 0 compares text, 1 count, 2 the name flag, and other values all three in turn;
    ''' sortOrder 0, the default, negates the result so the order is descending.
    ''' </summary>
    Friend sortKey As Integer = 1
    Friend sortOrder As Integer = 0

    Public Function Compare(ByVal x As word, ByVal y As word) As Integer _
       Implements IComparer(Of word).Compare
        Dim ret As Integer
        If x Is Nothing Then Return -1
        If y Is Nothing Then Return 1
        Select Case sortKey
            Case 0 ' alphabetical order
                ret = x.kr.CompareTo(y.kr)
            Case 1 ' Number Order
                If x.wordcount = y.wordcount Then
                    ' Ties compare the texts in reverse, so after the default negation counts 5
                    ' and 3 put 5 first, and two words with count 3 list A before B.
                    ret = y.kr.CompareTo(x.kr)
                Else
                    ret = x.wordcount.CompareTo(y.wordcount)
                End If
            Case 2 ' Name Order
                ret = x.isName.CompareTo(y.isName)
            Case Else
                ret = x.kr.CompareTo(y.kr)
                If ret = 0 Then ret = x.wordcount.CompareTo(y.wordcount)
                If ret = 0 Then ret = x.isName.CompareTo(y.isName)
        End Select
        If sortOrder = 0 Then ret = ret * -1
        Return ret
    End Function 'Compare
End Class
End Namespace
