' Resolves overlapping tokens in a draft by marking losers invalid. Tokens with length are sorted,
' then each still-valid token is compared with the tokens after it until one starts past its end.
' The higher priority wins; a tie between two dictionary replacements goes to the rule with the
' lower order. Any other tie keeps the token that comes first in sorted order. Cancellation turns
' every later check into a no-op.
Option Strict On
Imports belvinia.TextProcessingExperimental

Namespace belvinia.TextProcessingExperimental
Public Class FilterOverlaps
    Public Shared Sub Filter(ByVal p As Draft)
        Dim vars As New List(Of Token)
        kbLog.Add("Filetering overlaps: sorting (" & vars.Count & " tokens)...", True)
        vars.AddRange(From x As Token In p Where x IsNot Nothing AndAlso x.HasLength)
        ' The early return in the scan relies on this sort placing larger Index values later.
        vars.Sort()
        kbLog.Update("ok")
        kbLog.Add("Filetering overlaps (" & vars.Count & " tokens)...", True)
        Dim check As Action(Of Integer) =
            Sub(i As Integer)
                If p.CancellationToken.IsCancellationRequested Then Return
                If vars(i).IsInvalid Then Return
                For k = i + 1 To vars.Count - 1
                    ' The scan ends once a token starts past the end: with Index 10 and Length 5,
                    ' a token at 16 stops it, while one at 15 is still tested.
                    If vars(k).Index > (vars(i).Index + vars(i).Length) Then Return
                    If vars(i).Overlaps(vars(k)) Then
                        If vars(i).Priority > vars(k).Priority Then
                            vars(k).IsInvalid = True
                        ElseIf vars(i).Priority < vars(k).Priority Then
                            ' Once token i loses, its scan stops; later tokens are compared on
                            ' their own turns.
                            vars(i).IsInvalid = True
                            Return
                        ElseIf vars(i).Type = Token.TokenType.dicreplace And vars(k).Type = Token.TokenType.dicreplace Then
                            If vars(i).Cast.DicReplace.Rule.order <= vars(k).Cast.DicReplace.Rule.order Then
                                vars(k).IsInvalid = True
                            Else
                                vars(i).IsInvalid = True
                                Return
                            End If
                        Else
                            vars(k).IsInvalid = True
                        End If
                    End If
                Next
            End Sub
        For idx = 0 To vars.Count - 1
            check(idx)
        Next
        kbLog.Update("ok")
    End Sub
End Class
End Namespace
