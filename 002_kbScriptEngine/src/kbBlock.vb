''' <summary>
''' A named piece of text; Name and Text stay Nothing with the empty constructor.
''' </summary>
Public Class kbBlock
    Public Property Text As String
    Public Property Name As String

    Public Sub New()
    End Sub

    Public Sub New(ByVal Name As String, ByVal Text As String)
        Me.Name = Name
        Me.Text = Text
    End Sub
End Class
