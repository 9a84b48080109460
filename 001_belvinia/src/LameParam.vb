' Holds a set of encoder command-line switches: assigning a string to Arguments parses it into the
' lkeys structure, and reading Arguments rebuilds a command line from that structure. Parsing
' keeps quoted text together by swapping its spaces for the placeholder character
' DicFunctions.TagRepChars(0) before splitting, then restoring them token by token. Recognised
' switches set the matching field's Enabled and Value, and any other token is collected in
' lkeys.user. The rebuilt string emits switches in a fixed order, adds tag switches only when
' DisableTags is False, and appends the user text last.
Namespace belvinia
Friend Class LameParam

#Region " Structures "

    ''' <summary>
    ''' One switch: Enabled marks it as present, and Value holds its argument. Value stays Nothing
    ''' for flag-only switches such as -r and -x.
    ''' </summary>
    Friend Structure cmdKey_s
        Dim Enabled As Boolean
        Dim Value As String
    End Structure

    Friend Structure lkeys_s
        Dim b As cmdKey_s
        Dim v As cmdKey_s
        Dim abr As cmdKey_s
        Dim r As cmdKey_s
        Dim x As cmdKey_s
        Dim s As cmdKey_s
        Dim bitwidth As cmdKey_s
        Dim m As cmdKey_s
        Dim q As cmdKey_s
        Dim tt As cmdKey_s
        Dim ta As cmdKey_s
        Dim tl As cmdKey_s
        Dim tn As cmdKey_s
        Dim ty As cmdKey_s
        Dim tc As cmdKey_s
        Dim tg As cmdKey_s
        Dim tv As cmdKey_s
        Dim ti As cmdKey_s
        Dim id1 As cmdKey_s
        Dim id2 As cmdKey_s
        ''' <summary>
        ''' Space-separated tokens that parse did not recognise, kept in their original order and
        ''' trimmed once parsing ends.
        ''' </summary>
        Dim user As String
    End Structure

#End Region ' Structures

