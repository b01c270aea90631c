' Base user control that, outside design mode, turns off dropping and takes its language from the
' current culture, then forwards drop events to its hosting window.
Imports System.Windows.Markup
Imports Tortenix.Core.ViewModels

Public Class UserControlBaseView : Inherits UserControl
    Public Sub New()
        MyBase.New()
        If Not Bootstrapper.IsDesignMode Then
            AllowDrop = False
            Language = XmlLanguage.GetLanguage(Globalization.CultureInfo.CurrentCulture.IetfLanguageTag)
        End If
    End Sub
    Public Sub UserControl_Drop(sender As Object, e As DragEventArgs)
        If Bootstrapper.IsDesignMode Then Exit Sub
        Dim CurrentOpenWindow As WindowBase = Window.GetWindow(Me)
        If CurrentOpenWindow Is Nothing Then
            ' When the control has no parent window, the first active application window takes the
            ' drop; with none, it is ignored.
            For Each OpenWindow In Application.Current.Windows
                If CBool(OpenWindow.IsActive) Then
                    CurrentOpenWindow = OpenWindow
                    Exit For
                End If
            Next
        End If

        If CurrentOpenWindow IsNot Nothing Then : CurrentOpenWindow.ProcessDrop(sender, e) : End If
    End Sub

End Class
