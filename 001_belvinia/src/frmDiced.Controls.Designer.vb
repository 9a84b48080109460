Namespace belvinia
Partial Class frmDiced
    Inherits System.Windows.Forms.Form

    Friend WithEvents AutoFilterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Af0ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Af250ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Af500ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Af750ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Af1000ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Af1500ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Af2000ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Af3000ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tFilterSearchIn As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents tFilterIgnoreCase As System.Windows.Forms.ToolStripButton
    Friend WithEvents tFilterRegEx As System.Windows.Forms.ToolStripButton
    Friend WithEvents tFilterNegative As System.Windows.Forms.ToolStripButton
    Friend WithEvents tSearchInPattern As belvinia.ToolStripRadioButtonMenuItem
    Friend WithEvents tSearchInResult As belvinia.ToolStripRadioButtonMenuItem
    Friend WithEvents tSearchInRule As belvinia.ToolStripRadioButtonMenuItem
    Friend WithEvents filterText As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents fPresetEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tFilterAutoCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tInPlaceEdit As System.Windows.Forms.TextBox
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tFilterShowTop As belvinia.ToolStripRadioButtonMenuItem
    Friend WithEvents tFilterShowBottom As belvinia.ToolStripRadioButtonMenuItem
    Friend WithEvents rMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents rmCut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents rmCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents rmPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents rmDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents tSortL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tClearFilter As System.Windows.Forms.ToolStripButton
    Friend WithEvents tDel As System.Windows.Forms.ToolStripButton
    Friend WithEvents CheckComment As System.Windows.Forms.CheckBox
    Friend WithEvents tFilterComments As System.Windows.Forms.ToolStripButton
    Friend WithEvents ImageListColumnHeaders As System.Windows.Forms.ImageList
    Friend WithEvents tFilterCount As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tFAV As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents tFavSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tFavAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tFavRemove As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckRegexHL As System.Windows.Forms.CheckBox
    Friend WithEvents lERR As System.Windows.Forms.Label
    Friend WithEvents tHelp As System.Windows.Forms.ToolStripButton
    Friend WithEvents FastColoredTextBox1 As FastColoredTextBoxNS.FastColoredTextBox
    Friend WithEvents tTextMode As System.Windows.Forms.ToolStripButton
    Friend WithEvents DicTb As FastColoredTextBoxNS.FastColoredTextBox
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents tFont1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tFont2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tHighLight As System.Windows.Forms.ToolStripButton
End Class
End Namespace
