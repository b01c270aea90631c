' Packages a Hotkey together with a window handle for event handlers; both are set once in the
' constructor and only read back through the properties.
Namespace Hotkeys

    ''' summary>
    '''     HotkeyEventArgs
    ''' /summary>
    Public Class HotkeyEventArgs
        Inherits EventArgs

        ''' summary>
        '''     hWnd of the message
        ''' /summary>
        Private ReadOnly _hwnd As IntPtr

        ''' summary>
        '''     Hotkey object
        ''' /summary>
        Private ReadOnly _hk As Hotkey

        <System.Diagnostics.DebuggerHidden()>
        Public Sub New(ByVal hk As Hotkey, ByVal hwnd As IntPtr)
            ' Neither argument is checked, so a Nothing hotkey or a zero handle is stored and
            ' returned as given.
            Me._hwnd = hwnd
            Me._hk = hk
        End Sub

        Public ReadOnly Property HWnd As IntPtr
            <System.Diagnostics.DebuggerHidden()>
            Get
                Return Me._hwnd
            End Get
        End Property

        Public ReadOnly Property Hotkey As Hotkey
            <System.Diagnostics.DebuggerHidden()>
            Get
                Return Me._hk
            End Get
        End Property

    End Class

End Namespace
