' Gives NumericUpDown a custom .NET format string for its display and dims the text when the value
' is zero. Enter, or any text refresh that follows a user edit, goes through Parse. Parse takes
' the first number in the text, accepting either comma or period as decimal separator, and hands
' it to TrySetValue, which clamps it to Minimum and Maximum. UpdateEditText then rewrites the text
' from Value with FormatString. Style builds a signed or unsigned format from DecimalPlaces, so
' DecimalPlaces must already be set when Style is assigned.
Imports System.ComponentModel, System.Text.RegularExpressions, System.Drawing, System.Globalization

Namespace belvinia
Public Class NumericUpDownCustomFormat : Inherits System.Windows.Forms.NumericUpDown

#Region " Fields "

    Private _FormatString As String = ""
    ''' <summary>
    ''' Optional minus, digits, then one optional comma or period with digits. For "+12,5 mm" the
    ''' match is "12,5".
    ''' </summary>
    Private Parser As New Regex("\-?\d+([\.\,]\d+)?")
    Private _fcolorzero As Color = Color.Empty
    Private _fcolor As Color = Color.Empty
#End Region

#Region " Properties "

    Public Property FormatString() As String
        Get
            Return _FormatString
        End Get
        Set(ByVal Value As String)
            If Value <> _FormatString Then
                _FormatString = Value
                UpdateEditText()
            End If
        End Set
    End Property
#End Region

    Protected Overrides Sub OnTextBoxKeyDown(ByVal source As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyData = Keys.Return Then Parse()
        MyBase.OnTextBoxKeyDown(source, e)
    End Sub

    Private Sub Parse()
        ' Cleared first so that the text refresh caused by setting Value does not parse again.
        UserEdit = False
        If Not String.IsNullOrEmpty(Text) Then
            Dim Match As Match = Parser.Match(Text)
            Dim v As Decimal
            ' The comma is turned into a period and parsed with the invariant culture, so both
            ' separators work whatever the current locale is. Text with no number leaves Value as
            ' it is.
            If Match.Success AndAlso Decimal.TryParse(Match.Value.Replace(","c, "."c), NumberStyles.Number, CultureInfo.InvariantCulture, v) Then TrySetValue(v)
        End If
    End Sub


    Private ReadOnly Property fcolor As Color
        Get
            If _fcolor = Color.Empty Then _fcolor = Color.FromKnownColor(KnownColor.WindowText)
            Return _fcolor
        End Get
    End Property

    Private ReadOnly Property fcolorzero As Color
        Get
            ' Computed once from the inverted text color scaled to a quarter. Black text gives
            ' (255-0)*0.25 = 63.75 per channel, which is a dark gray.
            If _fcolorzero = Color.Empty Then _fcolorzero = Color.FromArgb((255 - fcolor.R) * 0.25, (255 - fcolor.G) * 0.25, (255 - fcolor.B) * 0.25)
            Return _fcolorzero
        End Get
    End Property

    Protected Overrides Sub UpdateEditText()
        If UserEdit Then Parse()
        ' An empty FormatString gives Decimal's default formatting.
        Text = Value.ToString(FormatString)
        If Value = 0 Then ForeColor = fcolorzero Else ForeColor = fcolor
    End Sub


    Public WriteOnly Property Style As Integer
        Set(value As Integer)
            ' Value 2 gives a signed format. With DecimalPlaces 2 it is "+0.00;-0.00;+0.00", so
            ' 1.5 shows as "+1.50" and zero as "+0.00". Any value other than 1 or 2 leaves the
            ' format unchanged.
            If value = 2 Then
                'Signed
                If DecimalPlaces = 0 Then
                    FormatString = "+0;-0;+0"
                Else
                    FormatString = String.Format("+0.{0};-0.{0};+0.{0}", StrDup(DecimalPlaces, "0"c))
                End If
            ElseIf value = 1 Then
                'Unsigned
                If DecimalPlaces = 0 Then
                    FormatString = "0"
                Else
                    FormatString = String.Format("0.{0}", StrDup(DecimalPlaces, "0"c))
                End If
            End If
        End Set
    End Property

    
    ''' <summary>
    ''' Returns False when v was out of range, after Value has been clamped to the nearer bound.
    ''' </summary>
    Public Function TrySetValue(ByVal v As Decimal) As Boolean
        If v > Maximum Then
            Value = Maximum
            Return False
        ElseIf v < Minimum Then
            Value = Minimum
            Return False
        Else
            Value = v
            Return True
        End If
    End Function

End Class
End Namespace
