' A NumericUpDown that shows its value through a .NET custom numeric format string and dims the
' text when the value is zero. Typed text is read on Enter, or when the edit text refreshes after
' a user edit. The first number-like substring is taken, with comma or dot as the separator, and
' clamped to Minimum/Maximum. UpdateStyle builds the format string from a decimal-place count and
' a style code.
Imports System.Globalization
Imports System.Text.RegularExpressions
Namespace belvinia.userinterface
Public Class NumericUpDownCustomFormat
    Inherits NumericUpDown

    Dim _FormatString As String = ""

    ''' <summary>
    ''' Optional minus, digits, optional separator and digits: "Total: -12,5 kg" yields "-12,5".
    ''' </summary>
    Dim Parser As New Regex("\-?\d+([\.\,]\d+)?")

    Public Sub New(ByVal FormatString As String)
        Me._FormatString = FormatString
    End Sub

    Public Sub New()

    End Sub

    Public Property FormatString() As String
        Get
            Return Me._FormatString
        End Get
        Set(ByVal Value As String)
            If Value <> Me._FormatString Then
                Me._FormatString = Value
                Me.UpdateEditText()
            End If
        End Set
    End Property

    Protected Overrides Sub OnTextBoxKeyDown(source As Object, e As System.Windows.Forms.KeyEventArgs)
        If e.KeyData = Keys.Enter Then
            Parse()
        End If
        MyBase.OnTextBoxKeyDown(source, e)
    End Sub

    Private Sub Parse()
        ' Cleared first so the UpdateEditText that assigning Value triggers does not parse again.
        Me.UserEdit = False
        If Not String.IsNullOrEmpty(Text) Then
            Dim m = Parser.Match(Text)
            Dim d As Decimal
            If m.Success Then
                ' Comma becomes dot under the invariant culture, so "-12,5" gives -12.5 in any
                ' locale.
                If Decimal.TryParse(m.Value.Replace(",", "."), NumberStyles.Number, CultureInfo.InvariantCulture, d) Then
                    TrySetValue(d)
                End If
            End If
        End If
    End Sub

    Dim _fcolorzero As Color = Nothing
    Dim _fcolor As Color = Nothing

    Private ReadOnly Property fcolor As Color
        Get
            ' Comparing with Nothing tests for the empty default Color, so the value is computed
            ' once on first use.
            If _fcolor = Nothing Then
                _fcolor = Color.FromKnownColor(KnownColor.WindowText)
            End If
            Return _fcolor
        End Get
    End Property

    Private ReadOnly Property fcolorzero As Color
        Get
            If _fcolorzero = Nothing Then
                ' A quarter of each inverted channel: black text (0,0,0) gives CInt(63.75) = 64
                ' per channel, a dark grey.
                _fcolorzero = Color.FromArgb(CInt((255 - fcolor.R) * 0.25), CInt((255 - fcolor.G) * 0.25), CInt((255 - fcolor.B) * 0.25))
            End If
            Return _fcolorzero
        End Get
    End Property

    Protected Overrides Sub UpdateEditText()
        If UserEdit Then
            Parse()
        End If

        ' An empty format string falls back to the default Decimal formatting.
        Me.Text = Value.ToString(FormatString)
        Me.ForeColor = If(Me.Value = 0, fcolorzero, fcolor)
    End Sub

    Friend Sub UpdateStyle(ByVal decimalplaces As Integer, ByVal style As Integer)
        ' Style 2 always shows a sign: 2 places gives "+0.00;-0.00;+0.00", so zero shows as
        ' "+0.00". Other styles keep the current format but still set DecimalPlaces.
        If style = 2 Then
            If decimalplaces = 0 Then
                Me.FormatString = "+0;-0;+0"
            Else
                Me.FormatString = String.Format("+0.{0};-0.{0};+0.{0}", StrDup(decimalplaces, "0"c))
            End If
        ElseIf style = 1 Then
            If decimalplaces = 0 Then
                Me.FormatString = "0"
            Else
                Me.FormatString = String.Format("0.{0}", StrDup(decimalplaces, "0"c))
            End If
        End If
        Me.DecimalPlaces = decimalplaces
    End Sub

    Public Sub New(ByVal decimalplaces As Integer, ByVal style As Integer)
        UpdateStyle(decimalplaces, style)
    End Sub

    Public Overloads Function TrySetValue(ByVal v As Decimal) As Boolean
        ' Out-of-range input is clamped to the nearest bound and reported as False.
        If v > Me.Maximum Then
            Me.Value = Me.Maximum
            Return False
        End If

        If v < Me.Minimum Then
            Me.Value = Me.Minimum
            Return False
        End If

        Value = v
        Return True
    End Function

End Class
End Namespace
