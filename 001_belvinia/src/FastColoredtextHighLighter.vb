' Keeps a list of regex highlighting rules for a FastColoredTextBox and applies them to a text
' range. The constructor that takes rules also keeps cloned defaults, which Reset copies back.
' SettingString turns each rule's description, font style and brush colours into a tab-separated
' line. Setting it matches lines back onto existing rules by description. Configure shows a
' frmHLconfig form, passing it this highlighter and the owner form.
Imports System.Drawing.Drawing2D
Imports System.Drawing
Imports System.Text.RegularExpressions

Namespace belvinia
Class FastColoredtextHighLighter

    Public Class HLrule
        Implements ICloneable

        Public Pattern As Regex
        Public Style As FastColoredTextBoxNS.TextStyle
        Public Description As String

        Public Sub New(ByVal Pattern As String, forebrush As Brush, backbrush As Brush, fontstyle As FontStyle, Description As String)
            Me.Description = Description
            Me.Pattern = New Regex(Pattern)
            Style = New FastColoredTextBoxNS.TextStyle(forebrush, backbrush, fontstyle)
        End Sub

        ''' <summary>
        ''' Rebuilds the rule from its pattern text and cloned brushes, so the copy shares no brush
        ''' objects with the original.
        ''' </summary>
        Public Function Clone() As Object Implements ICloneable.Clone
            Dim p As String = ""
            If Pattern IsNot Nothing Then p = Pattern.ToString
            Dim fb As Brush = Nothing
            If Style.ForeBrush IsNot Nothing Then fb = Style.ForeBrush.Clone
            Dim bb As Brush = Nothing
            If Style.BackgroundBrush IsNot Nothing Then bb = Style.BackgroundBrush.Clone
            Return New HLrule(p, fb, bb, Style.FontStyle, Description)
        End Function
    End Class

    Dim DefRules As List(Of HLrule)
    Public rules As New List(Of HLrule)
    Public Property SettingString As String
        Get
            Dim i As New System.Text.StringBuilder()
            For Each r As HLrule In rules
                i.Append(r.Description)
                i.Append(ChrW(9))
                i.Append(CInt(r.Style.FontStyle))
                i.Append(ChrW(9))
                If r.Style.ForeBrush IsNot Nothing Then
                    ' The colour is read through a Pen built from the brush. A missing brush
                    ' leaves its field empty, so every line still has four fields, e.g. "Keyword",
                    ' 1 (Bold), -16776961 (opaque blue), then an empty field.
                    Using p As New Pen(r.Style.ForeBrush)
                        i.Append(p.Color.ToArgb)
                    End Using
                End If
                i.Append(ChrW(9))
                If r.Style.BackgroundBrush IsNot Nothing Then
                    Using p As New Pen(r.Style.BackgroundBrush)
                        i.Append(p.Color.ToArgb)
                    End Using
                End If
                i.Append(vbCrLf)
            Next
            Return i.ToString
        End Get
        Set(value As String)
            Dim lines() As String = Split(value, vbCrLf)
            For i = 0 To lines.Length - 1
                If Not String.IsNullOrWhiteSpace(lines(i)) Then
                    ' Groups 3 and 4 may be empty, which matches the getter's output for a missing
                    ' brush. Lines whose description matches no existing rule change nothing.
                    Dim match As Match = Regex.Match(lines(i), "^([^\t]+)\t([^\t]+)\t([\-0-9]*)\t([\-0-9]*)")
                    If match.Success Then
                        For Each rule As HLrule In rules
                            If rule.Description = match.Groups(1).Value Then
                                rule.Style.FontStyle = CType(match.Groups(2).Value, FontStyle)

                                ' A colour number that fails to convert is swallowed. If the fore
                                ' colour fails, the background is not tried.
                                Try
                                    If match.Groups(3).Success AndAlso match.Groups(3).Length > 0 Then rule.Style.ForeBrush = New SolidBrush(Color.FromArgb(CType(match.Groups(3).Value, Integer)))
                                    If match.Groups(4).Success AndAlso match.Groups(4).Length > 0 Then rule.Style.BackgroundBrush = New SolidBrush(Color.FromArgb(CType(match.Groups(4).Value, Integer)))
                                Catch ex As Exception

                                End Try
                            End If
                        Next
                    End If
                End If

            Next
        End Set
    End Property

    Public Sub HighlightSyntax([range] As FastColoredTextBoxNS.Range)
        For Each rule As HLrule In rules
            ' Clearing first removes the style from text that no longer matches before the pattern
            ' is applied again.
            [range].ClearStyle(rule.Style)
            [range].SetStyle(rule.Style, rule.Pattern)
        Next
    End Sub

    Sub New()
    End Sub

    Sub New(hlrules() As HLrule)
        rules.AddRange(hlrules)
        ' Defaults are stored as clones so later edits to the live rules don't change what Reset
        ' restores.
        DefRules = New List(Of HLrule)
        For Each r As HLrule In hlrules
            DefRules.Add(CType(r.Clone, HLrule))
        Next
    End Sub

    Sub Configure(ownerform As Form)
        Dim f As New frmHLconfig
        f.Show(Me, ownerform)
    End Sub

    Public Sub Reset()
        ' Each rule is cloned again from the defaults, so the defaults stay unchanged for any
        ' later reset.
        SyncLock rules
            rules.Clear()
            For Each r As HLrule In DefRules
                rules.Add(CType(r.Clone, HLrule))
            Next
        End SyncLock
    End Sub

End Class
End Namespace
