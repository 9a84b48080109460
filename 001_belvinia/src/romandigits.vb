' RepRoman scans text for whole words shaped like uppercase Roman numerals and replaces each with
' its decimal value from romantoint. romantoint walks a descending symbol table greedily and
' treats a leading parenthesised group as thousands. Any exception during conversion returns the
' input unchanged.
Imports SevenZip
Imports System.Text
Imports System.Runtime.CompilerServices
Imports System.Collections.Concurrent
Imports belvinia
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Linq
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports System.Text.RegularExpressions
Imports belvinia.Progress


Namespace belvinia
Module romandigits

    Public Function RepRoman(InputText As String) As String
        ' Every part of the pattern is optional, so it also yields empty matches at word
        ' boundaries. These convert to an empty string and leave the text as it was.
        Dim rx = Regex.Matches(InputText, "\bM{0,4}(CM|CD|D?C{0,3})(XC|XL|L?X{0,3})(IX|IV|V?I{0,3})\b")
        Dim sb As New StringBuilder
        Dim pos As UInteger = 0
        For Each m As Match In rx
            sb.Append(InputText.Substring(pos, m.Index - pos))
            sb.Append(romantoint(m.Value))
            pos = m.Index + m.Length
        Next
        sb.Append(InputText.Substring(pos))
        Return sb.ToString
    End Function

    Function romantoint(tomoderninput As String) As String
        If String.IsNullOrEmpty(tomoderninput) Then Return ""
        Dim Letters As String()
        Dim Parts As Integer()
        Dim repVal As String

        Dim ri As String = tomoderninput.ToUpper
        Dim ndx As Double
        Dim rint As Long
        Letters = New String() {"M", "CM", "D", "CD", "C", "XC", "L", "XL", "X", "IX", "V", "IV", "I"}

        Parts = New Integer() {1000, 900, 500, 400, 100, 90, 50, 40, 10, 9, 5, 4, 1}
        Try
            ndx = 0
            ' A parenthesised prefix counts as thousands. For (X)V, targ becomes X and adds 10000,
            ' ri reduces to V, and the recursive call adds 5, giving 10005. Without a closing
            ' bracket, IndexOf returns -1, Substring throws, and the input comes back unchanged.
            If ri.Substring(0, 1) = "(" Then
                Dim targ As String = ri.Substring(1, ri.Length - 1)
                Dim indx As Short = targ.IndexOf(")")
                targ = targ.Substring(0, indx)
                ri = ri.Replace(targ & ")", "")
                ri = ri.Replace("(", "")
                While ndx < 13
                    If targ.Length < Letters(ndx).Length Then
                    Else
                        If targ.Substring(0, Letters(ndx).Length) = Letters(ndx) Then
                            rint = rint + (Parts(ndx) * 1000)
                            targ = targ.Substring(Letters(ndx).Length)
                            If targ = "" Then Exit While
                            ' Stepping back one cancels the increment below, so the same symbol is
                            ' tried again; MMX therefore takes M twice.
                            ndx -= 1
                        End If
                    End If
                    ndx += 1
                End While
                ' If the recursive call hits an error, it returns its own input text. CLng then
                ' throws, and this call falls back to the whole original input.
                If ri <> "" Then rint += CLng(romantoint(ri))
                repVal = rint
            Else
                ndx = 0
                While ndx < 13
                    ' Symbols longer than the remaining text are skipped. For XIV, X gives 10,
                    ' then IX and V fail, and IV brings the total to 14.
                    If ri.Length < Letters(ndx).Length Then
                    Else
                        If ri.Substring(0, Letters(ndx).Length) = Letters(ndx) Then
                            rint = rint + Parts(ndx)
                            ri = ri.Substring(Letters(ndx).Length)
                            If ri = "" Then Exit While
                            ndx -= 1
                        End If
                    End If
                    ndx += 1
                End While
                repVal = rint
            End If
        Catch ex As Exception
            repVal = tomoderninput
        End Try
        Return repVal
    End Function

End Module
End Namespace
