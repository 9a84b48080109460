' Splits a token prompt into paragraphs at newline tokens and renders each one twice: as a TTS
' string and as a display string, the latter concatenated into Text. Setting Prompt rebuilds
' everything through Update. DisplayIndex and DisplayLength locate each paragraph within Text, and
' CurrentIndex is kept inside the paragraph list.
Imports belvinia.TextProcessing

Namespace belvinia
Class kbParagraphSpeaker

    Friend Property TTSLayout As TextProcessing.LayoutConverter
    Friend Property DisplayLayout As LayoutConverterPlainText

    Private _prompt As Prompt
    Friend Property Prompt As Prompt
        Get
            Return Me._prompt
        End Get
        Set(value As Prompt)
            Me._prompt = value
            Me.Update()
        End Set
    End Property

    Friend Class Paragraph
        Friend Prompt As New Prompt
        'TTS-строка со служебными символами, которые в показе отображаться только оформлением (наклон, жирные слова и пр.)
        Friend TTSstring As String
        'Строка, которая будет отображаться в строках типа RichTextBox
        Friend DisplayString As String
        Friend DisplayIndex As Integer
        Friend DisplayLength As Integer
    End Class
    Friend Paragraphs As New List(Of Paragraph)
    Private _CurrentIndex As Integer = 0
    Friend Property CurrentIndex As Integer
        Get
            Return _CurrentIndex
        End Get
        Set(value As Integer)
            If value < 0 Then
                _CurrentIndex = 0
            ElseIf value >= Paragraphs.Count Then
                _CurrentIndex = Paragraphs.Count - 1
            Else
                _CurrentIndex = value
            End If
        End Set
    End Property

    Friend ReadOnly Property CurrentParagraph As Paragraph
        Get
            Return Me.Paragraphs(Me.CurrentIndex)
        End Get
    End Property

    Friend ReadOnly Property ParagraphCount() As Integer
        Get
            Return Me.Paragraphs.Count
        End Get
    End Property

    ''' <summary>
    ''' Changing HideLayout or HideEmph does not rebuild anything; Update must be called again for
    ''' the display strings to follow.
    ''' </summary>
    Friend Property HideLayout As Boolean = True
    Friend Property HideEmph As Boolean = True

    Friend Sub Update()
        If Me.Prompt Is Nothing Then Return

        Me.Paragraphs.Clear()
        Dim par As New Paragraph
        For Each promptToken In Me.Prompt
            ' The newline token goes into the new paragraph, not the finished one: A, newline, B
            ' yields [A] and [newline, B], and a leading newline adds no empty paragraph.
            If promptToken.Type = Token.TokenType.newline Then
                If par.Prompt.Count > 0 Then
                    Me.Paragraphs.Add(par)
                End If
                par = New Paragraph
            End If
            par.Prompt.Add(promptToken)
        Next
        If par.Prompt.Count > 0 Then
            Me.Paragraphs.Add(par)
        End If

        ' Clamp the index again to the new paragraph list.
        Me.CurrentIndex = Me.CurrentIndex
        Dim DisplayBuilder As New System.Text.StringBuilder
        ' DisplayLayout is always touched here, so both converters must be set before Update runs,
        ' even when HideLayout is False.
        Me.DisplayLayout.HideEmph = Me.HideEmph
        Dim currentLayoutConverter As LayoutConverter
        If Me.HideLayout Then
            currentLayoutConverter = DisplayLayout
        Else
            currentLayoutConverter = TTSLayout
        End If
        For Each par In Me.Paragraphs
            ' The TTS string is always built with TTSLayout; only the display string depends on
            ' HideLayout.
            par.TTSstring = Me.TTSLayout.Convert(par.Prompt, 0)
            par.DisplayString = currentLayoutConverter.Convert(par.Prompt, 0)
            ' Offsets are running totals, so display strings of lengths 2 and 3 get DisplayIndex 0
            ' and 2.
            par.DisplayIndex = DisplayBuilder.Length
            par.DisplayLength = par.DisplayString.Length
            DisplayBuilder.Append(par.DisplayString)
        Next
        Me._Text = DisplayBuilder.ToString
    End Sub

    Private _Text As String
    Friend ReadOnly Property Text As String
        Get
            Return Me._Text
        End Get
    End Property
End Class
End Namespace
