Namespace belvinia
''' <summary>
''' A menu item that acts as a radio button: a click checks it, and checking it unchecks the other
''' items of this type in the same menu. Clicking a checked item keeps it checked.
''' </summary>
Friend Class ToolStripRadioButtonMenuItem
    Inherits ToolStripMenuItem

    Public Sub New()
        MyBase.New()
        CheckOnClick = True
    End Sub

    Protected Overrides Sub OnCheckedChanged(ByVal e As EventArgs)
        MyBase.OnCheckedChanged(e)
        If Not Checked OrElse Owner Is Nothing Then Return
        For Each item As ToolStripItem In Owner.Items
            Dim rb = TryCast(item, ToolStripRadioButtonMenuItem)
            If rb IsNot Nothing AndAlso rb IsNot Me AndAlso rb.Checked Then rb.Checked = False
        Next
    End Sub

    Protected Overrides Sub OnClick(ByVal e As EventArgs)
        If Checked Then
            ' CheckOnClick would uncheck it; a radio item stays checked.
            CheckOnClick = False
            MyBase.OnClick(e)
            CheckOnClick = True
        Else
            MyBase.OnClick(e)
        End If
    End Sub
End Class
End Namespace
