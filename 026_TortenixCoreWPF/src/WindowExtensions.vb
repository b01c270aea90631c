' Extension methods that return a window's left and top screen position, reading private Window
' fields through reflection when the window is maximized.
Imports System.Reflection
Imports System.Windows

Module WindowExtensions
    <System.Runtime.CompilerServices.Extension()>
    Public Function GetWindowLeft(ByVal window As Window) As Double
        ' When the window is maximized, Left and Top report the restored position, so the private
        ' field is read instead. If that field is absent, GetField returns Nothing and the call
        ' throws.
        If window.WindowState = WindowState.Maximized Then
            Return CDbl(GetType(Window).GetField("_actualLeft", BindingFlags.Instance Or _
              BindingFlags.NonPublic).GetValue(window))
        Else
            Return window.Left
        End If
    End Function
    <System.Runtime.CompilerServices.Extension()>
    Public Function GetWindowTop(ByVal window As Window) As Double
        If window.WindowState = WindowState.Maximized Then
            Return CDbl(GetType(Window).GetField("_actualTop", BindingFlags.Instance Or _
              BindingFlags.NonPublic).GetValue(window))
        Else
            Return window.Top
        End If
    End Function
End Module
