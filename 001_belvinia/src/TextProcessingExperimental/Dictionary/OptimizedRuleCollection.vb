' Maps a rule's pattern text to the rule, comparing keys under the current culture and optionally
' ignoring case. Add keeps the first rule for a key and only counts later ones, and enumerating
' the collection as IEnumerable(Of Rule) yields the rules instead of key-value pairs.
Imports System.Globalization

Namespace belvinia.TextProcessingExperimental.Dictionary
    Public Class OptimizedRuleCollection
        Inherits Dictionary(Of String, Rule)
        Implements IEnumerable(Of Rule)


        Private DupCount As Integer
        ReadOnly Property DuplicatesCount As Integer
            Get
                Return DupCount
            End Get
        End Property


        Public Sub New(IgnoreCase As Boolean)
            MyBase.New(StringComparer.Create(CultureInfo.CurrentCulture, IgnoreCase))
        End Sub

        ''' <summary>
        ''' Overloads hides the base Add, so only calls made through this type get the duplicate
        ''' count instead of an exception.
        ''' </summary>
        Public Overloads Sub [Add](Key As String, Value As Rule)
            If ContainsKey(Key) Then
                DupCount += 1
                Exit Sub
            End If
            MyBase.Add(Key, Value)
        End Sub

        Public Overloads Sub Clear()
            DupCount = 0
            MyBase.Clear()
        End Sub

        Public Overloads Function GetEnumerator() As IEnumerator(Of Rule) Implements IEnumerable(Of Rule).GetEnumerator
            Return Values.GetEnumerator
        End Function


    End Class
End Namespace
