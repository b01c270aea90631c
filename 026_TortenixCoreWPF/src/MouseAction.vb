Imports System
Imports System.Windows.Input

Partial Public Class MouseAction
    Implements IDisposable

    Public Event MouseActionPerformed As EventHandler(Of EventArgs)


    Private MouseDelegate As WindowsHookHelper.HookDelegate
    Private MouseHandle As IntPtr
    Private Const WM_MOUSEMOVE As Long = &H200
    Private Const WM_MOUSEWHEEL As Long = &H20A
    Private Const WM_LBUTTONDOWN As Long = &H201
    Private Const WM_LBUTTONUP As Long = &H202
    Private Const WM_RBUTTONDOWN As Long = &H204
    Private Const WM_RBUTTONUP As Long = &H205
    Private Const WM_MBUTTONDOWN As Long = &H207
    Private Const WM_MBUTTONUP As Long = &H208
    Private Const WH_Mouse_LL = 14


    Public Sub New()
        MouseDelegate = New WindowsHookHelper.HookDelegate(AddressOf MouseHookDelegate)
        MouseHandle = WindowsHookHelper.SetWindowsHookEx(WH_Mouse_LL, MouseDelegate, IntPtr.Zero, 0)

    End Sub

    Private Function MouseHookDelegate(ByVal Code As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
        If Code < 0 Then
            Return WindowsHookHelper.CallNextHookEx(MouseHandle, Code, wParam, lParam)
        End If

        Select Case wParam
            Case WM_MOUSEMOVE
            Case WM_MOUSEWHEEL
            Case WM_LBUTTONDOWN
                RaiseEvent MouseActionPerformed(Me, New EventArgs)
            Case WM_LBUTTONUP
            Case WM_RBUTTONDOWN
                RaiseEvent MouseActionPerformed(Me, New EventArgs)
            Case WM_RBUTTONUP
            Case WM_MBUTTONDOWN
                RaiseEvent MouseActionPerformed(Me, New EventArgs)
            Case WM_MBUTTONUP

            Case Else


        End Select

        Return WindowsHookHelper.CallNextHookEx(MouseHandle, Code, wParam, lParam)

    End Function

    Private disposed As Boolean

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
    End Sub

#Region "IDisposable Support"
    Private disposedValue As Boolean

    ''' <summary>
    ''' Removes the low-level mouse hook once; the delegate is released only after the hook is gone.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not disposedValue Then
            If MouseHandle <> IntPtr.Zero Then
                WindowsHookHelper.UnhookWindowsHookEx(MouseHandle)
                MouseHandle = IntPtr.Zero
            End If
            If disposing Then
                MouseDelegate = Nothing
            End If
            disposedValue = True
        End If
    End Sub
#End Region


End Class
