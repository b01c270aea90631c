' Declares the User32 hook entry points. SetWindowsHookEx installs a HookDelegate callback and
' returns a hook handle. CallNextHookEx passes each event along the hook chain, and
' UnhookWindowsHookEx removes the hook by its handle.
Imports System.Runtime.InteropServices
Public Class WindowsHookHelper
    ''' <summary>
    ''' Callers must keep the delegate instance referenced while the hook is installed. If it is
    ''' garbage collected, native code would call a freed thunk.
    ''' </summary>
    Public Delegate Function HookDelegate(ByVal Code As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr

    <DllImport("User32.dll")> _
    Public Shared Function SetWindowsHookEx(ByVal idHook As Integer, ByVal lpfn As HookDelegate, ByVal hmod As IntPtr, ByVal dwThreadId As Integer) As IntPtr

    End Function

    <DllImport("User32.dll")> _
    Public Shared Function UnhookWindowsHookEx(ByVal hHook As IntPtr) As IntPtr


    End Function

    <DllImport("User32.dll")> _
    Public Shared Function CallNextHookEx(ByVal hHook As IntPtr, ByVal nCode As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr

    End Function

End Class
