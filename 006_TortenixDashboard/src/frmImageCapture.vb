' Lets the user mark a screen rectangle by dragging, using a system-wide mouse hook. Clicking the
' ScreenRectangle tool installs the hook. The press then stores the start point, and each move
' draws a red outline from that start to the cursor directly on the screen. The release stores the
' end point and removes the hook, so the two point fields carry the state between these handlers.
' Quit and SaveandClose both just close the form.
Imports System.Drawing.Drawing2D
Imports Tortenix.CoreV4.WindowsHookLib
Imports Tortenix.CoreV4

Public Class frmImageCapture

    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        tbManager.Ribbon.ApplicationMenuButtonImage = StyleManager.LogoMenu()
        Me.Icon = StyleManager.Icon()
    End Sub
    Private Sub tbManager_ToolClick(sender As Object, e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles tbManager.ToolClick
        ' The tool's Key string picks the action, and keys not listed here are ignored.
        Select Case e.Tool.Key
            Case "Quit"
                Me.Close()

            Case "SaveandClose"
                Me.Close()

            Case "ScreenRectangle"
                GetScreenRectangle()
            Case Else

                Exit Sub
        End Select

    End Sub

    Private Sub GetScreenRectangle()
        ' The hook stays installed until MouseHook_MouseUp removes it, so each tool click captures
        ' one press-and-release.
        MouseHook.InstallHook()
    End Sub

    'Mouse Events
    Private Sub MouseHook_MouseDown(sender As Object, e As Tortenix.CoreV4.WindowsHookLib.MouseEventArgs) Handles MouseHook.MouseDown
        ' The press position becomes the fixed corner that MouseHook_MouseMove measures the
        ' rectangle from.
        RectStartPoint = e.Location

    End Sub

    Private Sub MouseHook_MouseUp(sender As Object, e As Tortenix.CoreV4.WindowsHookLib.MouseEventArgs) Handles MouseHook.MouseUp
        RectEndPoint = e.Location
        ' Removing the hook on release stops further move events from drawing outlines.
        MouseHook.RemoveHook()
    End Sub

    Private Sub MouseHook_MouseClick1(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles MouseHook.MouseClick

    End Sub

    Private Sub MouseHook_MouseDoubleClick1(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles MouseHook.MouseDoubleClick

    End Sub

    Private Sub MouseHook_MouseWheel(ByVal sender As Object, ByVal e As Tortenix.CoreV4.WindowsHookLib.MouseEventArgs) Handles MouseHook.MouseWheel

    End Sub

    Private Sub MouseHook_MouseMove(ByVal sender As Object, ByVal e As Tortenix.CoreV4.WindowsHookLib.MouseEventArgs) Handles MouseHook.MouseMove
        Dim objGraphics As Graphics
        ' A zero window handle gives a Graphics over the desktop rather than this form, so the
        ' outline appears wherever the cursor is.
        objGraphics = Graphics.FromHwnd(New IntPtr(0))
        ' Start (100,50) and current point (300,200) give a 200x150 rectangle; a current point left
        ' of or above the start gives the rectangle spanning back to the start.
        Dim objRectangleF As Rectangle = New Rectangle(Math.Min(RectStartPoint.X, e.Location.X), Math.Min(RectStartPoint.Y, e.Location.Y), Math.Abs(e.Location.X - RectStartPoint.X), Math.Abs(e.Location.Y - RectStartPoint.Y))
        objGraphics.DrawRectangle(Pens.Red, objRectangleF)
        ' Each move creates its own Graphics, so it is released here on every call.
        objGraphics.Dispose()
    End Sub
    Private RectStartPoint As Point
    Private RectEndPoint As Point
    Private Sub MouseHook_StateChanged(sender As Object, e As Tortenix.CoreV4.WindowsHookLib.StateChangedEventArgs) Handles MouseHook.StateChanged

    End Sub
End Class
