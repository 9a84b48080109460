' Edits text styles from the FastColoredTextBox library in a dialog, and converts them to and from
' a settings string. ShowStyleEditor builds the dialog and adds one row of controls per style. It
' stores the style object in each control's Tag, so every handler changes that same object
' directly. Edits therefore take effect as soon as they are made, whatever button closes the
' dialog. FastColoredTextboxStyleEx writes a style as "R,G,B;R,G,B;flags" (foreground, background,
' FontStyle integer) and parses it back.
Imports System.Runtime.CompilerServices
Imports System.Text
Imports System.Text.RegularExpressions
Imports v = BelviNia.Variables
Imports System.Drawing

Namespace belvinia
Public Class FastColoredTextBoxStyleEditor
#Region "Namespace"
#Region "Variables"
#End Region

#Region "Methods"
    Private Sub FastColoredTextBoxStyleEditor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
#End Region
#End Region
#Region "Static"

    ''' <summary>
    ''' styles and Names are paired by index, so Names needs at least as many entries as styles or
    ''' the loop throws IndexOutOfRangeException. An empty styles array leaves only the header row.
    ''' </summary>
    Friend Shared Sub ShowStyleEditor(ByVal styles() As FastColoredTextBoxNS.TextStyle, ByVal Names As String(), ByVal Owner As Form)

        ' Each call builds a fresh form, and all rows are added at runtime after the
        ' designer-created table.
        Dim formular As New FastColoredTextBoxStyleEditor

        With formular.TableLayoutPanel1.Controls
            Dim l As New Label
            l.Anchor = AnchorStyles.Left
            l.Text = "Стиль"
            .Add(l)
            l = New Label
            l.Anchor = AnchorStyles.Left Or AnchorStyles.Right
            l.Text = "Цвет шрифта"
            .Add(l)
            l = New Label
            l.Anchor = AnchorStyles.Left Or AnchorStyles.Right
            l.Text = "Цвет фона"
            .Add(l)
        End With

        Dim labelfontstyle As New Label
        With labelfontstyle
            .Anchor = AnchorStyles.Left Or AnchorStyles.Right
            .Text = "Стиль шрифта"
            .AutoSize = True
        End With
        formular.TableLayoutPanel1.Controls.Add(labelfontstyle)
        ' The three header labels plus this four-column span take seven cells, the same as the
        ' seven controls added per style row, so the columns line up under their headings.
        formular.TableLayoutPanel1.SetColumnSpan(labelfontstyle, 4)

        Dim count As Integer = 0

        For a As Integer = 0 To styles.Length - 1
            Dim st As FastColoredTextBoxNS.TextStyle = styles(a)
            Dim name As String = Names(a)

            With formular.TableLayoutPanel1.Controls
                Dim colorbutton As Button, bgcolorbutton As Button
                Dim lbl As New Label
                lbl.Anchor = AnchorStyles.Left
                lbl.Text = name
                ' This style reference is shared by all seven controls in the row; the handlers
                ' read it back from sender.Tag.
                lbl.Tag = st
                lbl.AutoEllipsis = False
                lbl.AutoSize = True
                .Add(lbl)

                colorbutton = New Button
                colorbutton.Anchor = AnchorStyles.Left
                colorbutton.Text = ""
                colorbutton.Tag = st
                ' Building a Pen from the brush and reading its Color gives the colour of a
                ' SolidBrush; the pen is disposed straight away.
                Using p As New Pen(st.ForeBrush)
                    colorbutton.BackColor = p.Color
                End Using
                AddHandler colorbutton.Click, AddressOf formular.ColorButton
                formular.TableLayoutPanel1.Controls.Add(colorbutton)
                bgcolorbutton = New Button
                bgcolorbutton.Anchor = AnchorStyles.Left
                bgcolorbutton.Text = ""
                bgcolorbutton.Tag = st
                Using p As New Pen(st.BackgroundBrush)
                    bgcolorbutton.BackColor = p.Color
                End Using
                AddHandler bgcolorbutton.Click, AddressOf formular.BgColorButton
                formular.TableLayoutPanel1.Controls.Add(bgcolorbutton)

                Dim fontbold As New CheckBox
                fontbold.Anchor = AnchorStyles.Left
                fontbold.AutoSize = True
                fontbold.Appearance = Appearance.Button
                fontbold.Text = "B"
                ' Each toggle takes the button font with its own style, so the letter previews the
                ' effect it controls.
                fontbold.Font = New Font(bgcolorbutton.Font, FontStyle.Bold)
                fontbold.Tag = st
                ' Checked is set before AddHandler, so setting the initial state does not fire
                ' fontBold and change the style.
                fontbold.Checked = st.FontStyle.HasFlag(FontStyle.Bold)
                AddHandler fontbold.CheckedChanged, AddressOf formular.fontBold
                formular.TableLayoutPanel1.Controls.Add(fontbold)

                Dim fontitalic As New CheckBox
                fontitalic.Anchor = AnchorStyles.Left
                fontitalic.AutoSize = True
                fontitalic.Appearance = Appearance.Button
                fontitalic.Text = "I"
                fontitalic.Font = New Font(bgcolorbutton.Font, FontStyle.Italic)
                fontitalic.Tag = st
                fontitalic.Checked = st.FontStyle.HasFlag(FontStyle.Italic)
                AddHandler fontitalic.CheckedChanged, AddressOf formular.fontItalic
                formular.TableLayoutPanel1.Controls.Add(fontitalic)

                Dim fontunderline As New CheckBox
                fontunderline.Anchor = AnchorStyles.Left
                fontunderline.AutoSize = True
                fontunderline.Appearance = Appearance.Button
                fontunderline.Text = "U"
                fontunderline.Font = New Font(bgcolorbutton.Font, FontStyle.Underline)
                fontunderline.Tag = st
                fontunderline.Checked = st.FontStyle.HasFlag(FontStyle.Underline)
                AddHandler fontunderline.CheckedChanged, AddressOf formular.fontUnderline
                formular.TableLayoutPanel1.Controls.Add(fontunderline)

                Dim fontstrikethrough As New CheckBox
                fontstrikethrough.Anchor = AnchorStyles.Left
                fontstrikethrough.AutoSize = True
                fontstrikethrough.Appearance = Appearance.Button
                fontstrikethrough.Text = "S"
                fontstrikethrough.Font = New Font(bgcolorbutton.Font, FontStyle.Strikeout)
                fontstrikethrough.Tag = st
                fontstrikethrough.Checked = st.FontStyle.HasFlag(FontStyle.Strikeout)
                AddHandler fontstrikethrough.CheckedChanged, AddressOf formular.fontStrikethrough
                formular.TableLayoutPanel1.Controls.Add(fontstrikethrough)

            End With

        Next

        ' ShowDialog blocks until the form closes. The styles were already changed by the
        ' handlers, so the result is not checked. A modal form is not disposed on close, hence the
        ' explicit Dispose.
        formular.ShowDialog(Owner)

        formular.Dispose()
    End Sub

    Friend Sub ColorButton(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Late-bound access to sender.Tag and sender.BackColor requires Option Strict Off; Tag is
        ' the TextStyle set in ShowStyleEditor.
        Dim style As FastColoredTextBoxNS.TextStyle = sender.Tag
        Dim diag As New ColorDialog
        Using p As New Pen(style.ForeBrush)
            diag.Color = p.Color
        End Using
        ' Only OK applies the colour: a new SolidBrush replaces the style's brush, and the
        ' button's BackColor mirrors it as a swatch.
        If diag.ShowDialog = Windows.Forms.DialogResult.OK Then
            style.ForeBrush = New SolidBrush(diag.Color)
            sender.BackColor = diag.Color
        End If
    End Sub

    ''' <summary>
    ''' Same flow as ColorButton, but for the background brush.
    ''' </summary>
    Friend Sub BgColorButton(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim style As FastColoredTextBoxNS.TextStyle = sender.Tag
        Dim diag As New ColorDialog
        Using p As New Pen(style.BackgroundBrush)
            diag.Color = p.Color
        End Using

        If diag.ShowDialog = Windows.Forms.DialogResult.OK Then
            style.BackgroundBrush = New SolidBrush(diag.Color)
            sender.BackColor = diag.Color
        End If
    End Sub

    Friend Sub fontBold(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim style As FastColoredTextBoxNS.TextStyle = sender.Tag
        If sender.Checked Then
            style.FontStyle = style.FontStyle Or FontStyle.Bold
        Else
            ' Unchecking always follows a checked state, in which the flag was set, so Xor clears
            ' it. For example, Bold|Italic (3) Xor Bold (1) gives Italic (2).
            style.FontStyle = style.FontStyle Xor FontStyle.Bold
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as fontBold, using the Italic flag (2).
    ''' </summary>
    Friend Sub fontItalic(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim style As FastColoredTextBoxNS.TextStyle = sender.Tag
        If sender.Checked Then
            style.FontStyle = style.FontStyle Or FontStyle.Italic
        Else
            style.FontStyle = style.FontStyle Xor FontStyle.Italic
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as fontBold, using the Underline flag (4).
    ''' </summary>
    Friend Sub fontUnderline(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim style As FastColoredTextBoxNS.TextStyle = sender.Tag
        If sender.Checked Then
            style.FontStyle = style.FontStyle Or FontStyle.Underline
        Else
            style.FontStyle = style.FontStyle Xor FontStyle.Underline
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as fontBold, using the Strikeout flag (8).
    ''' </summary>
    Friend Sub fontStrikethrough(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim style As FastColoredTextBoxNS.TextStyle = sender.Tag
        If sender.Checked Then
            style.FontStyle = style.FontStyle Or FontStyle.Strikeout
        Else
            style.FontStyle = style.FontStyle Xor FontStyle.Strikeout
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' The result is informational only, since ShowStyleEditor ignores it.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

#End Region
End Class
#Region "Conversion of style"
Public Class FastColoredTextboxStyleEx

#Region "Variables"
    ''' <summary>
    ''' Seven unsigned integer groups; the pattern is not anchored, so the first matching run
    ''' anywhere in the string is used. Nothing limits the range, so a component above 255 makes
    ''' Color.FromArgb throw ArgumentException.
    ''' </summary>
    Private Shared parser As New System.Text.RegularExpressions.Regex("(\d+),(\d+),(\d+);(\d+),(\d+),(\d+);(\d+)")
#End Region
#Region "Static"
    Friend Shared Function StyleFromSetting(ByVal setting As String) As FastColoredTextBoxNS.TextStyle
        Dim mt As Match = parser.Match(setting)
        If Not mt.Success Then
            ' Any string without the pattern falls back to black text on a white background with
            ' regular font style.
            Return New FastColoredTextBoxNS.TextStyle(Brushes.Black, Brushes.White, FontStyle.Regular)
        End If
        ' Groups 1–3 are the foreground colour, 4–6 the background, and 7 the FontStyle integer.
        ' For example, "255,0,0;255,255,255;1" gives red bold text on white. The three-argument
        ' FromArgb makes both colours fully opaque.
        Return New FastColoredTextBoxNS.TextStyle(New SolidBrush(Color.FromArgb(CInt(mt.Groups(1).Value), CInt(mt.Groups(2).Value), CInt(mt.Groups(3).Value))), _
                           New SolidBrush(Color.FromArgb(CInt(mt.Groups(4).Value), CInt(mt.Groups(5).Value), CInt(mt.Groups(6).Value))), CInt(mt.Groups(7).Value))
    End Function
    ''' <summary>
    ''' Inverse of StyleFromSetting. It reads each brush's colour through a temporary Pen and keeps
    ''' only R, G and B, so alpha is lost on a round trip.
    ''' </summary>
    Friend Shared Function StyleToSetting(ByVal s As FastColoredTextBoxNS.TextStyle) As String
        Dim f_c As Color
        Using p As New Pen(s.ForeBrush)
            f_c = p.Color
        End Using
        Dim b_c As Color
        Using p As New Pen(s.BackgroundBrush)
            b_c = p.Color
        End Using
        ' Red bold-italic text on white is written as "255,0,0;255,255,255;3", which
        ' StyleFromSetting parses back to the same colours and flags.
        Return String.Format("{0},{1},{2};{3},{4},{5};{6}", f_c.R, f_c.G, f_c.B, b_c.R, b_c.G, b_c.B, Int(CInt(s.FontStyle)))
    End Function
#End Region

End Class
#End Region
End Namespace
