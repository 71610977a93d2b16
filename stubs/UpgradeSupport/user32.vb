' Stands in for UpgradeSupport.SafeNative.user32: the window calls modMain, modCenterMsgbox,
' frmNewGridEditor and EFMCom make, done on this process's Windows Forms windows (a handle is
' found through Control.FromHandle; the top-level windows are the open forms).
Imports System.Runtime.CompilerServices
Imports UpgradeSupport.UnsafeNative.Structures

Namespace UpgradeSupport.SafeNative

    Public NotInheritable Class user32
        Private Sub New()
        End Sub

        Public Delegate Function EnumWindowsProc(hWnd As Integer, lParam As Integer) As Integer
        Public Delegate Function HookProc(nCode As Integer, wParam As Integer, lParam As Integer) As Integer

        Private Const GW_HWNDFIRST As Integer = 0
        Private Const GW_HWNDLAST As Integer = 1
        Private Const GW_HWNDNEXT As Integer = 2
        Private Const GW_HWNDPREV As Integer = 3
        Private Const GW_OWNER As Integer = 4
        Private Const GW_CHILD As Integer = 5
        Private Const HWND_TOP As Integer = 0
        Private Const HWND_BOTTOM As Integer = 1
        Private Const HWND_TOPMOST As Integer = -1
        Private Const HWND_NOTOPMOST As Integer = -2
        Private Const SWP_NOSIZE As Integer = &H1
        Private Const SWP_NOMOVE As Integer = &H2
        Private Const SWP_NOZORDER As Integer = &H4
        Private Const SWP_NOACTIVATE As Integer = &H10
        Private Const SW_HIDE As Integer = 0
        Private Const SW_SHOWNORMAL As Integer = 1
        Private Const SW_SHOWMINIMIZED As Integer = 2
        Private Const SW_SHOWMAXIMIZED As Integer = 3
        Private Const SW_MINIMIZE As Integer = 6
        Private Const SW_SHOWMINNOACTIVE As Integer = 7
        Private Const SW_RESTORE As Integer = 9
        Private Const WM_CLOSE As Integer = &H10
        Private Const WH_CBT As Integer = 5
        Private Const HCBT_ACTIVATE As Integer = 5
        Private Const GWL_HINSTANCE As Integer = -6
        ' The desktop is no Windows Forms window; this handle stands for it (the parent of the open forms).
        Private Const DesktopWindow As Integer = &H10010

        Private Shared ReadOnly mHooks As New Dictionary(Of Integer, Timer)
        Private Shared mLastHook As Integer

        Private Shared Function ControlOf(hWnd As Integer) As Control
            If hWnd = 0 OrElse hWnd = DesktopWindow Then Return Nothing
            Dim ctl = Control.FromHandle(New IntPtr(hWnd))
            If ctl Is Nothing OrElse ctl.IsDisposed Then Return Nothing
            Return ctl
        End Function

        Private Shared Function HandleOf(ctl As Control) As Integer
            Return ctl.Handle.ToInt32()
        End Function

        ' The top-level windows: the open forms that have a window, in the order they were opened.
        Private Shared Function TopLevelWindows() As List(Of Control)
            Dim list As New List(Of Control)
            For Each frm As Form In Application.OpenForms
                If frm.IsHandleCreated AndAlso frm.TopLevel Then list.Add(frm)
            Next
            Return list
        End Function

        Private Shared Function ChildWindows(ctl As Control) As List(Of Control)
            Dim list As New List(Of Control)
            For Each child As Control In ctl.Controls
                If child.IsHandleCreated Then list.Add(child)
            Next
            Return list
        End Function

        Public Shared Function GetDesktopWindow() As Integer
            Return DesktopWindow
        End Function

        ''' <summary>The window in relation uCmd (GW_ values) to hWnd, or 0 when there is none.</summary>
        Public Shared Function GetWindow(hWnd As Integer, uCmd As Integer) As Integer
            Dim ctl = ControlOf(hWnd)
            Dim level As List(Of Control)
            If hWnd = DesktopWindow Then
                level = If(uCmd = GW_CHILD, TopLevelWindows(), Nothing)
                uCmd = GW_HWNDFIRST
            ElseIf ctl Is Nothing Then
                Return 0
            ElseIf uCmd = GW_OWNER Then
                Dim owner = If(TypeOf ctl Is Form, DirectCast(ctl, Form).Owner, Nothing)
                Return If(owner Is Nothing, 0, HandleOf(owner))
            ElseIf uCmd = GW_CHILD Then
                level = ChildWindows(ctl)
                uCmd = GW_HWNDFIRST
            Else
                level = If(ctl.Parent Is Nothing, TopLevelWindows(), ChildWindows(ctl.Parent))
            End If
            If level Is Nothing OrElse level.Count = 0 Then Return 0

            Dim index As Integer
            Select Case uCmd
                Case GW_HWNDFIRST : index = 0
                Case GW_HWNDLAST : index = level.Count - 1
                Case GW_HWNDNEXT : index = level.IndexOf(ctl) + 1
                Case GW_HWNDPREV : index = level.IndexOf(ctl) - 1
                Case Else : Return 0
            End Select
            If index < 0 OrElse index >= level.Count Then Return 0
            Return HandleOf(level(index))
        End Function

        ''' <summary>Calls lpEnumFunc for each top-level window until it returns 0.</summary>
        Public Shared Function EnumWindows(lpEnumFunc As EnumWindowsProc, lParam As Integer) As Integer
            For Each wnd In TopLevelWindows()
                If lpEnumFunc(HandleOf(wnd), lParam) = 0 Then Return 0
            Next
            Return 1
        End Function

        Public Shared Function GetWindowTextLength(hWnd As Integer) As Integer
            Dim ctl = ControlOf(hWnd)
            Return If(ctl Is Nothing, 0, ctl.Text.Length)
        End Function

        ''' <summary>Puts at most nMaxCount - 1 characters of the window's text in lpString; returns their count.</summary>
        Public Shared Function GetWindowText(hWnd As Integer, ByRef lpString As String, nMaxCount As Integer) As Integer
            Dim ctl = ControlOf(hWnd)
            If ctl Is Nothing OrElse nMaxCount <= 0 Then Return 0
            Dim text = ctl.Text
            If text.Length > nMaxCount - 1 Then text = text.Substring(0, nMaxCount - 1)
            lpString = text
            Return text.Length
        End Function

        ''' <summary>Gives the id of this process for a window of it (lpdwProcessId stays as it was otherwise).</summary>
        Public Shared Sub GetWindowThreadProcessId(hWnd As Integer, ByRef lpdwProcessId As Integer)
            If ControlOf(hWnd) IsNot Nothing Then lpdwProcessId = Process.GetCurrentProcess().Id
        End Sub

        ''' <summary>The window's bounds in screen coordinates; returns 0 for no such window.</summary>
        Public Shared Function GetWindowRect(hWnd As Integer, ByRef lpRect As RECT) As Integer
            Dim ctl = ControlOf(hWnd)
            If ctl Is Nothing Then Return 0
            Dim r = If(ctl.Parent Is Nothing, ctl.Bounds, ctl.Parent.RectangleToScreen(ctl.Bounds))
            lpRect.Left = r.Left
            lpRect.Top = r.Top
            lpRect.Right = r.Right
            lpRect.Bottom = r.Bottom
            Return 1
        End Function

        ''' <summary>
        ''' Moves, sizes and orders the window as the SWP_ flags allow: HWND_TOPMOST and
        ''' HWND_NOTOPMOST set the form's TopMost, HWND_TOP and HWND_BOTTOM bring it to the front or
        ''' back. Without SWP_NOACTIVATE the form is activated. Returns 0 for no such window.
        ''' </summary>
        Public Shared Function SetWindowPos(hWnd As Integer, hWndInsertAfter As Integer, x As Integer, y As Integer, cx As Integer, cy As Integer, wFlags As Integer) As Integer
            Dim ctl = ControlOf(hWnd)
            If ctl Is Nothing Then Return 0
            Dim frm = TryCast(ctl, Form)
            If (wFlags And SWP_NOMOVE) = 0 Then ctl.Location = New Point(x, y)
            If (wFlags And SWP_NOSIZE) = 0 Then ctl.Size = New Size(cx, cy)
            If (wFlags And SWP_NOZORDER) = 0 Then
                Select Case hWndInsertAfter
                    Case HWND_TOPMOST, HWND_NOTOPMOST
                        If frm IsNot Nothing Then frm.TopMost = (hWndInsertAfter = HWND_TOPMOST)
                    Case HWND_TOP
                        ctl.BringToFront()
                    Case HWND_BOTTOM
                        ctl.SendToBack()
                End Select
            End If
            If (wFlags And SWP_NOACTIVATE) = 0 AndAlso frm IsNot Nothing Then frm.Activate()
            Return 1
        End Function

        Private Shared Sub ApplyShowCommand(ctl As Control, nCmdShow As Integer)
            Dim frm = TryCast(ctl, Form)
            Select Case nCmdShow
                Case SW_HIDE
                    ctl.Hide()
                    Return
                Case SW_SHOWNORMAL, SW_RESTORE
                    If frm IsNot Nothing Then frm.WindowState = FormWindowState.Normal
                Case SW_SHOWMINIMIZED, SW_MINIMIZE, SW_SHOWMINNOACTIVE
                    If frm IsNot Nothing Then frm.WindowState = FormWindowState.Minimized
                Case SW_SHOWMAXIMIZED
                    If frm IsNot Nothing Then frm.WindowState = FormWindowState.Maximized
            End Select
            ctl.Show()
        End Sub

        ''' <summary>Shows or hides the window (SW_ values); returns 1 when it was visible before.</summary>
        Public Shared Function ShowWindow(hWnd As Integer, nCmdShow As Integer) As Integer
            Dim ctl = ControlOf(hWnd)
            If ctl Is Nothing Then Return 0
            Dim wasVisible = ctl.Visible
            ApplyShowCommand(ctl, nCmdShow)
            Return If(wasVisible, 1, 0)
        End Function

        ''' <summary>The form's show state in showCmd; fails (0) when length is not set.</summary>
        Public Shared Function GetWindowPlacement(hWnd As Integer, ByRef lpwndpl As WINDOWPLACEMENT) As Integer
            Dim frm = TryCast(ControlOf(hWnd), Form)
            If frm Is Nothing OrElse lpwndpl.length <> Marshal.SizeOf(GetType(WINDOWPLACEMENT)) Then Return 0
            lpwndpl.flags = 0
            If Not frm.Visible Then
                lpwndpl.showCmd = SW_HIDE
            ElseIf frm.WindowState = FormWindowState.Minimized Then
                lpwndpl.showCmd = SW_SHOWMINIMIZED
            ElseIf frm.WindowState = FormWindowState.Maximized Then
                lpwndpl.showCmd = SW_SHOWMAXIMIZED
            Else
                lpwndpl.showCmd = SW_SHOWNORMAL
            End If
            Return 1
        End Function

        ''' <summary>Puts the form in the show state showCmd; fails (0) when length is not set.</summary>
        Public Shared Function SetWindowPlacement(hWnd As Integer, ByRef lpwndpl As WINDOWPLACEMENT) As Integer
            Dim frm = TryCast(ControlOf(hWnd), Form)
            If frm Is Nothing OrElse lpwndpl.length <> Marshal.SizeOf(GetType(WINDOWPLACEMENT)) Then Return 0
            ApplyShowCommand(frm, lpwndpl.showCmd)
            Return 1
        End Function

        Public Shared Function SetForegroundWindow(hWnd As Integer) As Integer
            Dim frm = TryCast(ControlOf(hWnd), Form)
            If frm Is Nothing Then Return 0
            frm.Activate()
            Return 1
        End Function

        Public Shared Function BringWindowToTop(hWnd As Integer) As Integer
            Dim ctl = ControlOf(hWnd)
            If ctl Is Nothing Then Return 0
            ctl.BringToFront()
            If TypeOf ctl Is Form Then DirectCast(ctl, Form).Activate()
            Return 1
        End Function

        ''' <summary>WM_CLOSE, the one message the callers send, closes the form.</summary>
        Public Shared Function SendMessage(hWnd As Integer, wMsg As Integer, wParam As Integer, lParam As Integer) As Integer
            If wMsg <> WM_CLOSE Then Throw New NotSupportedException("SendMessage carries WM_CLOSE only, not message " & wMsg)
            Dim frm = TryCast(ControlOf(hWnd), Form)
            If frm IsNot Nothing Then frm.Close()
            Return 0
        End Function

        ''' <summary>
        ''' The instance handle (low 32 bits) of the module that holds the window's class, for
        ''' GWL_HINSTANCE; 0 for no such window or another index.
        ''' </summary>
        Public Shared Function GetWindowLong(hWnd As Integer, nIndex As Integer) As Integer
            Dim ctl = ControlOf(hWnd)
            If ctl Is Nothing OrElse nIndex <> GWL_HINSTANCE Then Return 0
            Return BitConverter.ToInt32(BitConverter.GetBytes(Marshal.GetHINSTANCE(ctl.GetType().Module).ToInt64()), 0)
        End Function

        ''' <summary>
        ''' Fills the 256 key states starting at lpKeyState (the first element of the caller's
        ''' array): bit &amp;H80 for the modifier keys and mouse buttons that are down, bit 1 for
        ''' the lock keys that are on. Windows Forms reports no other key's state.
        ''' </summary>
        Public Shared Function GetKeyboardState(ByRef lpKeyState As Byte) As Integer
            Dim state(255) As Byte
            Dim modifiers = Control.ModifierKeys
            If (modifiers And Keys.Shift) <> 0 Then state(Keys.ShiftKey) = &H80
            If (modifiers And Keys.Control) <> 0 Then state(Keys.ControlKey) = &H80
            If (modifiers And Keys.Alt) <> 0 Then state(Keys.Menu) = &H80
            Dim buttons = Control.MouseButtons
            If (buttons And MouseButtons.Left) <> 0 Then state(Keys.LButton) = &H80
            If (buttons And MouseButtons.Right) <> 0 Then state(Keys.RButton) = &H80
            If (buttons And MouseButtons.Middle) <> 0 Then state(Keys.MButton) = &H80
            For Each key In {Keys.CapsLock, Keys.NumLock, Keys.Scroll}
                If Control.IsKeyLocked(key) Then state(key) = state(key) Or CByte(1)
            Next
            Unsafe.CopyBlock(lpKeyState, state(0), CUInt(state.Length))
            Return 1
        End Function

        ''' <summary>
        ''' A WH_CBT hook's activation notice: while the hook is set, a timer on this thread calls
        ''' lpfn(HCBT_ACTIVATE, handle, 0) for each form of this thread that is newly shown. Other
        ''' hook kinds are not set (0).
        ''' </summary>
        Public Shared Function SetWindowsHookEx(idHook As Integer, lpfn As HookProc, hMod As Integer, dwThreadId As Integer) As Integer
            If idHook <> WH_CBT Then Return 0
            Dim shown As New HashSet(Of Form)
            For Each frm As Form In Application.OpenForms
                If frm.Visible Then shown.Add(frm)
            Next
            Dim watch As New Timer With {.Interval = 10}
            mLastHook += 1
            Dim hook = mLastHook
            AddHandler watch.Tick,
                Sub()
                    shown.RemoveWhere(Function(f) Not f.Visible)
                    For Each frm In New List(Of Form)(Application.OpenForms.Cast(Of Form)())
                        ' The callback may remove the hook; then no further notice is given.
                        If Not mHooks.ContainsKey(hook) Then Exit For
                        If frm.Visible AndAlso frm.IsHandleCreated AndAlso shown.Add(frm) Then
                            lpfn(HCBT_ACTIVATE, HandleOf(frm), 0)
                        End If
                    Next
                End Sub
            mHooks.Add(hook, watch)
            watch.Start()
            Return hook
        End Function

        ''' <summary>Removes a hook SetWindowsHookEx set; 0 when there is no such hook.</summary>
        Public Shared Function UnhookWindowsHookEx(hhk As Integer) As Integer
            Dim watch As Timer = Nothing
            If Not mHooks.TryGetValue(hhk, watch) Then Return 0
            mHooks.Remove(hhk)
            watch.Dispose()
            Return 1
        End Function

    End Class

End Namespace
