Namespace WindowsHookLib
''' <summary>Represents the Mouse Hooking state</summary>
Public Enum HookState
    ''' <summary>The hook is not installed.</summary>
    Uninstalled
    ''' <summary>The hook is installed and active.</summary>
    Installed
End Enum
End Namespace
