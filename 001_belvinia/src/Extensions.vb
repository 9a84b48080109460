' Extension helpers for WinForms and XML: splitter position as a fraction of the container's span,
' timer restart, dictionary upsert, attribute lookup by one or several names, and conditional
' removal from a table layout. The splitter setter and getter both measure against
' SplitterDistanceMax, so a fraction read by one can be passed back to the other.
Imports System.Runtime.CompilerServices

Namespace belvinia
Module Extensions

#Region "Splitter"
    ''' <summary>
    ''' Для районов, которые нельзя задать абсолютно. Используется для splitter'ов
    ''' </summary>
    <Extension> _
    Public Function SplitterDistanceMax(Sc As SplitContainer) As Integer
        ' если горизонтальное, то по высоте, иначе по ширине
        If Sc.Orientation <> Orientation.Horizontal Then
            Return Sc.Width
        End If
        Return Sc.Height
    End Function
    <Extension> _
    Public Sub SplitterDistanceCoeffSet(Sc As SplitContainer, distance As Single)
        If distance > 1 Then distance = 1
        If distance < 0 Then distance = 0

        ' An exception from assigning SplitterDistance is swallowed, so the old position stays.
        Try
            ' Subtracting half the bar width centres the bar on the fraction, e.g. height 400,
            ' distance 0.5, SplitterWidth 4 gives 198.
            Dim w = CInt(SplitterDistanceMax(Sc) * distance - Sc.SplitterWidth / 2)
            Sc.SplitterDistance = w
        Catch ex As Exception
        End Try
    End Sub
    <Extension> _
    Public Function SplitterDistanceCoeffGet(Sc As SplitContainer) As Single
        Return Sc.SplitterDistance / SplitterDistanceMax(Sc)
    End Function
#End Region

    <Extension> _
    Public Sub Restart(t As System.Windows.Forms.Timer)
        ' Disabling and then enabling starts the interval over.
        t.Enabled = False
        t.Enabled = True
    End Sub
    <Extension> _
    Public Sub AddOrSet(Of K, V)(d As Dictionary(Of K, V), key As K, ByRef value As V)
        If d.ContainsKey(key) Then
            d(key) = value
        Else
            d.Add(key, value)
        End If
    End Sub

    <Extension> _
    Public Function TryGetAttribute(n As System.Xml.XmlAttributeCollection, name$, ByRef a As System.Xml.XmlAttribute) As Boolean
        Dim ta = n(name)
        If ta Is Nothing Then Return False
        a = ta
        Return True
    End Function
    <Extension> _
    Public Function TryGetAttribute(n As System.Xml.XmlAttributeCollection, names() As String, ByRef a As System.Xml.XmlAttribute) As Boolean
        ' Names are tried in array order and the first match wins; on failure, a is left
        ' unchanged.
        For Each name In names
            If String.IsNullOrEmpty(name) Then Continue For
            Dim ta = n(name)
            If Not ta Is Nothing Then
                a = ta
                Return True
            End If
        Next
        Return False
    End Function

    <Extension> _
    Public Sub TryRemove(tab As TableLayoutControlCollection, c As Control)
        If tab.Contains(c) Then tab.Remove(c)
    End Sub
End Module

End Namespace
