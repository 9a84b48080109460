' Holds the declarations for a Windows Forms window and how it is torn down. There is one
' WithEvents field for each menu item, toolbar button, list view, image list, label and search
' box, plus private fields that keep state between event handlers. Because the control fields are
' WithEvents, methods of this class can take their events through Handles clauses. The only method
' disposes the components container before handing off to the base Form, so anything registered in
' that container is released together with the form.
Imports System.Windows.Forms

Namespace belvinia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmWrite
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Container for the form's non-visual components. It stays Nothing until it is assigned, which
    ''' is why Dispose checks it before disposing it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Because these fields are WithEvents, assigning a different control to one moves every
    ''' Handles-bound handler from the old instance to the new one. Setting the field to Nothing
    ''' detaches those handlers.
    ''' </summary>
    Friend WithEvents tAutomation As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ilAA As System.Windows.Forms.ImageList
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnStop As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents tStopForced As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tStopWait As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tStopDefMenu As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' ListView1 and ListStat share the ListViewDB type from modMisc, so whatever that type adds
    ''' over a plain ListView applies to both lists alike.
    ''' </summary>
    Friend WithEvents ListView1 As modMisc.ListViewDB
    Friend WithEvents ListStat As modMisc.ListViewDB
    Friend WithEvents tDefStopForced As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tDefStopWait As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tDefStopAsk As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmenuHeader As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mShowAuthor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mShowSeq As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tChangeLog As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ilState As System.Windows.Forms.ImageList
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents mmFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mmOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mmPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents УдалитьКнигуToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mmClearLib As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mmProj As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mmOptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mmSettings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mmExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mmInfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mmAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mmReadMe As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mmChangeLog As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mmUpdate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mmDic As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mmDiced As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mmDicList As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mmWrite As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mmStop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mmAutomation As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mmShowMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mmShowToolBar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmauto As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tAutoNope As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents aaMessage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents aaRunSub As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents aaOpenRootFolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents aaOpenLastFolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents aaOpePlaylist As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents aaRunCmd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents aaShutDownSub As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents aaShutdownNope As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents aaExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents aaShutDown As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents aaSuspend As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents aaHibernate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mmColumns As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tOptions As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents mmShowStat As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mmStartWrite As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lmDebug As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lmCombineProj As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mmDicTest As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmDicTest As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lst9 As System.Windows.Forms.Label
    Friend WithEvents lCPU As System.Windows.Forms.Label
    Friend WithEvents btnProj As System.Windows.Forms.ToolStripButton
    Friend WithEvents mmToolBarButtons As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mmShowBtnProj As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mmGlobalProfiles As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mLibOwnerDraw As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents rDropMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents rdAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents rdCombine As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents rdAppend As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mmOpenCombine As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tOpenFileCombine As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tDicHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mmDicHelp As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' These two column headers are kept as fields so code can reach them directly instead of
    ''' looking them up by index in the Columns collection.
    ''' </summary>
    Friend WithEvents lCreated As System.Windows.Forms.ColumnHeader
    Friend WithEvents lModified As System.Windows.Forms.ColumnHeader
    Friend WithEvents mShowCreated As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mShowModified As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents rdUpdate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tStats As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mmShowFilter As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The custom search box is also declared WithEvents, so its events can be handled with Handles
    ''' clauses like those of the standard controls above.
    ''' </summary>
    Friend WithEvents SearchTextBox21 As userinterface.SearchTextBox
    Friend WithEvents DbgToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mmDicUpdateAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tDbg As System.Windows.Forms.ToolStripMenuItem

#Region "KBT"
#End Region

    ''' <summary>
    ''' The fields from here down are not WithEvents. Any event they raise has to be hooked with
    ''' AddHandler rather than Handles.
    ''' </summary>
    Private KBW As kbTextToSpeech.kbTTSWriter
    ''' <summary>
    ''' DateTime is a value type, so this field holds DateTime.MinValue until it is first assigned.
    ''' </summary>
    Private startTime As DateTime
    ''' <summary>
    ''' Both strings are Nothing until assigned, so code that reads them has to allow for that case.
    ''' </summary>
    Private LastFolder As String
    Private LastPlayList As String
    Private w7tb As Win7TaskBar

    ''' <summary>
    ''' The two resizers are separate instances, so state held by one is not shared with the other.
    ''' </summary>
    Private LibColumnResizer As userinterface.ListviewColumnResizer
    Private StatColumnResizer As userinterface.ListviewColumnResizer

    ''' <summary>
    ''' ToolStripControlHost wraps an ordinary Control so it can be placed among ToolStrip items.
    ''' This field keeps a reference to that host object.
    ''' </summary>
    Private SearchTextBoxHost As ToolStripControlHost
    Private SortC As Integer

#Region "Context Menu Rdrop handlers"
#End Region

#Region "DragDrop"
    ''' <summary>
    ''' At class level, Dim declares a Private field. The list is Nothing until it is created with
    ''' New, so adding to it before then raises a NullReferenceException.
    ''' </summary>
    Dim dropbunch As List(Of String)
#End Region

    ''' <summary>
    ''' Size and FormWindowState are value types, so these fields start as Size.Empty (0 by 0) and
    ''' FormWindowState.Normal rather than Nothing. A stored size that was never set therefore shows
    ''' up as zero width and height.
    ''' </summary>
    Private fSize As Size
    Private fState As FormWindowState
    ''' <summary>
    ''' These three integers start at 0 for each new form instance. They are shared by every method
    ''' of the class that reads or writes them.
    ''' </summary>
    Private aStp As Integer
    Private srcS As Integer
    Private FlashCount As Integer

    ''' <summary>
    ''' DebuggerNonUserCode makes the debugger step over this method when Just My Code is enabled.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally ensures MyBase.Dispose still runs if disposing the container throws, so the
        ' base Form can release its window handle and child controls.
        Try
            ' disposing is False when the call comes from the finalizer, and other managed objects
            ' may already be finalized then. The container is therefore touched only on an
            ' explicit Dispose. AndAlso short-circuits, so a Nothing container is never
            ' dereferenced.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
End Namespace
