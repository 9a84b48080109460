' Holds the designer-side half of a Windows Forms editor for rule dictionaries: the control
' fields, disposal of the component container, and the form's working state. Rule data sits in two
' ruleElement lists, with a ListViewItem array and an index kept beside them. Two
' FastColoredtextHighLighter instances are built once per form from regex rules. One colours a
' single pattern, and the other colours a whole dictionary text where lines carry rules and
' comments.
Imports System.Text.RegularExpressions

Namespace belvinia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDiced
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' In Visual Basic, instance field initializers run before the rest of the constructor body.
    ''' The lists, highlighters and styles below therefore already exist when InitializeComponent
    ''' creates the controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Форма переопределяет метод Dispose для очистки списка компонентов.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block lets the base Dispose run even if disposing the container throws.
        Try
            ' When disposing is False the call comes from finalization, so managed components are
            ' left alone. The container can also be Nothing if the designer created none.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Является обязательной для конструктора форм Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents dicList As ListViewDB
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents btnAddRule As System.Windows.Forms.Button
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnDelRule As System.Windows.Forms.Button
    Friend WithEvents CheckCaseSens As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents filterDelayTimer As System.Windows.Forms.Timer
    Friend WithEvents ToolStripFilter As System.Windows.Forms.ToolStrip
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents comboDic As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolNew As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolOpen As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolMetaD As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolSelectDic As System.Windows.Forms.ToolStripButton
    Friend WithEvents AutoSpeak As System.Windows.Forms.ToolStripButton
    Friend WithEvents CheckRegEx As System.Windows.Forms.CheckBox
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents btnCopyPat As System.Windows.Forms.Button
    Friend WithEvents CheckHover As System.Windows.Forms.CheckBox
    Friend WithEvents sbtnSaveRule As wyDay.Controls.SplitButton
    Friend WithEvents smenuSaveRule As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cAutoSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tMultiSelect As System.Windows.Forms.ToolStripButton
    Friend WithEvents tCut As System.Windows.Forms.ToolStripButton
    Friend WithEvents tCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents tPaste As System.Windows.Forms.ToolStripButton
    Friend WithEvents tSendTo As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tSort As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents tSortA As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tSortT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents tVoice As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tRoots As System.Windows.Forms.ToolStripButton
    Friend WithEvents tFilter As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents cPatternAutoSize As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' ListCache starts as Nothing, and ListCacheIndex starts at 0, so any code that reads the
    ''' array must allow for Nothing.
    ''' </summary>
    Private ListCache() As ListViewItem
    Private ListCacheIndex As Integer
    Private dicFiles As List(Of DicFilesElements) = New List(Of DicFilesElements)
    Private UseFilter As Boolean = False
    ''' <summary>
    ''' Both rule lists start empty, not Nothing. They are Friend, so other code in the assembly can
    ''' reach them directly.
    ''' </summary>
    Friend dicEdB As List(Of ruleElement) = New List(Of ruleElement)
    Friend dicEd As List(Of ruleElement) = New List(Of ruleElement)
    Private rIndex As Integer
    Private ChangedFile As List(Of String) = New List(Of String)

    ''' <summary>
    ''' tbMatches and tbRegex start as Nothing until some code assigns them.
    ''' </summary>
    Private tbMatches As MatchCollection
    Private tbRegex As Regex

    Private SetB As New SetBinder

    Private ColRes As userinterface.ListviewColumnResizer
    Private TextRuleHot As Boolean = False
    ''' <summary>
    ''' Each rule's lookbehind (?&lt;=(?:^|[^\\])(?:\\\\)*) requires an even number of backslashes
    ''' before the match, so escaped characters are not coloured. In \\( the bracket follows one
    ''' escaped pair and is coloured as a bracket, while in \( it follows a single backslash and is
    ''' not. The (?#...) groups are inline regex comments and do not affect matching.
    ''' </summary>
    Private RegexHL As FastColoredtextHighLighter = _
                                new FastColoredtextHighLighter({New  FastColoredtextHighLighter.HLrule("(?#\b)(?<=(?:^|[^\\])(?:\\\\)*)\\[bBrnsd]", _
                                                 Brushes.Gray, Nothing, FontStyle.Regular, "\b \B \r\n \s \d"), _
                                          New  FastColoredtextHighLighter.HLrule("(?#скобки)(?<=(?:^|[^\\])(?:\\\\)*)[\(\)\{\}\[\]]", _
                                                 Brushes.DarkBlue, Nothing, FontStyle.Bold, "()"), _
                                          New  FastColoredtextHighLighter.HLrule("(?#i)(?<=(?:^|[^\\])(?:\\\\)*)\(\?\-?i\)", _
                                                 Brushes.Green, Nothing, FontStyle.Bold, "(?i) (?-i)"), _
                                          New  FastColoredtextHighLighter.HLrule("(?#разделитель)(?<=(?:^|[^\\])(?:\\\\)*)\|", _
                                                 Brushes.Magenta, Nothing, FontStyle.Bold, "|")})
    ''' <summary>
    ''' Keys are strings, and Dictionary.Add throws on a key that is already present.
    ''' </summary>
    Private FavList As New Dictionary(Of String, ToolStripItem)

    Private DicTBPreventunsaved As Boolean = False
    ''' <summary>
    ''' Starts at -1, below any zero-based line index.
    ''' </summary>
    Private DicTBPrevLine As Integer = -1
    ''' <summary>
    ''' No foreground brush is given, so only a light yellow background and regular font style are
    ''' set.
    ''' </summary>
    Private tbMatchstyle As New FastColoredTextBoxNS.TextStyle(Nothing, Brushes.LightYellow, FontStyle.Regular)


    ''' <summary>
    ''' Every rule uses (?m), so ^ and $ work per line. The first four rules also need (?&lt;=^#.*),
    ''' which limits them to lines starting with #. Their escape check needs a non-backslash before
    ''' the even run of backslashes, and the leading # supplies one. The = rule, =(?=[^=]*$),
    ''' colours only the last equals sign on a line, so in a=b=c only the second = is coloured. The
    ''' final rule colours a leading *, &amp; or #, and also a * just before that last =, except on
    ''' lines starting with // or #.
    ''' </summary>
    Private DicHL As New FastColoredtextHighLighter({New  FastColoredtextHighLighter.HLrule("(?m)(?#\b)(?<=^#.*)(?<=[^\\](?:\\\\)*)\\[bBrnsd]", _
                                             Brushes.Gray, Nothing, FontStyle.Regular, "\b \B \r \n \s \d"), _
                                      New  FastColoredtextHighLighter.HLrule("(?m)(?#скобки)(?<=^#.*)(?<=[^\\](?:\\\\)*)[\(\)\{\}\[\]]", _
                                             Brushes.DarkBlue, Nothing, FontStyle.Bold, "() [] {}"), _
                                      New  FastColoredtextHighLighter.HLrule("(?m)(?#i)(?<=^#.*)(?<=[^\\](?:\\\\)*)\(\?\-?i\)", _
                                             Brushes.Green, Nothing, FontStyle.Bold, "(?i) (?-i)"), _
                                      New  FastColoredtextHighLighter.HLrule("(?m)(?#разделитель)(?<=^#.*)(?<=[^\\](?:\\\\)*)\|", _
                                             Brushes.Magenta, Nothing, FontStyle.Bold, "|"), _
                                      New  FastColoredtextHighLighter.HLrule("(?m)(?#коммент)^//.*$", _
                                             Brushes.Green, Nothing, FontStyle.Regular, "// (комментарии)"), _
                                      New  FastColoredtextHighLighter.HLrule("(?m)(?#равно)=(?=[^=]*$)", _
                                             Brushes.Black, Brushes.LightGray, FontStyle.Bold, "= (разделитель правила)"), _
                                      New  FastColoredtextHighLighter.HLrule("(?m)(?#*)^[*&#]|(?<!^(?://|#).*)\*(?==[^=]*$)", _
                                             Brushes.DarkViolet, Nothing, FontStyle.Regular, "* ? # $ (тип правила)")})

    ''' <summary>
    ''' Starts False, and nothing in this part of the class changes it.
    ''' </summary>
    Private userSplit2 As Boolean = False

End Class
End Namespace
