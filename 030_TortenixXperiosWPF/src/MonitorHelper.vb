Imports System.Windows.Interop

''' <summary>
''' The work area (the screen less the taskbar) of the monitor that holds a window, in
''' device-independent pixels, so it compares with the window's Left, Width and Height.
''' </summary>
Public NotInheritable Class MonitorHelper

    ''' <summary>
    ''' A window with no handle yet is placed on the primary monitor; before the window is shown
    ''' there is no device transform, and the pixels are returned as they are.
    ''' </summary>
    Public Shared Function GetMonitorWorkAreaDips(window As Window) As Rect
        Dim handle = New WindowInteropHelper(window).Handle
        Dim screen = If(handle = IntPtr.Zero, System.Windows.Forms.Screen.PrimaryScreen, System.Windows.Forms.Screen.FromHandle(handle))
        Dim area = screen.WorkingArea

        Dim source = PresentationSource.FromVisual(window)
        If source Is Nothing OrElse source.CompositionTarget Is Nothing Then
            Return New Rect(area.Left, area.Top, area.Width, area.Height)
        End If

        Dim fromDevice = source.CompositionTarget.TransformFromDevice
        Return New Rect(fromDevice.Transform(New Point(area.Left, area.Top)), fromDevice.Transform(New Point(area.Right, area.Bottom)))
    End Function

End Class
