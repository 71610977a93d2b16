' Centers the next activated window, normally a message box, over a given window by installing a
' thread-local CBT hook that removes itself on the first activation. Call CenterMessageBox on the
' UI thread just before showing the box, since it only arms the hook and stores the target handle
' in module state.
Option Strict Off
Option Explicit On

Module modCenterMsgbox
	Private Const GWL_HINSTANCE As Integer = (- 6)
	Private Const SWP_NOSIZE As Integer = &H1s
	Private Const SWP_NOZORDER As Integer = &H4s
	Private Const SWP_NOACTIVATE As Integer = &H10s
	Private Const HCBT_ACTIVATE As Integer = 5
	Private Const WH_CBT As Integer = 5
	Private plMsgHook As Integer
	Private mHwnd As Integer
	' Held here so that the callback is not collected while the hook is set.
	Private mCallBack As UpgradeSupport.SafeNative.user32.HookProc = AddressOf CenterMsgCallBack
    Public Function CenterMessageBox(ByRef frmHwnd As Integer) As Object
        mHwnd = frmHwnd
        Dim lHook, lThread As Integer
        lHook = UpgradeSupport.SafeNative.user32.GetWindowLong(frmHwnd, GWL_HINSTANCE)
        lThread = UpgradeSupport.SafeNative.kernel32.GetCurrentThreadId


		plMsgHook = UpgradeSupport.SafeNative.user32.SetWindowsHookEx(WH_CBT, mCallBack, lHook, lThread)
	End Function
	
	Private Function CenterMsgCallBack(ByVal lMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
		Dim winfo As UpgradeSupport.UnsafeNative.Structures.RECT
		Dim mbinfo As UpgradeSupport.UnsafeNative.Structures.RECT
        Dim x As Integer
        Dim y As Integer
		
		If (lMsg = HCBT_ACTIVATE) Then
			Call UpgradeSupport.SafeNative.user32.GetWindowRect(mHwnd, winfo)
			Call UpgradeSupport.SafeNative.user32.GetWindowRect(wParam, mbinfo)
			
			' For a window spanning 100 to 900 and a box 300 wide, x = 100 + 400 - 150 = 350.
			y = winfo.Top + ((winfo.Bottom - winfo.Top) / 2) - ((mbinfo.Bottom - mbinfo.Top) / 2)
			x = winfo.Left + ((winfo.Right - winfo.Left) / 2) - ((mbinfo.Right - mbinfo.Left) / 2)
			
			Call UpgradeSupport.SafeNative.user32.SetWindowPos(wParam, 0, x, y, 0, 0, SWP_NOSIZE Or SWP_NOZORDER Or SWP_NOACTIVATE)
			
			' Unhooked on the first activation, so one call centers one window.
			Call UpgradeSupport.SafeNative.user32.UnhookWindowsHookEx(plMsgHook)
			
		End If
		
		' Returning zero lets the activation proceed.
		CenterMsgCallBack = 0
		
	End Function
End Module
