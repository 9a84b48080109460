Imports System.Reflection
Imports System.Runtime.InteropServices

Namespace belvinia
''' <summary>
''' The Windows calls the forms make. Where user32 or powrprof is missing (Mono on Linux) the
''' first failed call switches to a managed answer, so the caller goes on: SendMessage is handed
''' to the control's own WndProc, HideCaret does nothing, GetForegroundWindow gives the active
''' form and hibernation counts as not allowed.
''' </summary>
Friend Class Pinvoke
    Private Declare Auto Function SendMessageW Lib "user32.dll" Alias "SendMessage" (ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
    Private Declare Function HideCaretW Lib "user32.dll" Alias "HideCaret" (ByVal hWnd As IntPtr) As Boolean
    Private Declare Function GetForegroundWindowW Lib "user32.dll" Alias "GetForegroundWindow" () As IntPtr
    Private Declare Function IsPwrHibernateAllowedW Lib "powrprof.dll" Alias "IsPwrHibernateAllowed" () As Boolean
    Private Declare Function SetSuspendStateW Lib "powrprof.dll" Alias "SetSuspendState" (ByVal Hibernate As Boolean, ByVal ForceCritical As Boolean, ByVal DisableWakeEvent As Boolean) As Boolean

    Private Shared NoUser32 As Boolean = Environment.OSVersion.Platform <> PlatformID.Win32NT

    Public Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
        If Not NoUser32 Then
            Try
                Return SendMessageW(hWnd, Msg, wParam, lParam)
            Catch ex As Exception When TypeOf ex Is DllNotFoundException OrElse TypeOf ex Is EntryPointNotFoundException
                NoUser32 = True
            End Try
        End If
        ' The control handles the message itself, as the window procedure would.
        Dim ctl As Control = Control.FromHandle(hWnd)
        If ctl Is Nothing Then Return IntPtr.Zero
        Dim args() As Object = {Message.Create(hWnd, Msg, wParam, lParam)}
        GetType(Control).GetMethod("WndProc", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(ctl, args)
        Return CType(args(0), Message).Result
    End Function

    Public Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
        Return SendMessage(hWnd, Msg, New IntPtr(wParam), New IntPtr(lParam)).ToInt32
    End Function

    Public Shared Function HideCaret(ByVal hWnd As IntPtr) As Boolean
        If NoUser32 Then Return False
        Try
            Return HideCaretW(hWnd)
        Catch ex As Exception When TypeOf ex Is DllNotFoundException OrElse TypeOf ex Is EntryPointNotFoundException
            NoUser32 = True
            Return False
        End Try
    End Function

    Public Shared Function GetForegroundWindow() As IntPtr
        If Not NoUser32 Then
            Try
                Return GetForegroundWindowW()
            Catch ex As Exception When TypeOf ex Is DllNotFoundException OrElse TypeOf ex Is EntryPointNotFoundException
                NoUser32 = True
            End Try
        End If
        Dim f As Form = Form.ActiveForm
        If f Is Nothing Then Return IntPtr.Zero
        Return f.Handle
    End Function

    Public Shared Function IsPwrHibernateAllowed() As Boolean
        Try
            Return IsPwrHibernateAllowedW()
        Catch ex As Exception When TypeOf ex Is DllNotFoundException OrElse TypeOf ex Is EntryPointNotFoundException
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Suspends or hibernates the system (frmShutDown). Where powrprof is missing the same call is
    ''' handed to rundll32.exe on PATH (here the stand-in in stubs/, which only records it).
    ''' </summary>
    Public Shared Function SetSuspendState(ByVal Hibernate As Boolean, ByVal ForceCritical As Boolean, ByVal DisableWakeEvent As Boolean) As Boolean
        Try
            Return SetSuspendStateW(Hibernate, ForceCritical, DisableWakeEvent)
        Catch ex As Exception When TypeOf ex Is DllNotFoundException OrElse TypeOf ex Is EntryPointNotFoundException
            Process.Start("rundll32.exe", "powrprof.dll,SetSuspendState " & If(Hibernate, 1, 0) & "," & If(ForceCritical, 1, 0) & "," & If(DisableWakeEvent, 1, 0))
            Return True
        End Try
    End Function
End Class
End Namespace
