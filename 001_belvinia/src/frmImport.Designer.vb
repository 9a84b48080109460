Namespace belvinia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImport
    Inherits System.Windows.Forms.Form

    'Форма переопределяет dispose для очистки списка компонентов.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Является обязательной для конструктора форм Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextName As System.Windows.Forms.TextBox
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripProgressBar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextAuthor As System.Windows.Forms.TextBox
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PicZoom As System.Windows.Forms.PictureBox
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents bookText As System.Windows.Forms.TextBox
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tOpenFile As System.Windows.Forms.ToolStripButton
    Friend WithEvents tSaveFile As System.Windows.Forms.ToolStripButton
    Friend WithEvents tFileName As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents tFB2 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents tMenuFB2Notes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tMenuFB2Annotation As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents tMenuFB2Cover As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tLen As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tMenuFB2SplitSub As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tEdit As System.Windows.Forms.ToolStripButton
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents chpMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents chpRename As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chpDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnAdd As belvinia.wyDay.Controls.SplitButton
    Friend WithEvents addMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents addAuto As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents TextSeq As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents tMenuFB2SplitSections As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TextSeqN As System.Windows.Forms.TextBox
    Friend WithEvents txtUpdTimer As System.Windows.Forms.Timer
    Friend WithEvents tMenuFB2Pattern As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents tMenuFB2Notes0 As ToolStripRadioButtonMenuItem
    Friend WithEvents tMenuFB2Notes1 As ToolStripRadioButtonMenuItem
    Friend WithEvents tMenuFB2Notes2 As ToolStripRadioButtonMenuItem
    Friend WithEvents tMenuFB2Notes3 As ToolStripRadioButtonMenuItem
    Friend WithEvents SearchTable As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents findlabel As System.Windows.Forms.Label
    Friend WithEvents btnReplacetxt As System.Windows.Forms.Button
    Friend WithEvents txtSearchString As System.Windows.Forms.TextBox
    Friend WithEvents txtReplaceString As System.Windows.Forms.TextBox
    Friend WithEvents replacelabel As System.Windows.Forms.Label
    Friend WithEvents btnSearchtxt As System.Windows.Forms.Button
    Friend WithEvents chkSearchICase As System.Windows.Forms.CheckBox
    Friend WithEvents pGetTitle As System.Windows.Forms.PictureBox
    Friend WithEvents pGetAuthor As System.Windows.Forms.PictureBox
    Friend WithEvents pGetSeq As System.Windows.Forms.PictureBox
    Friend WithEvents pnlChapters As System.Windows.Forms.Panel
    Friend WithEvents ToolStrip3 As System.Windows.Forms.ToolStrip
    Friend WithEvents tchpRename As System.Windows.Forms.ToolStripButton
    Friend WithEvents tchpDel As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tchpSearch As System.Windows.Forms.ToolStripButton
    Friend WithEvents tchpConj As System.Windows.Forms.ToolStripButton
    Friend WithEvents loadingPic As System.Windows.Forms.PictureBox
    Friend WithEvents FastTB As FastTextBoxCtl
    Friend WithEvents tbMenu As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents tbFast As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tbReadOnly As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tbEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents addCombine As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chkSearchRegEx As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents tPic As System.Windows.Forms.ToolStrip
    Friend WithEvents tPicOpen As System.Windows.Forms.ToolStripButton
    Friend WithEvents tPicSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents tPicDel As System.Windows.Forms.ToolStripButton
    Friend WithEvents tPicZoom As System.Windows.Forms.ToolStripButton
    Friend WithEvents tHideTpic As System.Windows.Forms.Timer
    Friend WithEvents tPicText As System.Windows.Forms.ToolStripLabel
    Friend WithEvents lUnch As System.Windows.Forms.Label
    Friend WithEvents tHTML As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents TMenuHTMLSplitbyheaders As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tchpClear As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnSetFolder As belvinia.wyDay.Controls.SplitButton
    Friend WithEvents OutFolderMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents OutFolderDefault As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tPicPrev As System.Windows.Forms.ToolStripButton
    Friend WithEvents tPicNext As System.Windows.Forms.ToolStripButton
    Friend WithEvents tMenuFB2Images As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabScripts As System.Windows.Forms.TabPage
    Friend WithEvents ToolStrip2 As System.Windows.Forms.ToolStrip
    Friend WithEvents tScriptRun As System.Windows.Forms.ToolStripButton
    Friend WithEvents tScriptConfig As System.Windows.Forms.ToolStripButton
    Friend WithEvents tScriptUndo As System.Windows.Forms.ToolStripButton
    Friend WithEvents tScriptRefresh As System.Windows.Forms.ToolStripButton
    Friend WithEvents ComboScripts As System.Windows.Forms.ComboBox
    Friend WithEvents PanelScriptUI As System.Windows.Forms.Panel
    Friend WithEvents btnSearchtxtBack As System.Windows.Forms.Button
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents btnReplaceSel As System.Windows.Forms.Button
    Friend WithEvents tSearchPanel As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnReplaceSelB As System.Windows.Forms.Button
    Friend WithEvents btnReplaceSelF As System.Windows.Forms.Button
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents btnReplaceUndo As System.Windows.Forms.Button
    Friend WithEvents tMenuHTMLFormat As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tMenuFB2Format As System.Windows.Forms.ToolStripMenuItem
End Class
End Namespace
