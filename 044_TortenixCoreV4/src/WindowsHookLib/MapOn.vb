Namespace WindowsHookLib
''' <summary>Represents a New coordinate system</summary>
Public Enum MapOn
    ''' <summary>Use relative system ( This is the default coordinate system used by Windows )</summary>
    Relative
    ''' <summary>Map on to the monitor on which the application's window is ( This is used in Winforms only ...when WPF is used the first instance of Window is used ( i.e Application.Current.MainWindow ) )</summary>
    PrimaryMonitor = &H8000
    ''' <summary>Treat the all the monitors as single Screen and map to that screen.</summary>
    VirtualDesktop = &H8000 Or &H4000
End Enum
End Namespace
