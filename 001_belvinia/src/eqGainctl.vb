' Holds the settings of one equalizer band: gain in g, frequency in nFreq and Q in nQ, each
' mirrored in a formatted label. Every value change refreshes its label and raises
' EQParameterChanged. Clicking or double-clicking the control toggles its width between pp's width
' and a compact width, and SizeChanged then shows or hides pp and the compact labels. Frequencies
' above eqMaxFreq are drawn in red.
Namespace belvinia
Friend Class eqGainctl
    Private _eqMaxFreq As Integer
    ''' <summary>
    ''' The setter recolours the frequency at once, because nFreq_ValueChanged only checks the limit
    ''' when the frequency itself changes.
    ''' </summary>
    Public Property eqMaxFreq As Integer
        Get
            Return _eqMaxFreq
        End Get
        Set(ByVal value As Integer)
            _eqMaxFreq = value
            If nFreq.Value > _eqMaxFreq Then
                lHZ.ForeColor = Color.Red
                nFreq.ForeColor = Color.Red
            Else
                lHZ.ForeColor = Color.FromKnownColor(KnownColor.WindowText)
                nFreq.ForeColor = Color.FromKnownColor(KnownColor.WindowText)
            End If
        End Set
    End Property
    Public Event WidthChanged As EventHandler
    Public Property Label() As String
        Get
            Return lID.Text
        End Get
        Set(ByVal value As String)
            lID.Text = value
        End Set
    End Property
    Public Property eqGain() As Integer
        Get
            Return g.Value
        End Get
        Set(ByVal value As Integer)
            g.Value = value
        End Set
    End Property
    Public Property eqFrequency() As Integer
        Get
            Return nFreq.Value
        End Get
        Set(ByVal value As Integer)
            nFreq.Value = value
        End Set
    End Property
    Public Property eqQfactor() As Decimal
        Get
            Return nQ.Value
        End Get
        Set(ByVal value As Decimal)
            nQ.Value = value
        End Set
    End Property
    ''' <summary>
    ''' Setting Width fires SizeChanged, which switches the visible parts. WidthChanged is raised
    ''' afterwards, so listeners see the new width.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DoubleClick, Button1.Click, Label2.DoubleClick, lQ.DoubleClick, lHZ.DoubleClick, Label1.DoubleClick
        If pp.Visible Then
            ' Collapse to the larger of g's width and MinimumSize.Width, so the control never
            ' shrinks below its minimum.
            Width = Math.Max(g.Width, MinimumSize.Width)
        Else
            Width = pp.Width
        End If
        RaiseEvent WidthChanged(Me, New EventArgs)
    End Sub
    Public Event EQParameterChanged As EventHandler
    Private Sub nFreq_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nFreq.ValueChanged
        Dim val As Integer = nFreq.Value
        ' For example, 800 gives "800Hz", and 2500 / 1000 = 2.5 gives "2.5kHz". Replacing the
        ' comma keeps the dot as the decimal separator in any culture.
        If val < 1000 Then
            lHZ.Text = val & "Hz"
        Else
            lHZ.Text = (val / 1000).ToString("0.0").Replace(",", ".") & "kHz"
        End If
        If nFreq.Value > eqMaxFreq Then
            lHZ.ForeColor = Color.Red
            nFreq.ForeColor = Color.Red
        Else
            lHZ.ForeColor = Color.FromKnownColor(KnownColor.WindowText)
            nFreq.ForeColor = Color.FromKnownColor(KnownColor.WindowText)
        End If
        RaiseEvent EQParameterChanged(Me, New EventArgs)
    End Sub

    Private Sub nQ_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nQ.ValueChanged
        ' For example, 1.5 is shown as "q1.500".
        lQ.Text = "q" & nQ.Value.ToString("0.000").Replace(",", ".")
        RaiseEvent EQParameterChanged(Me, New EventArgs)
    End Sub

    Private Sub g_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles g.ValueChanged
        ' Only positive gains get an explicit plus sign. For example, 3 gives "+3 dB", while 0
        ' gives "0 dB" and -3 gives "-3 dB".
        If g.Value > 0 Then
            lDB.Text = "+" & g.Value & " dB"
        Else
            lDB.Text = g.Value & " dB"
        End If
        RaiseEvent EQParameterChanged(Me, New EventArgs)
    End Sub

    Private Sub lDB_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lDB.DoubleClick
        ' Setting g.Value lets g_ValueChanged refresh lDB and notify listeners.
        g.Value = 0
    End Sub

    Private Sub eqGainctl_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        ' A width of at least pp's width counts as expanded. In that state pp is shown and lHZ and
        ' lQ are hidden.
        If Width >= pp.Width Then
            pp.Visible = True
            lHZ.Visible = False
            lQ.Visible = False
            Button1.Text = "->| |<-"
        Else
            pp.Visible = False
            lHZ.Visible = True
            lQ.Visible = True
            Button1.Text = "|<-->|"
        End If
    End Sub

End Class
End Namespace
