' Orders word objects for sorting. sortKey picks the field compared: 0 compares cp, 1 (the
' default) compares wordcount, and 2 compares isName. Any other key compares cp, then wordcount,
' then isName as tie-breakers. sortOrder 0, the default, negates the result for descending order,
' and any other value keeps ascending order.
Namespace belvinia.TextProcessingExperimental.WordAnalyse

    Friend Class wordcomparer
        Implements IComparer(Of word)

        Friend sortKey As Integer = 1
        Friend sortOrder As Integer = 0

        Public Function Compare(x As word, y As word) As Integer _
            Implements IComparer(Of word).Compare


            Dim result As Integer

            Select Case sortKey

                Case 0
                    result = x.cp.CompareTo(y.cp)
                Case 1
                    result = x.wordcount.CompareTo(y.wordcount)
                Case 2
                    result = x.isName.CompareTo(y.isName)

                Case Else
                    result = x.cp.CompareTo(y.cp)
                    ' If the values are equal, try with the word count.
                    '
                    If (result = 0) Then
                        result = x.wordcount.CompareTo(y.wordcount)
                    End If

                    ' If the values are equal, try with the name flag.
                    '
                    If (result = 0) Then
                        result = x.isName.CompareTo(y.isName)
                    End If


            End Select

            ' With the defaults, a smaller wordcount gives a negative result that becomes
            ' positive, so the word with more words sorts first.
            If (sortOrder = 0) Then
                result = result * -1
            End If

            Return result


        End Function 'Compare

    End Class  'wordcomparer

End Namespace
