' Reads AAC encoder switches from a space-separated string into flag/value pairs, then rebuilds a
' normalized switch string from them. parse fills lkeys and getstring reads it back. A later parse
' keeps earlier flags unless a new switch turns them off. In -br/-cbr/-q, and in -lc/-he/-hev2,
' the last accepted switch wins.
Namespace belvinia
Class AacParam
    Friend Structure lkeys_s
        Dim br, cbr, q, ignorelength, lc, he, hev2 As cmdKey_s
    End Structure
    Friend Structure cmdKey_s
        Dim Enabled As Boolean
        Dim Value As String
    End Structure
    Friend lkeys As lkeys_s
    Friend Sub parse(ByVal s As String)
        ' Splits on single spaces, so repeated spaces give empty tokens that match no case.
        Dim ss() As String = Split(s, " ")
        For i As Long = 0 To ss.Length - 1
            ' If a value switch is the last token, ss(i + 1) is out of range; the exception is
            ' swallowed and that switch is dropped.
            Try
                Select Case ss(i)
                    Case "-br"
                        ' Val gives 0 for text, so "-br abc" fails here while "-q abc" passes. A
                        ' rejected value is not consumed and is scanned as the next token.
                        If Val(ss(i + 1)) > 8000 And Val(ss(i + 1)) < 425000 Then
                            lkeys.br.Enabled = True
                            lkeys.br.Value = ss(i + 1)
                            ' Skips the value token. "-br 128000 -q 0.5" sets br, then q clears
                            ' it.
                            i += 1
                            lkeys.cbr.Enabled = False
                            lkeys.q.Enabled = False
                        End If
                    Case "-q"
                        If Val(ss(i + 1)) >= 0 And Val(ss(i + 1)) <= 1 Then
                            lkeys.q.Enabled = True
                            lkeys.q.Value = ss(i + 1)
                            i += 1
                            lkeys.br.Enabled = False
                            lkeys.cbr.Enabled = False
                        End If
                    Case "-cbr"
                        If Val(ss(i + 1)) >= 0 And Val(ss(i + 1)) <= 9 Then
                            lkeys.cbr.Enabled = True
                            lkeys.cbr.Value = ss(i + 1)
                            i += 1
                            lkeys.br.Enabled = False
                            lkeys.q.Enabled = False
                        End If
                    Case "-lc"
                        lkeys.lc.Enabled = True
                        lkeys.he.Enabled = False
                        lkeys.hev2.Enabled = False
                    Case "-he"
                        lkeys.he.Enabled = True
                        lkeys.lc.Enabled = False
                        lkeys.hev2.Enabled = False
                    Case "-hev2"
                        lkeys.hev2.Enabled = True
                        lkeys.he.Enabled = False
                        lkeys.lc.Enabled = False
                End Select
            Catch ex As Exception
            End Try
        Next
    End Sub
    Friend ReadOnly Property getstring As String
        Get
            Dim sb As String = ""
            If lkeys.q.Enabled Then sb &= " -q " & lkeys.q.Value
            If lkeys.br.Enabled Then sb &= " -br " & lkeys.br.Value
            If lkeys.cbr.Enabled Then sb &= " -cbr " & lkeys.cbr.Value
            If lkeys.lc.Enabled Then sb &= " -lc"
            If lkeys.he.Enabled Then sb &= " -he"
            If lkeys.hev2.Enabled Then sb &= " -hev2"
            ' parse never enables ignorelength.
            If lkeys.ignorelength.Enabled Then sb &= " -ignorelength"

            ' Output order is fixed whatever the input order, so the example above yields "-q
            ' 0.5". With nothing enabled the result is Nothing.
            If sb.Length > 0 Then Return sb.Trim Else Return Nothing
        End Get
    End Property

End Class
End Namespace
