''' <summary>
''' Book project metadata plus its ordered list of named text blocks.
''' </summary>
Public Class kbProject
    Public Property Title As String
    Public Property Author As String
    Public Property Sequence As String
    Public Property SequenceIndex As Integer
    Public Property Blocks As List(Of kbBlock)

End Class
