Namespace belvinia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmOptions
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The list is Nothing until one is created. Adding to it or enumerating it before that throws
    ''' NullReferenceException.
    ''' </summary>
    Private ControlBinds As List(Of ControlBind)
    ''' <summary>
    ''' Typed as the IContainer interface and Nothing until a container is created and assigned.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Every control below is declared WithEvents so that handlers can bind to it with Handles
    ''' clauses. Assigning a new object to one of these fields detaches those handlers from the old
    ''' object and attaches them to the new one, so a replaced control keeps its handlers without
    ''' any AddHandler call.
    ''' </summary>
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' A ComboBox reports SelectedIndex -1 and SelectedItem Nothing while no entry is chosen. Code
    ''' that indexes Items with SelectedIndex must check for -1 first, or it throws
    ''' ArgumentOutOfRangeException. The same holds for every ComboBox field in this class.
    ''' </summary>
    Friend WithEvents cTTSEngine As System.Windows.Forms.ComboBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnApply As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    ''' <summary>
    ''' One ToolTip component holds the tip text for many controls, set per control with SetToolTip.
    ''' A control added later shows no tip until it is registered with this component too.
    ''' </summary>
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents TextFolder As System.Windows.Forms.TextBox
    ''' <summary>
    ''' ShowDialog returns DialogResult.OK only when the user confirms a folder. Check that result
    ''' before reading SelectedPath, because a cancelled dialog leaves SelectedPath as it was before
    ''' the call.
    ''' </summary>
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents LamePearamControl1 As LamePearamControl
    Friend WithEvents Aacparam_control1 As aacparam_control
    Friend WithEvents Customparam_control1 As customparam_control
    Friend WithEvents cCopyCover As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' When a CheckBox has ThreeState on, Checked reads True for both the Checked and the
    ''' Indeterminate states. Code that must tell those two apart has to read CheckState instead.
    ''' </summary>
    Friend WithEvents cOwerwrite As System.Windows.Forms.CheckBox
    Friend WithEvents cTagPic As System.Windows.Forms.ComboBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    ''' <summary>
    ''' TextChanged fires for every edit, including each keystroke and any assignment from code.
    ''' Work placed in its handler runs once per character typed.
    ''' </summary>
    Friend WithEvents tFileMask As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents tFolderMask As System.Windows.Forms.TextBox
    Friend WithEvents cTranslit As System.Windows.Forms.CheckBox
    Friend WithEvents cWriteThreads As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Setting SelectedIndex from code raises SelectedIndexChanged just as a user choice does, so
    ''' handlers on this box also run while values are being filled in. The same holds for
    ''' CheckedChanged on the check boxes and ValueChanged on the track bars and numeric boxes.
    ''' </summary>
    Friend WithEvents cCodec As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Controls that take images from an ImageList, such as a TreeView through ImageIndex, refer to
    ''' them by position. Inserting or removing an image shifts every later index and changes which
    ''' picture those controls show.
    ''' </summary>
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnListen As wyDay.Controls.SplitButton
    Friend WithEvents cClearFolder As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' A ContextMenuStrip appears only when it is assigned to a control's ContextMenuStrip property
    ''' or opened with Show. Declaring it here does not attach it to anything.
    ''' </summary>
    Friend WithEvents cmPicture As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cCompress As System.Windows.Forms.CheckBox
    Friend WithEvents cUpdate As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' A ContextMenuStrip's Opening event can be cancelled through its CancelEventArgs, which keeps
    ''' the menu closed. That event is also where items can be enabled or hidden to match the
    ''' current state before the menu shows.
    ''' </summary>
    Friend WithEvents menutags As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents Menufilename As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menublocktitle As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menubooktitle As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuauthor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menublockn As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menublocknn As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menublockc As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' SelectedNode is Nothing until a node is selected. Code that reacts to this tree must allow
    ''' for that before it reads the node's Text, Tag or Index.
    ''' </summary>
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    ''' <summary>
    ''' Hiding a Panel with Visible = False also hides every control inside it. Those controls keep
    ''' their values and can still be read and set from code.
    ''' </summary>
    Friend WithEvents optpanel0 As System.Windows.Forms.Panel
    Friend WithEvents optpanel1 As System.Windows.Forms.Panel
    Friend WithEvents optpanel2 As System.Windows.Forms.Panel
    Friend WithEvents optpanel3 As System.Windows.Forms.Panel
    Friend WithEvents optpanel4 As System.Windows.Forms.Panel
    Friend WithEvents optpanel5 As System.Windows.Forms.Panel
    Friend WithEvents ComboFmt As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents ComboSpeakTags As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents btnListenEQ As wyDay.Controls.SplitButton
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents cEnableDSP As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread through the message loop, and only while
    ''' Enabled is True. Its handler can therefore touch the form's controls directly without
    ''' Invoke. Interval is in milliseconds, and setting it below 1 throws
    ''' ArgumentOutOfRangeException.
    ''' </summary>
    Friend WithEvents SoxUpdTimer As System.Windows.Forms.Timer
    Friend WithEvents cLoopSpeechTest As System.Windows.Forms.CheckBox
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents tSoxScript As System.Windows.Forms.TextBox
    Friend WithEvents SoxEQcontrol1 As soxEQcontrol
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' A TrackBar holds only whole numbers between Minimum and Maximum, and assigning Value outside
    ''' that range throws ArgumentOutOfRangeException. A stored value has to be clamped before it is
    ''' loaded. For example, with Minimum -10 and Maximum 10, assigning 12 throws instead of
    ''' stopping at 10.
    ''' </summary>
    Friend WithEvents vInGain As System.Windows.Forms.TrackBar
    Friend WithEvents cInGain As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Follows the same range rule as vInGain. Each TrackBar keeps its own Minimum and Maximum, so
    ''' a value that fits one need not fit the other.
    ''' </summary>
    Friend WithEvents vOutGain As System.Windows.Forms.TrackBar
    Friend WithEvents cOutGain As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' If DropDownStyle lets the user type, Text can hold a value that matches no item while
    ''' SelectedIndex stays -1. Reading the choice by index alone would miss a typed entry.
    ''' </summary>
    Friend WithEvents vResample As System.Windows.Forms.ComboBox
    Friend WithEvents cResample As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' AutoCheck radio buttons clear each other only when they share the same parent container.
    ''' vStereo and vMono exclude each other only if both sit directly in one GroupBox or panel.
    ''' </summary>
    Friend WithEvents vStereo As System.Windows.Forms.RadioButton
    Friend WithEvents vMono As System.Windows.Forms.RadioButton
    Friend WithEvents cChannels As System.Windows.Forms.CheckBox
    Friend WithEvents SoxReverbControl1 As soxReverbControl
    Friend WithEvents tSoxParam As System.Windows.Forms.TextBox
    Friend WithEvents btnUpdSox As System.Windows.Forms.Button
    Friend WithEvents cSoxAutoUpdate As System.Windows.Forms.CheckBox
    Friend WithEvents qResample As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' A FlowLayoutPanel places its children in the order of its Controls collection. Changing a
    ''' child's index with SetChildIndex moves it on screen without touching its Location.
    ''' </summary>
    Friend WithEvents fxListen As System.Windows.Forms.FlowLayoutPanel
    ''' <summary>
    ''' A ToolStripMenuItem flips Checked on each click only when CheckOnClick is True; otherwise a
    ''' Click handler has to set it. Items in one menu never uncheck each other the way radio
    ''' buttons do.
    ''' </summary>
    Friend WithEvents cAspect As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A HelpProvider stores help text or keys per control, set with calls such as SetHelpString.
    ''' It shows that help when the user presses F1 on the control, so each control needs its own
    ''' entry.
    ''' </summary>
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents cHideToTray As System.Windows.Forms.CheckBox
    Friend WithEvents cPlaylistFmt As System.Windows.Forms.ComboBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents ElanPresets As PresetListControl
    Friend WithEvents SSMLPresets As PresetListControl
    Friend WithEvents optpanel6 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents cSoxPrior As System.Windows.Forms.ComboBox
    Friend WithEvents cCompressPrior As System.Windows.Forms.ComboBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents GroupBox12 As System.Windows.Forms.GroupBox
    Friend WithEvents cTextThreads As System.Windows.Forms.ComboBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents cTextPrior As System.Windows.Forms.ComboBox
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents menuSeq As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuSeqN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    ''' <summary>
    ''' A LinkLabel raises LinkClicked when its link area is clicked. That event, not Click, carries
    ''' the LinkLabelLinkClickedEventArgs that tell which link was used.
    ''' </summary>
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents btnBiLang As System.Windows.Forms.Button
    Friend WithEvents cTextCache As System.Windows.Forms.CheckBox
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents cTextBuffer As System.Windows.Forms.ComboBox
    Friend WithEvents LinkLabel3 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents btnAppFolder As System.Windows.Forms.Button
    Friend WithEvents GroupBox13 As System.Windows.Forms.GroupBox
    Friend WithEvents cPriority As System.Windows.Forms.ComboBox
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents btnTagPicMenu As System.Windows.Forms.Button
    Friend WithEvents btnSaveHelp As System.Windows.Forms.Button
    Friend WithEvents cTrayNotify As System.Windows.Forms.CheckBox
    Friend WithEvents cTrayIcon As System.Windows.Forms.CheckBox
    Friend WithEvents optpanel7 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox14 As System.Windows.Forms.GroupBox
    Friend WithEvents cTimeout As System.Windows.Forms.ComboBox
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    ''' <summary>
    ''' NumericUpDown.Value is a Decimal limited to Minimum..Maximum, and assigning outside that
    ''' range throws ArgumentOutOfRangeException. Converting it with CInt rounds halves to even, so
    ''' 2.5 becomes 2 and 3.5 becomes 4.
    ''' </summary>
    Friend WithEvents nTimeout As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel4 As System.Windows.Forms.LinkLabel
    Friend WithEvents btnDefault As System.Windows.Forms.Button
    ''' <summary>
    ''' Follows the same parent-container rule as vStereo and vMono: cApiSAPI5 and cApiDotNet
    ''' exclude each other only under one parent.
    ''' </summary>
    Friend WithEvents cApiSAPI5 As System.Windows.Forms.RadioButton
    Friend WithEvents cApiDotNet As System.Windows.Forms.RadioButton
    Friend WithEvents cTimeOutNotify As System.Windows.Forms.CheckBox
    Friend WithEvents SXMLPresets As PresetListControl
    ''' <summary>
    ''' A TabControl shows its TabPages in collection order. Each opttab page is also held in its
    ''' own field, so removing a page from TabControl1 leaves that field still holding the page.
    ''' </summary>
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents opttab0 As System.Windows.Forms.TabPage
    Friend WithEvents opttab1 As System.Windows.Forms.TabPage
    Friend WithEvents opttab2 As System.Windows.Forms.TabPage
    Friend WithEvents opttab3 As System.Windows.Forms.TabPage
    Friend WithEvents opttab4 As System.Windows.Forms.TabPage
    Friend WithEvents opttab5 As System.Windows.Forms.TabPage
    Friend WithEvents opttab6 As System.Windows.Forms.TabPage
    Friend WithEvents opttab7 As System.Windows.Forms.TabPage
    Friend WithEvents cTimeOutLog As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox15 As System.Windows.Forms.GroupBox
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents cSoxBuffer As System.Windows.Forms.ComboBox
    Friend WithEvents cSoxSingleThreaded As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox16 As System.Windows.Forms.GroupBox
    Friend WithEvents opttab8 As System.Windows.Forms.TabPage
    Friend WithEvents optpanel8 As System.Windows.Forms.Panel
    Friend WithEvents djPlaylist As kbPlayListEditor
    Friend WithEvents gbmixer As System.Windows.Forms.GroupBox
    Friend WithEvents djEnable As System.Windows.Forms.CheckBox
    Friend WithEvents Label63 As System.Windows.Forms.Label
    ''' <summary>
    ''' djGain follows the TrackBar range rule noted at vInGain.
    ''' </summary>
    Friend WithEvents djGain As System.Windows.Forms.TrackBar
    Friend WithEvents djFX As System.Windows.Forms.TextBox
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents djTab As System.Windows.Forms.TabControl
    Friend WithEvents djtabfx As System.Windows.Forms.TabPage
    Friend WithEvents djtabpls As System.Windows.Forms.TabPage
    ''' <summary>
    ''' djFadeIN and djFadeOUT follow the NumericUpDown range and conversion rules noted at
    ''' nTimeout.
    ''' </summary>
    Friend WithEvents djFadeIN As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents djFadeOUT As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label66 As System.Windows.Forms.Label
    Friend WithEvents djOutro As System.Windows.Forms.TextBox
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents djIntro As System.Windows.Forms.TextBox
    Friend WithEvents Label67 As System.Windows.Forms.Label
    Friend WithEvents djsetoutro As System.Windows.Forms.Button
    Friend WithEvents djsetintro As System.Windows.Forms.Button
    Friend WithEvents LinkLabel5 As System.Windows.Forms.LinkLabel
    Friend WithEvents opttab9 As System.Windows.Forms.TabPage
    Friend WithEvents optpanel9 As System.Windows.Forms.Panel
    Friend WithEvents vstTabs As System.Windows.Forms.TabControl
    Friend WithEvents vstTabA As System.Windows.Forms.TabPage
    Friend WithEvents vstTabB As System.Windows.Forms.TabPage
    Friend WithEvents vstTabC As System.Windows.Forms.TabPage
    ''' <summary>
    ''' Assigning a new Image to a PictureBox does not dispose the previous one. Code that swaps
    ''' pictures has to dispose the old Image itself, or its memory stays held until it is
    ''' collected.
    ''' </summary>
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents VSTlistA As kbVSTlist
    Friend WithEvents VSTlistB As kbVSTlist
    Friend WithEvents VSTlistC As kbVSTlist
    Friend WithEvents LinkLabel6 As System.Windows.Forms.LinkLabel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents mix32 As System.Windows.Forms.CheckBox
    Friend WithEvents panelVst16bit As System.Windows.Forms.Panel
    Friend WithEvents Label70 As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents LinkLabel7 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel8 As System.Windows.Forms.LinkLabel
    Friend WithEvents menudatedd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menudatemm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menudateyy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents GroupBox17 As System.Windows.Forms.GroupBox
    Friend WithEvents Label72 As System.Windows.Forms.Label
    ''' <summary>
    ''' nwaveoutbuffer and numWaveOutBufferC are separate NumericUpDown controls, each under the
    ''' range rule noted at nTimeout. Nothing in these declarations keeps their values in step.
    ''' </summary>
    Friend WithEvents nwaveoutbuffer As System.Windows.Forms.NumericUpDown
    ''' <summary>
    ''' The cmgp items cmgpreload, cmgpSave, cmgpAdd and cmgpDel are each separate WithEvents
    ''' fields, so each can be bound by its own Handles clause. One handler can also list several of
    ''' them and tell them apart by its sender argument.
    ''' </summary>
    Friend WithEvents cmgp As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmgpreload As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmgpSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmgpAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmgpDel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents labHelper As System.Windows.Forms.Label
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A ToolStripComboBox wraps a ComboBox inside a menu, so it has the same SelectedIndex -1 case
    ''' noted at cTTSEngine. The user can reach it only while its menu is open.
    ''' </summary>
    Friend WithEvents ThumbQ As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents cSidechain As System.Windows.Forms.CheckBox
    Friend WithEvents CheckDicBench As System.Windows.Forms.CheckBox
    Friend WithEvents cTextOptim As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' cProjCover, cDefaultCover and cShrinkonly are separate menu items. As noted at cAspect,
    ''' their Checked states do not clear one another, so any either-or rule among them must be kept
    ''' by handler code.
    ''' </summary>
    Friend WithEvents cProjCover As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cDefaultCover As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cShrinkonly As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cDisableSpeakProgress As System.Windows.Forms.CheckBox
    Friend WithEvents LinkLabel9 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel11 As System.Windows.Forms.LinkLabel
    Friend WithEvents btnStats As wyDay.Controls.SplitButton
    Friend WithEvents statsMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents statCommon As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents statHistory As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents statClear As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuSubIndex As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuSubCount As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cCopyImages As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' GlobalPresets is one of four PresetListControl fields, together with ElanPresets,
    ''' SSMLPresets and SXMLPresets. Code written for that type can treat those four alike.
    ''' </summary>
    Friend WithEvents GlobalPresets As PresetListControl
    ''' <summary>
    ''' This preset list is a PresetListControl2, a different type from the PresetListControl used
    ''' for the other preset lists. Code written against one type does not apply to this one without
    ''' change.
    ''' </summary>
    Friend WithEvents SoXPresets As PresetListControl2
    Friend WithEvents SpeechStyle As SpeechStyleControl3
    Friend WithEvents optpanel10 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cDicHash As System.Windows.Forms.ComboBox
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents cLinks As System.Windows.Forms.CheckBox
    Friend WithEvents cWriteDialog As System.Windows.Forms.CheckBox
    Friend WithEvents cOptimizePost As System.Windows.Forms.CheckBox
    Friend WithEvents LinkLabel10 As System.Windows.Forms.LinkLabel
    Friend WithEvents panelPicture As System.Windows.Forms.Panel
    Friend WithEvents TabBug As System.Windows.Forms.TabPage
    Friend WithEvents optPanel11 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cTroubleShootDisableSpeechlib As System.Windows.Forms.CheckBox
    Friend WithEvents cTroubleShootDisableNet As System.Windows.Forms.CheckBox
    Friend WithEvents LinkLabel13 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel12 As System.Windows.Forms.LinkLabel
    Friend WithEvents GroupBox19 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' tbBlackListSpeechlib and tbBlackListNet are plain TextBoxes. With Multiline on, the Lines
    ''' property splits Text at line breaks, and a trailing line break adds a final empty entry that
    ''' code reading the list has to skip.
    ''' </summary>
    Friend WithEvents tbBlackListSpeechlib As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox18 As System.Windows.Forms.GroupBox
    Friend WithEvents tbBlackListNet As System.Windows.Forms.TextBox
    Friend WithEvents menuTagThumb As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents numWaveOutBufferC As System.Windows.Forms.NumericUpDown
    Friend WithEvents LinkLabel14 As System.Windows.Forms.LinkLabel

    ''' <summary>
    ''' Dim at class level declares a Private field, the same access as the Private fields near it.
    ''' This also applies to the other Dim fields in this class.
    ''' </summary>
    Dim hlp As kbHelpPopup
    ''' <summary>
    ''' Friend, so any code in the assembly can read and set it. As a Boolean it starts False.
    ''' </summary>
    Friend Loaded As Boolean
    ''' <summary>
    ''' Friend and Nothing until assigned. Code that uses it has to allow for it still being
    ''' Nothing.
    ''' </summary>
    Friend ReturnForm As System.Windows.Forms.Form

    Private lame As LameParam
    ''' <summary>
    ''' Friend, so code elsewhere in the same assembly can assign it, and the form's own code then
    ''' works with whatever value was assigned last.
    ''' </summary>
    Friend Settings As kbSettings
    ''' <summary>
    ''' This field is not declared WithEvents, so Handles clauses cannot bind to the TextBox held
    ''' here and its events reach code only through AddHandler. It is Nothing until assigned.
    ''' </summary>
    Private activeTb As System.Windows.Forms.TextBox
    Dim TTSFormat As FormatSelector

    Dim sw As StopWatchList
    ''' <summary>
    ''' RaiseEvent on this event does nothing when no handler is attached. Raising it before any
    ''' listener subscribes throws no error, and that notification is simply lost.
    ''' </summary>
    Event SoxResampleFrequencyChanged As EventHandler
    ''' <summary>
    ''' Starts at 0. Its declaration has no tie to the cApiSAPI5 and cApiDotNet radio buttons, so
    ''' any agreement between its value and those buttons is kept only by the code that assigns it.
    ''' </summary>
    Dim cApi As Integer

    ''' <summary>
    ''' The array is declared without bounds, so it is Nothing until an array is assigned. Reading
    ''' Length or running For Each over it before then throws NullReferenceException.
    ''' </summary>
    Dim tagHelperProjects() As kbProject
    ''' <summary>
    ''' Typed as the nested kbProject.kbProjectBlock and holds a single value, unlike
    ''' tagHelperProjects above, which is an array of kbProject.
    ''' </summary>
    Dim tagHelperBlock As kbProject.kbProjectBlock
    ''' <summary>
    ''' Rectangle is a structure, so each of these three starts as an all-zero rectangle rather than
    ''' Nothing. Assigning one copies its values instead of sharing a reference, so changing a copy
    ''' leaves the field untouched.
    ''' </summary>
    Private grapha, graphb, graphc As System.Drawing.Rectangle
    ''' <summary>
    ''' Starts at 0, and its declaration places no bound on it. Any range it must stay within is
    ''' enforced only by the code that sets it.
    ''' </summary>
    Private graphindex As Integer
    ''' <summary>
    ''' Starts at 0, so code that reads it before any assignment gets 0.
    ''' </summary>
    Dim _ImageQuality As Integer
    ''' <summary>
    ''' As with the resample event, raising this with no subscriber is a silent no-op. Listeners
    ''' must subscribe before the first change they need to see.
    ''' </summary>
    Event SoxChannelsChanged As EventHandler

End Class
End Namespace
