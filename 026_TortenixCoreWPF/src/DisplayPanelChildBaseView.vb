' A user control that accepts its view model from any thread and applies it as the data context on
' its own dispatcher thread.
Imports Tortenix.Core.ViewModels

Public Class DisplayPanelChildBaseView : Inherits UserControl : Implements IDisplayPanelChild

    Public Sub SetDataContext(ViewModel As Object) Implements IDisplayPanelChild.SetDataContext
        If Dispatcher IsNot Nothing AndAlso
           Not Dispatcher.CheckAccess Then
            Dispatcher.Invoke(Sub() SetDataContext(ViewModel))
            Exit Sub
        End If
        DataContext = ViewModel
    End Sub


End Class
