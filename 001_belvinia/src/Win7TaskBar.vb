' Wraps the Windows taskbar COM object so that a form can show progress on its taskbar button. The
' constructor creates the object only on Windows 7 or later and calls HrInit on it. If creation
' throws, the exception is swallowed and the interface field stays Nothing. Supported reports that
' state, and Progress and ProgressState return without doing anything when it holds. Both of these
' calls use the handle of the form passed to the constructor. Of the interface's methods, only
' SetProgressValue and SetProgressState are called here.
Imports System.Runtime.InteropServices

Namespace belvinia
Friend Class Win7TaskBar
    ''' <summary>
    ''' With an IUnknown-based interface, calls bind by vtable slot position, so every method must
    ''' stay in this exact order, including the ones never called. Reordering or removing any of
    ''' them would invoke the wrong native method.
    ''' </summary>
    <ComImportAttribute()> _
<GuidAttribute("ea1afb91-9e28-4b86-90e9-9e9f8a5eefaf"), InterfaceTypeAttribute(ComInterfaceType.InterfaceIsIUnknown)> _
    Private Interface ITaskbarList3
        ' ITaskbarList
        <PreserveSig()> _
        Sub HrInit()
        <PreserveSig()> _
        Sub AddTab(ByVal hwnd As IntPtr)
        <PreserveSig()> _
        Sub DeleteTab(ByVal hwnd As IntPtr)
        <PreserveSig()> _
        Sub ActivateTab(ByVal hwnd As IntPtr)
        <PreserveSig()> _
        Sub SetActiveAlt(ByVal hwnd As IntPtr)

        ' ITaskbarList2
        <PreserveSig()> _
        Sub MarkFullscreenWindow(ByVal hwnd As IntPtr, <MarshalAs(UnmanagedType.Bool)> ByVal fFullscreen As Boolean)

        ' ITaskbarList3
        Sub SetProgressValue(<[In]()> ByVal hwnd As IntPtr, <[In]()> ByVal ullCompleted As UInt64, <[In]()> ByVal ullTotal As UInt64)
        Sub SetProgressState(<[In]()> ByVal hwnd As IntPtr, <[In]()> ByVal tbpFlags As TBPFLAG)
        Sub RegisterTab(ByVal hwndTab As IntPtr, ByVal hwndMDI As IntPtr)
        Sub UnregisterTab(ByVal hwndTab As IntPtr)
        Sub SetTabOrder(ByVal hwndTab As IntPtr, ByVal hwndInsertBefore As IntPtr)
        Sub SetTabActive(ByVal hwndTab As IntPtr, ByVal hwndMDI As IntPtr, ByVal tbatFlags As TBATFLAG)
        Sub ThumbBarAddButtons(ByVal hwnd As IntPtr, ByVal cButtons As UInteger, <MarshalAsAttribute(UnmanagedType.LPArray)> ByVal pButtons As THUMBBUTTON())
        Sub ThumbBarUpdateButtons(ByVal hwnd As IntPtr, ByVal cButtons As UInteger, <MarshalAsAttribute(UnmanagedType.LPArray)> ByVal pButtons As THUMBBUTTON())
        Sub ThumbBarSetImageList(ByVal hwnd As IntPtr, ByVal himl As IntPtr)
        Sub SetOverlayIcon(ByVal hwnd As IntPtr, ByVal hIcon As IntPtr, <MarshalAsAttribute(UnmanagedType.LPWStr)> ByVal pszDescription As String)
        Sub SetThumbnailTooltip(ByVal hwnd As IntPtr, <MarshalAsAttribute(UnmanagedType.LPWStr)> ByVal pszTip As String)
        Sub SetThumbnailClip(ByVal hwnd As IntPtr, ByRef prcClip As RECT)
    End Interface

    ''' <summary>
    ''' New CTaskbarList creates the COM object by this class identifier. The runtime then queries
    ''' it for ITaskbarList3 when the result is assigned to that interface type.
    ''' </summary>
    <ComImportAttribute()> _
    <GuidAttribute("56fdf344-fd6d-11d0-958a-006097c9a090")> _
    <ClassInterfaceAttribute(ClassInterfaceType.None)> _
    Private Class CTaskbarList
    End Class

    ''' <summary>
    ''' Sequential layout keeps the four Integer fields in native order.
    ''' </summary>
    <StructLayoutAttribute(LayoutKind.Sequential)> _
    Private Structure RECT
        Public left As Integer
        Public top As Integer
        Public right As Integer
        Public bottom As Integer

        Public Sub New(ByVal left As Integer, ByVal top As Integer, ByVal right As Integer, ByVal bottom As Integer)
            Me.left = left
            Me.top = top
            Me.right = right
            Me.bottom = bottom
        End Sub
    End Structure

    ''' <summary>
    ''' Friend because callers pass these values to ProgressState, which hands them to the taskbar
    ''' unchanged.
    ''' </summary>
    Friend Enum TBPFLAG
        TBPF_NOPROGRESS = 0
        TBPF_INDETERMINATE = &H1
        TBPF_NORMAL = &H2
        TBPF_ERROR = &H4
        TBPF_PAUSED = &H8
    End Enum

    Private Enum TBATFLAG
        TBATF_USEMDITHUMBNAIL = &H1
        TBATF_USEMDILIVEPREVIEW = &H2
    End Enum

    Private Enum THBMASK
        THB_BITMAP = &H1
        THB_ICON = &H2
        THB_TOOLTIP = &H4
        THB_FLAGS = &H8
    End Enum

    Private Enum THBFLAGS
        THBF_ENABLED = &H0
        THBF_DISABLED = &H1
        THBF_DISMISSONCLICK = &H2
        THBF_NOBACKGROUND = &H4
        THBF_HIDDEN = &H8
    End Enum

    ''' <summary>
    ''' szTip is marshaled as a fixed inline buffer of 260 characters, and its character width
    ''' follows CharSet.Auto.
    ''' </summary>
    <StructLayoutAttribute(LayoutKind.Sequential, CharSet:=CharSet.Auto)> _
    Private Structure THUMBBUTTON
        <MarshalAsAttribute(UnmanagedType.U4)> _
        Public dwMask As THBMASK
        Public iId As UInteger
        Public iBitmap As UInteger
        Public hIcon As IntPtr
        <MarshalAsAttribute(UnmanagedType.ByValTStr, SizeConst:=260)> _
        Public szTip As String
        <MarshalAsAttribute(UnmanagedType.U4)> _
        Public dwFlags As THBFLAGS
    End Structure

    Private frm As Form
    Private w7tb As ITaskbarList3

    ''' <summary>
    ''' Compares against version 6.1, so 6.0 returns False while 6.1 and 10.0 return True.
    ''' </summary>
    Private Function IsWin7orLater() As Boolean
        Return Environment.OSVersion.Version >= New Version(6, 1)
    End Function

    Sub New(ByVal frm As Form)
        Me.frm = frm

        If IsWin7orLater() Then
            ' A failure here leaves w7tb as Nothing, because the assignment never completes. Every
            ' later call then becomes a no-op.
            Try
                w7tb = New CTaskbarList
                w7tb.HrInit()
            Catch ex As Exception
            End Try
        End If
    End Sub

    Public ReadOnly Property Supported() As Boolean
        Get
            Return w7tb IsNot Nothing
        End Get
    End Property

    Friend Sub Progress(aValue As Integer, Optional maxValue As Integer = 100)
        ' A maxValue of 0 or 1 is ignored entirely.
        If maxValue <= 1 OrElse frm Is Nothing OrElse w7tb Is Nothing Then Return

        ' The value is clamped into 1..maxValue. For example, Progress(0) shows 1 of 100,
        ' Progress(-5) also shows 1 of 100, and Progress(150) shows 100 of 100. The Integer
        ' arguments widen to UInt64.
        w7tb.SetProgressValue(frm.Handle, Math.Min(Math.Max(1, aValue), maxValue), maxValue)
    End Sub

    Friend Sub ProgressState(s As TBPFLAG)
        If frm Is Nothing OrElse w7tb Is Nothing Then Return

        w7tb.SetProgressState(frm.Handle, s)
    End Sub
End Class
End Namespace