#Region " Variables "

    ''' <summary>
    ''' The only values accepted for -b, compared against the numeric prefix of the argument.
    ''' </summary>
    Private brlist() As Integer = New Integer() {8, 16, 24, 32, 40, 48, 56, 64, _
                                                 80, 96, 112, 128, 160, 192, 224, _
                                                 256, 320}

    Friend lkeys As lkeys_s
    ''' <summary>
    ''' While True, tag and ID3-version switches are still parsed and stored but are left out of the
    ''' Get output.
    ''' </summary>
    Public DisableTags As Boolean = True

#End Region ' Variables

#Region " Constructor "

#End Region ' Constructor

#Region " Properties "

    Friend Property Arguments As String
        Set(cmd As String)
            ' A Nothing input is parsed as an empty string, so every switch ends up disabled and
            ' user ends up empty.
            If cmd Is Nothing Then
                parse("")
                Exit Property
            End If
            parse(cmd)
        End Set
        Get
            Dim p As String = ""
            If lkeys.b.Enabled Then p += " -b " + lkeys.b.Value
            If lkeys.v.Enabled Then p += " -V " + lkeys.v.Value
            If lkeys.abr.Enabled Then p += " --abr " + lkeys.abr.Value
            If lkeys.r.Enabled Then p += " -r"
            If lkeys.x.Enabled Then p += " -x"
            If lkeys.s.Enabled Then p += " -s " + lkeys.s.Value
            If lkeys.bitwidth.Enabled Then p += " --bitwidth " + lkeys.bitwidth.Value
            If lkeys.m.Enabled Then p += " -m " + lkeys.m.Value
            If lkeys.q.Enabled Then p += " -q " + lkeys.q.Value

            ' Only one version switch is emitted, and --id3v1-only wins if both fields were
            ' somehow enabled.
            If Not DisableTags Then
                If lkeys.id1.Enabled Then
                    p += " --id3v1-only"
                ElseIf lkeys.id2.Enabled Then
                    p += " --id3v2-only"
                End If

                If lkeys.tt.Enabled Then p += " --tt " + lkeys.tt.Value
                If lkeys.ta.Enabled Then p += " --ta " + lkeys.ta.Value
                If lkeys.tl.Enabled Then p += " --tl " + lkeys.tl.Value
                If lkeys.tn.Enabled Then p += " --tn " + lkeys.tn.Value
                If lkeys.ty.Enabled Then p += " --ty " + lkeys.ty.Value
                If lkeys.tc.Enabled Then p += " --tc " + lkeys.tc.Value
                If lkeys.ti.Enabled Then p += " --ti " + lkeys.ti.Value
                If lkeys.tg.Enabled Then p += " --tg " + lkeys.tg.Value
                If lkeys.tv.Enabled Then p += " --tv " + lkeys.tv.Value
            End If

            ' User text always goes last, and it adds a separator space even when user is empty.
            p += " " + lkeys.user

            ' Turns any placeholder characters left in values back into spaces.
            p = p.Replace(DicFunctions.TagRepChars(0), " ")
            If p.Length > 0 Then
                Return p.Trim
            End If
            Return Nothing
        End Get

    End Property

#End Region ' Properties

#Region " Methods "

    Private Sub parse(s As String)
        Dim i As Long

        Dim inp() As String
        ' After splitting on double quotes, the odd indexes hold the quoted text. For example,
        ' --tt "My Song" becomes {"--tt ", "My Song", ""}, so only "My Song" gets its space
        ' replaced. The quote marks themselves are kept when the pieces are joined back.
        inp = Split(s, """")
        For i = 1 To inp.Length - 1 Step 2
            inp(i) = Replace(inp(i), " ", CStr(DicFunctions.TagRepChars(0)))
        Next i
        s = Join(inp, """")

        inp = Split(s, " ")
        ' Resets the whole structure to defaults, so switches from an earlier assignment do not
        ' carry over.
        lkeys = Nothing

        lkeys.user = ""

        Dim k As String


        For i = 0 To inp.Length - 1
            Try
                ' Restores the spaces inside a quoted token, which is why a value such as "My
                ' Song" reaches the Case branches as one token.
                inp(i) = inp(i).Replace(DicFunctions.TagRepChars(0), " ")
                k = inp(i)
                Select Case k
                    Case "-b"
                        ' Val reads the leading number, so "128k" is accepted as 128 and stored as
                        ' "128k". A rejected value such as 100 is not consumed, so the next pass
                        ' sends it to user through Case Else.
                        If brlist.Contains(Global.Microsoft.VisualBasic.Val(inp(i + 1))) = True Then
                            lkeys.b.Enabled = True
                            lkeys.b.Value = inp(i + 1)
                            i += 1
                        End If

                    Case "-V"
                        ' Val returns 0 when the text has no leading number, and 0 passes this
                        ' range check.
                        If Global.Microsoft.VisualBasic.Val(inp(i + 1)) >= 0 And _
                           Global.Microsoft.VisualBasic.Val(inp(i + 1)) <= 9 Then
                            lkeys.v.Enabled = True
                            lkeys.v.Value = inp(i + 1)
                            i += 1
                        End If

                    Case "--abr"
                        If Global.Microsoft.VisualBasic.Val(inp(i + 1)) >= 8 And _
                           Global.Microsoft.VisualBasic.Val(inp(i + 1)) <= 320 Then
                            lkeys.abr.Enabled = True
                            lkeys.abr.Value = inp(i + 1)
                            i += 1
                        End If

                    Case "-r"
                        lkeys.r.Enabled = True

                    Case "-x"
                        lkeys.x.Enabled = True

                    Case "--bitwidth"
                        ' Unlike -b, -V and --abr, this switch takes the next token without
                        ' checking it.
                        lkeys.bitwidth.Value = inp(i + 1)
                        lkeys.bitwidth.Enabled = True
                        i += 1

                    Case "-m"
                        lkeys.m.Value = inp(i + 1)
                        lkeys.m.Enabled = True
                        i += 1

                    Case "-q"
                        lkeys.q.Value = inp(i + 1)
                        lkeys.q.Enabled = True
                        i += 1

                    ' The two version switches exclude each other, and the one given last wins.
                    Case "--id3v1-only"
                        lkeys.id1.Enabled = True
                        lkeys.id2.Enabled = False

                    Case "--id3v2-only"
                        lkeys.id2.Enabled = True
                        lkeys.id1.Enabled = False

                    Case "--tt"
                        lkeys.tt.Value = inp(i + 1)
                        lkeys.tt.Enabled = True
                        i += 1

                    Case "--ta"
                        lkeys.ta.Value = inp(i + 1)
                        lkeys.ta.Enabled = True
                        i += 1

                    Case "--tl"
                        lkeys.tl.Value = inp(i + 1)
                        lkeys.tl.Enabled = True
                        i += 1

                    Case "--tn"
                        lkeys.tn.Value = inp(i + 1)
                        lkeys.tn.Enabled = True
                        i += 1

                    Case "--ty"
                        lkeys.ty.Value = inp(i + 1)
                        lkeys.ty.Enabled = True
                        i += 1

                    Case "--tc"
                        lkeys.tc.Value = inp(i + 1)
                        lkeys.tc.Enabled = True
                        i += 1

                    Case "--ti"
                        lkeys.ti.Value = inp(i + 1)
                        lkeys.ti.Enabled = True
                        i += 1

                    Case "--tg"
                        lkeys.tg.Value = inp(i + 1)
                        lkeys.tg.Enabled = True
                        i += 1

                    Case "--tv"
                        lkeys.tv.Value = inp(i + 1)
                        lkeys.tv.Enabled = True
                        i += 1

                    Case "-h"
                        ' Shorthand for -q 2. A later -q, -h or -f overwrites it, because the last
                        ' one parsed wins. The Integer is converted to the String "2".
                        lkeys.q.Enabled = True
                        lkeys.q.Value = 2

                    Case "-f"
                        lkeys.q.Enabled = True
                        lkeys.q.Value = 7

                    Case Else
                        lkeys.user += inp(i) + " "

                End Select


            Catch Ex As Exception
                ' go on with next key

            End Try

        Next i


        If lkeys.user.Length <> 0 Then
            lkeys.user = Trim(lkeys.user)
        End If

    End Sub

#End Region ' Methods

End Class
End Namespace
