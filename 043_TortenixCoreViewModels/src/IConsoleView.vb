''' <summary>
''' Marks the window that shows the console, so the platform can tell it from other windows.
''' </summary>
Public Interface IConsoleView

End Interface
