' Base user control that takes its language from the current culture and passes drops to the
' hosting WindowBase, or else to the first active window, through ProcessDrop.
Imports System.Windows
Imports System.Windows.Annotations

Imports Tortenix.Xperios.ViewModels

Public Class UserControlBaseView
    Inherits System.Windows.Controls.UserControl

#Region " Constructor "

    Public Sub New(  )
        If ComponentModel.DesignerProperties.GetIsInDesignMode(Me) Then Return
        AllowDrop = False
        ' WPF formats bindings as en-US unless Language is set, so this applies the user's culture
        ' to dates and numbers.
        Language = System.Windows.Markup.XmlLanguage.GetLanguage(System.Globalization.CultureInfo.CurrentCulture.IetfLanguageTag)
    End Sub

#End Region

#Region " Drag And Drop "

    Public Sub UserControl_Drop(sender As Object, e As DragEventArgs)

        If Bootstrapper.IsDesignMode Then Return

        Dim targetWindow As WindowBase = Nothing

        targetWindow = CType(Window.GetWindow(Me), WindowBase)

        ' When the control is not inside a window, the first active application window takes the
        ' drop instead.
        If targetWindow Is Nothing Then
            For Each w In Application.Current.Windows
                If w.IsActive Then
                    targetWindow = (CType(w, WindowBase))

                    Exit For
                End If
            Next
        End If

        If targetWindow IsNot Nothing Then
            targetWindow.ProcessDrop(sender, e)
        End If
    End Sub

#End Region

End Class
