' Raises shared MouseDown and MouseUp events whenever the left button is pressed or released in
' this application's thread. On Windows NT it installs a thread-local WH_MOUSE hook whose callback
' samples the button state. On other platforms it registers itself as a message filter and watches
' the button messages. Both paths share _bButtonDown, so each press yields one MouseDown followed
' by one MouseUp, and creating an instance starts the watching.
Imports System.Runtime.InteropServices
Imports System.Windows.Forms


Public Class MouseHook
    Implements IMessageFilter
    ' See WinUser.h

    Private Const WM_LBUTTONDOWN As Integer = &H201
    Private Const WM_LBUTTONUP As Integer = &H202

    Public Const WH_MOUSE As Integer = 7

    Public Delegate Function HookProc(ByVal nCode As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As Integer

    Public Declare Function SetWindowsHookEx Lib "user32.dll" Alias "SetWindowsHookEx" (ByVal idHook As Integer, ByVal lpfn As HookProc, ByVal hInstance As IntPtr, ByVal threadId As Integer) As Integer
    Public Declare Function UnhookWindowsHookEx Lib "user32.dll" Alias "UnhookWindowsHookEx" (ByVal idHook As Integer) As Boolean
    Public Declare Function CallNextHookEx Lib "user32.dll" Alias "CallNextHookEx" (ByVal idHook As Integer, ByVal nCode As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As Integer
    Public Declare Function GetAsyncKeyState Lib "user32.dll" Alias "GetAsyncKeyState" (ByVal vKey As System.Windows.Forms.Keys) As Short

    <StructLayout(LayoutKind.Sequential)> Public Class POINT
        Public x As Integer
        Public y As Integer
    End Class

    <StructLayout(LayoutKind.Sequential)> Public Class MouseHookStruct
        Public pt As POINT
        Public hwnd As Integer
        Public wHitTestCode As Integer
        Public dwExtraInfo As Integer
    End Class

    Public Shared Event MouseDown(ByVal sender As Object, ByVal e As EventArgs)
    Public Shared Event MouseUp(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' Holding the delegate in a field keeps it reachable while native code holds its pointer. A
    ''' delegate that lived only in a local could be collected while the hook is still installed.
    ''' </summary>
    Dim MouseHookProcedure As HookProc

    Shared _bButtonDown As Boolean = False
    Shared hHook As Integer = 0

    Public Shared Function MouseHookProc(ByVal nCode As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As Integer

        If (nCode >= 0) Then
            ' GetAsyncKeyState returns a negative value while the key is down, because its high
            ' bit is set; zero means the button is up.
            If Not _bButtonDown And GetAsyncKeyState(System.Windows.Forms.Keys.LButton) < 0 Then
                RaiseEvent MouseDown(Nothing, New EventArgs)
                _bButtonDown = True

            ElseIf _bButtonDown And GetAsyncKeyState(System.Windows.Forms.Keys.LButton) = 0 Then
                RaiseEvent MouseUp(Nothing, New EventArgs)
                _bButtonDown = False
            End If
        End If

        ' Passing the call on keeps any other hooks in the chain working whatever this one does.
        Return CallNextHookEx(hHook, nCode, wParam, lParam)

    End Function

    Private Sub _Hook()
        ' Because hHook is Shared, this toggles. With no hook it installs one for the current
        ' native thread; otherwise it removes the existing one.
        If (hHook = 0) Then
            Me.MouseHookProcedure = New HookProc(AddressOf MouseHookProc)
            hHook = SetWindowsHookEx(WH_MOUSE, MouseHookProcedure, IntPtr.Zero, AppDomain.GetCurrentThreadId())
            If (hHook = 0) Then
                MessageBox.Show("SetWindowsHookEx Failed")
                Return
            End If
        Else
            Dim ret As Boolean = UnhookWindowsHookEx(hHook)
            If (ret = False) Then
                MessageBox.Show("UnhookWindowsHookEx Failed")
                Return
            End If
            hHook = 0
        End If
    End Sub

    ''' <summary>
    ''' Where user32 is missing (Mono on Linux), a message filter on the application's loop raises
    ''' the same events from the left button messages.
    ''' </summary>
    Public Sub New()
        If Environment.OSVersion.Platform = PlatformID.Win32NT Then
            Me._Hook()
        Else
            Application.AddMessageFilter(Me)
        End If
    End Sub

    Public Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
        If m.Msg = WM_LBUTTONDOWN AndAlso Not _bButtonDown Then
            _bButtonDown = True
            RaiseEvent MouseDown(Nothing, New EventArgs)
        ElseIf m.Msg = WM_LBUTTONUP AndAlso _bButtonDown Then
            _bButtonDown = False
            RaiseEvent MouseUp(Nothing, New EventArgs)
        End If
        ' Returning False lets the message continue to its control, so the filter only observes
        ' clicks.
        Return False
    End Function
End Class
