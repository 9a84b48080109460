Namespace belvinia
Partial Friend Class frmOptions
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' What statistics are kept, as in Settings.Stats: 1 the totals (statCommon), 2 the history of
    ''' written projects (statHistory), 3 both, 0 neither. frmStats sets it when its switches
    ''' change while this window is open.
    ''' </summary>
    Friend Property Stats As Integer
        Get
            Return If(statCommon.Checked, 1, 0) Or If(statHistory.Checked, 2, 0)
        End Get
        Set(ByVal value As Integer)
            statCommon.Checked = (value And 1) = 1
            statHistory.Checked = (value And 2) = 2
            If Settings IsNot Nothing Then Settings.Stats = value
        End Set
    End Property

End Class
End Namespace
