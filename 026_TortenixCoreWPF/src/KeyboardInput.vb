Imports System

''' <summary>
''' Raises KeyBoardKeyPressed on each key press anywhere on the desktop, through a low-level keyboard
''' hook (the keyboard counterpart of MouseAction).
''' </summary>
Public Class KeyboardInput
    Implements IDisposable

    Public Event KeyBoardKeyPressed As EventHandler(Of EventArgs)

    Private KeyboardDelegate As WindowsHookHelper.HookDelegate
    Private KeyboardHandle As IntPtr
    Private Const WM_KEYDOWN As Long = &H100
    Private Const WM_SYSKEYDOWN As Long = &H104
    Private Const WH_KEYBOARD_LL = 13

    Public Sub New()
        KeyboardDelegate = New WindowsHookHelper.HookDelegate(AddressOf KeyboardHookDelegate)
        KeyboardHandle = WindowsHookHelper.SetWindowsHookEx(WH_KEYBOARD_LL, KeyboardDelegate, IntPtr.Zero, 0)
    End Sub

    Private Function KeyboardHookDelegate(ByVal Code As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
        If Code < 0 Then
            Return WindowsHookHelper.CallNextHookEx(KeyboardHandle, Code, wParam, lParam)
        End If

        Select Case wParam
            Case WM_KEYDOWN, WM_SYSKEYDOWN
                RaiseEvent KeyBoardKeyPressed(Me, New EventArgs)
        End Select

        Return WindowsHookHelper.CallNextHookEx(KeyboardHandle, Code, wParam, lParam)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
    End Sub

#Region "IDisposable Support"
    Private disposedValue As Boolean

    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not disposedValue Then
            If KeyboardHandle <> IntPtr.Zero Then
                WindowsHookHelper.UnhookWindowsHookEx(KeyboardHandle)
                KeyboardHandle = IntPtr.Zero
            End If
            If disposing Then
                KeyboardDelegate = Nothing
            End If
            disposedValue = True
        End If
    End Sub
#End Region

End Class
