' A RichTextBox that reads and sets its vertical scroll offset in pixels, centres and selects a
' range, scrolls by single lines and returns the visible text. Offsets are measured from the top
' of character 0 via GetPositionFromCharIndex and applied with EM_SETSCROLLPOS. The VScrollValue
' setter records the direction in dy, and the LineUpDelay tick scrolls one more line that way.
Imports System.Runtime.InteropServices

Namespace belvinia
Friend Class rtbdb
    Inherits RichTextBox
    Const SBS_HORZ As Integer = 0
    Const SBS_VERT As Integer = 1
    Const WM_VSCROLL As Integer = &H115
    Const WM_HSCROLL As Integer = &H114
    Const SB_THUMBPOSITION As Integer = 4
    Const SB_TOP As Integer = 6
    Const SB_BOTTOM As Integer = 7
    ' Needed functions and constants:
    Private Declare Auto Function PostMessage Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal Msg As UInteger, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As Boolean
    Private Declare Auto Function SendMessage Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal Msg As UInteger, ByVal wParam As IntPtr, ByRef lParam As System.Drawing.Point) As Boolean

    <DllImport("user32.dll", CharSet:=CharSet.Auto)>
    Public Shared Function GetScrollPos(ByVal hWnd As IntPtr, ByVal nBar As Int32) As Int32
    End Function

    <DllImport("user32.dll")>
    Private Shared Function SetScrollPos(ByVal hWnd As IntPtr, ByVal nBar As Integer, ByVal nPos As Integer, ByVal bRedraw As Boolean) As Integer
    End Function

    Private Declare Auto Function GetScrollRange Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal nBar As Int32, ByRef lpMinPos As Int32, ByRef lpMaxPos As Int32) As Int32

    ''' <summary>
    ''' Laid out like a Win32 POINT for EM_SETSCROLLPOS; x stays zero, so only the vertical position
    ''' changes.
    ''' </summary>
    Private Structure ptt
        Public x As UInt32
        Public y As UInt32
    End Structure

    Private Declare Auto Function RtfScroll Lib "user32.dll" Alias "SendMessage" (ByVal hWnd As IntPtr, ByVal Msg As Int32, ByVal wParam As IntPtr, ByRef lParam As ptt) As Int32
    Private Declare Auto Function RtfScrollL Lib "user32.dll" Alias "SendMessage" (ByVal hWnd As IntPtr, ByVal Msg As Int32, ByVal wParam As IntPtr, ByRef lParam As UInt64) As Int32

    Private Const WM_USER As Integer = &H400
    Private Const EM_GETSCROLLPOS As Integer = WM_USER + 221
    Private Const EM_SETSCROLLPOS As Integer = WM_USER + 222

    ''' <summary>
    ''' dy is +1 after scrolling down and -1 after scrolling up, and it keeps its old value when the
    ''' offset was unchanged.
    ''' </summary>
    Private prevval As Int32 = -1
    Private dy As Int32 = 0

    Public Overrides Property Text As String
        Get

            Return MyBase.Text

        End Get
        Set(ByVal value As String)
            MyBase.Text = value
        End Set
    End Property

    Private Const SB_VERT As Integer = 1
    Private Const SB_HORZ As Integer = 0

    ''' <summary>
    ''' Puts the character at pos about half a height below the top, then selects ln characters.
    ''' Example: character 0 at Y=-100, target at Y=400, Height=300 gives 400+100+1-150=351.
    ''' </summary>
    Public Sub HL(pos As Integer, ln As Integer)
        Dim ndl As Integer
        Dim ps1 As System.Drawing.Point = GetPositionFromCharIndex(0)
        ndl = CInt(GetPositionFromCharIndex(pos).Y - ps1.Y + 1 - Me.Height / 2)
        ' Clamped because the setter converts the value to unsigned.
        If ndl < 0 Then ndl = 0
        VScrollValue = ndl
        SelectionStart = pos
        SelectionLength = ln
    End Sub

    Public Property VScrollValue As Int32
        Get

            ' The character at the top-left corner is the first visible one; its Y, floored at 0,
            ' minus character 0's Y gives the offset. Example: -240 and 0 give 241.
            Dim fc As Int32
            Dim zp As System.Drawing.Point = GetPositionFromCharIndex(0)
            fc = GetCharIndexFromPosition(New System.Drawing.Point(0, 0))
            If fc < 0 Then Return 0
            Dim ln1 As System.Drawing.Point = GetPositionFromCharIndex(fc)
            If ln1.Y < 0 Then ln1.Y = 0

            Return CInt(ln1.Y - zp.Y + 1)
        End Get
        Set(ByVal value As Int32)


            prevval = VScrollValue
            If prevval <> value Then
                If prevval > value Then
                    dy = -1
                ElseIf prevval < value Then
                    dy = 1
                Else
                    dy = 0
                End If
            End If
            Dim a As ptt
            a.y = CUInt(value)

            RtfScroll(Handle, EM_SETSCROLLPOS, 0, a)

        End Set
    End Property

    Private WithEvents LineUpDelay As New System.Windows.Forms.Timer() With
                    {.Enabled = False,
                    .Interval = 300
                    }

    ''' <summary>
    ''' Runs once per start: it stops itself, then sends one WM_VSCROLL in the dy direction (wParam
    ''' 1 means line down, 0 means line up).
    ''' </summary>
    Private Sub Lineup(sender As Object, e As EventArgs) Handles LineUpDelay.Tick
        LineUpDelay.Stop()
        If dy = 1 Then Pinvoke.SendMessage(Handle, WM_VSCROLL, 1, 0)
        If dy = -1 Then Pinvoke.SendMessage(Handle, WM_VSCROLL, 0, 0)
    End Sub

    ''' <summary>
    ''' A positive d scrolls one line down; zero or a negative d scrolls one line up.
    ''' </summary>
    Public Sub wScroll(d As Integer)
        If d > 0 Then
            Pinvoke.SendMessage(Handle, WM_VSCROLL, 1, 0)
        Else
            Pinvoke.SendMessage(Handle, WM_VSCROLL, 0, 0)
        End If
    End Sub

    ''' <summary>
    ''' Distance from the first to the last character's top, less the height, floored at zero.
    ''' Example: 0 and 900 with Height 300 give 601.
    ''' </summary>
    Public ReadOnly Property VScrollMax As Int32
        Get
            Dim ln As System.Drawing.Point
            Dim ln1 As System.Drawing.Point
            If TextLength = 0 Then Return 0
            Dim ndl As Int32
            ln = GetPositionFromCharIndex(0)
            ln1 = GetPositionFromCharIndex(TextLength - 1)
            ndl = CInt(ln1.Y - ln.Y + 1 - Me.Height)
            If ndl < 0 Then ndl = 0
            Return ndl
        End Get
    End Property

    Public ReadOnly Property GetVisibleText
        Get
            ' Takes the text between the near top-left and bottom-right corners, widening bare LF
            ' breaks to CR+LF; it returns "" unless the end index is past the start.
            Dim fc As Integer = GetCharIndexFromPosition(New System.Drawing.Point(1, 3))
            Dim ec As Integer = GetCharIndexFromPosition(New System.Drawing.Point(Me.Width - 1, Me.Height - 1))
            If ec > fc Then
                Return Text.Substring(fc, ec - fc).Replace(vbLf, vbNewLine)
            Else
                Return ""
            End If
        End Get
    End Property

    Public Sub New()
        MyBase.New()
    End Sub
End Class
End Namespace
