Imports System.Text.RegularExpressions

Namespace belvinia
''' <summary>
''' Settings of SoX's reverb effect. Parameters is the effect's command line, " reverb [-w]
''' reverberance HF-damping room-scale stereo-depth pre-delay wet-gain", or a single space while
''' the effect is off, as soxEQcontrol does it.
''' </summary>
Friend Class soxReverbControl
    Public Event ParametersChanged As EventHandler
    Private loading As Boolean

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        EnableValues()
    End Sub

    Private ReadOnly Property Values As NumericUpDown()
        Get
            Return {nReverberance, nHFDamping, nRoomScale, nStereoDepth, nPreDelay, nWetGain}
        End Get
    End Property

    Public Property pEnabled As Boolean
        Get
            Return cEnabled.Checked
        End Get
        Set(value As Boolean)
            cEnabled.Checked = value
        End Set
    End Property

    Public Property Parameters As String
        Get
            If Not cEnabled.Checked Then Return " "
            Dim sb As New System.Text.StringBuilder(" reverb")
            If cWetOnly.Checked Then sb.Append(" -w")
            For Each n As NumericUpDown In Values
                sb.Append(" ")
                sb.Append(CInt(n.Value))
            Next
            Return sb.ToString
        End Get
        Set(value As String)
            ' Blank input only turns the effect off; the values are kept.
            Dim m As Match = Regex.Match(If(value, ""), "reverb((?: -w| --wet-only)?)((?: -?\d+(?:\.\d+)?)*)")
            loading = True
            If m.Success Then
                cWetOnly.Checked = m.Groups(1).Length > 0
                Dim nums() As String = m.Groups(2).Value.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
                ' Missing values are SoX's defaults.
                Dim defaults() As Decimal = {50, 50, 100, 100, 0, 0}
                For i As Integer = 0 To Values.Length - 1
                    Dim v As Decimal = defaults(i)
                    If i < nums.Length Then v = Decimal.Parse(nums(i), Globalization.CultureInfo.InvariantCulture)
                    Values(i).Value = Math.Max(Values(i).Minimum, Math.Min(Values(i).Maximum, v))
                Next
            End If
            cEnabled.Checked = m.Success
            loading = False
            EnableValues()
            RaiseEvent ParametersChanged(Me, New EventArgs)
        End Set
    End Property

    Private Sub EnableValues()
        For Each c As Control In GroupBox1.Controls
            c.Enabled = cEnabled.Checked
        Next
    End Sub

    Private Sub cEnabled_CheckedChanged(sender As Object, e As EventArgs) Handles cEnabled.CheckedChanged
        EnableValues()
        If Not loading Then RaiseEvent ParametersChanged(Me, New EventArgs)
    End Sub

    Private Sub Value_Changed(sender As Object, e As EventArgs) Handles nReverberance.ValueChanged, nHFDamping.ValueChanged, nRoomScale.ValueChanged, nStereoDepth.ValueChanged, nPreDelay.ValueChanged, nWetGain.ValueChanged, cWetOnly.CheckedChanged
        If Not loading AndAlso cEnabled.Checked Then RaiseEvent ParametersChanged(Me, New EventArgs)
    End Sub
End Class
End Namespace
