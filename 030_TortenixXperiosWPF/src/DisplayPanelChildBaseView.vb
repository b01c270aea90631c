' Sets a view model as this control's DataContext, moving the call onto the control's UI thread
' first when it comes from another thread.
Imports System.Windows
Imports System.Windows.Controls

Imports System.Windows.Annotations

Imports Tortenix.Xperios.ViewModels

Public Class DisplayPanelChildBaseView
    Inherits UserControl
    Implements IDisplayPanelChild

#Region " Methods "

    Public Sub SetDataContext(ViewModel As Object) Implements IDisplayPanelChild.SetDataContext
        If Dispatcher IsNot Nothing AndAlso NOT Dispatcher.CheckAccess(  ) Then
            ' Invoke blocks until the UI thread reruns this method, and there the access check
            ' passes.
            Dispatcher.Invoke( Sub(  ) SetDataContext(ViewModel) )
            Return
        End If

        Try
            DataContext = ViewModel
        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

End Class
