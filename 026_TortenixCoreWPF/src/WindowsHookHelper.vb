Imports System.Runtime.InteropServices

Public Class WindowsHookHelper
	''' <summary>
	''' A delegate passed to SetWindowsHookEx must stay referenced while the hook is installed,
	''' or it can be collected while native code still calls it.
	''' </summary>
	Public Delegate Function HookDelegate(Code As Integer, wParam As IntPtr, lParam As IntPtr) As IntPtr

	''' <summary>
	'''	Install an application-defined hook procedure in a hook chain.
	''' </summary>
	<DllImport("User32.dll", EntryPoint:="SetWindowsHookEx")>
	Public Shared Function SetWindowsHookEx(ByVal idHook As Integer, lpfn As HookDelegate, hmod As IntPtr, dwThreadId As Integer) As IntPtr
	End Function

	''' <summary>
	''' Remove a hook procedure installed in a hook chain.
	''' </summary>
	<DllImport("User32.dll", EntryPoint:="UnhookWindowsHookEx")>
	Public Shared Function UnhookWindowsHookEx(ByVal hHook As IntPtr) As IntPtr
	End Function

	''' <summary>
	''' Pass the hook information to next windows Hook
	''' </summary>
	<DllImport("User32.dll", EntryPoint:="CallNextHookEx")>
	Public Shared Function CallNextHookEx(ByVal hHook As IntPtr, ByVal nCode As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
	End Function

End Class
