' Flattens the text nodes under an XML node into a list of strings in document order, and writes
' an edited list back into the same nodes. Flat is built on first use and cached. DeFlat walks the
' tree in the same order, so the k-th string replaces the k-th text node, and then clears the
' cache. With SkipLat, text directly inside a lat element, or text without a parent, is left out
' of both walks, which keeps the indices aligned.
Imports System.Xml


Namespace belvinia


Public Class xmlflat
    Public ReadOnly Property Node() As Xml.XmlNode
    Private _Flat As List(Of String)
    Public Property SkipLat As Boolean = True

    Public Sub New(x As XmlNode)
        _Node = x
    End Sub
    Public Sub New(xt As String)
        Dim xx = New XmlDocument()
        xx.LoadXml(xt)
        _Node = xx.DocumentElement
    End Sub

    ReadOnly Property Flat As List(Of String)
        Get
            If _Flat Is Nothing Then
                _Flat = New List(Of String)
                FlatNode(Node, _Flat)
            End If
            Return _Flat
        End Get
    End Property

    ''' <summary>
    ''' The sequence must follow Flat's order and hold at least as many items as there are collected
    ''' text nodes.
    ''' </summary>
    Public Sub DeFlat(elements As IEnumerable(Of String))
        Dim n As Integer = 0
        Dim en = elements.GetEnumerator
        en.Reset()
        DeFlatNode(Node, en)
        _Flat = Nothing
    End Sub

    Private Sub FlatNode(nn As Xml.XmlNode, t As List(Of String))
        Select Case nn.NodeType
            Case XmlNodeType.Text
                ' Only the direct parent is checked, so text inside an element nested within lat
                ' is still collected.
                If SkipLat AndAlso (nn.ParentNode Is Nothing OrElse nn.ParentNode.Name = "lat") Then
                    ' do nothing
                Else
                    t.Add(nn.Value)
                End If
            Case XmlNodeType.Element
                For Each c As XmlNode In nn.ChildNodes
                    FlatNode(c, t)
                Next
        End Select
    End Sub
    Private Sub DeFlatNode(nn As Xml.XmlNode, t As IEnumerator(Of String))
        Select Case nn.NodeType
            Case XmlNodeType.Text
                If SkipLat AndAlso (nn.ParentNode Is Nothing OrElse nn.ParentNode.Name = "lat") Then
                    ' do nothing
                Else
                    t.MoveNext()
                    nn.InnerText = t.Current
                End If
            Case XmlNodeType.Element
                For Each c As XmlNode In nn.ChildNodes
                    DeFlatNode(c, t)
                Next
        End Select
    End Sub

End Class

End Namespace
