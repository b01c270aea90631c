Imports System.ComponentModel

Namespace WindowsHookLib
''' <summary>
''' Stand-in for the system-wide mouse hook of WindowsHookLib. The hook itself sits on the Windows
''' hook API (SetWindowsHookEx in user32), which is not to be had here; this component is the part
''' the forms hold, placed by the designer, with no hook behind it.
''' </summary>
Public Class MouseHook
    Inherits Component
End Class
End Namespace
