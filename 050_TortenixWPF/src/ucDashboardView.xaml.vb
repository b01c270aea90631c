Imports Tortenix.Core.WPF
Imports Tortenix.Core.ViewModels

Partial Public Class ucDashboardView
	Inherits UserControlBaseView
	Implements IContentContainerView, IDisposable, IDisplayPanelChild
	
	Public Sub SetTaskPanel(ByVal Content As Object) Implements IContentContainerView.SetTaskPanel

	End Sub

	''' <summary>
	''' Clear only disposes the view; it leaves DataContext as it was.
	''' </summary>
	Public Sub Clear() Implements IContentContainerView.Clear
		Dispose
	End Sub

	Public Sub New()
		InitializeComponent()
	End Sub

	Private disposedValue As Boolean ' Dieser Code wird von Visual Basic hinzugefügt, um das Dispose-Muster richtig zu implementieren.

	Protected Overridable Sub Dispose(ByVal disposing As Boolean)
		If Not Me.disposedValue Then
			If disposing Then
			End If
		End If
		Me.disposedValue = True
	End Sub

	Public Sub Dispose() Implements IDisposable.Dispose
		' Diesen Code nicht ändern. Fügen Sie Bereinigungscode oben in der Methode Dispose(disposing As Boolean) ein.
		Dispose(True)
	End Sub

	Public Sub SetDataContext(ByVal ViewModel As Object) Implements IDisplayPanelChild.SetDataContext

		' Off the UI thread, Invoke blocks while this call reruns on the dispatcher thread, where
		' CheckAccess passes and DataContext is set.
		If Me.Dispatcher IsNot Nothing AndAlso Not Me.Dispatcher.CheckAccess Then
			Me.Dispatcher.Invoke(Sub() Me.SetDataContext(ViewModel))
		Else
			Me.DataContext = ViewModel
		End If

	End Sub

End Class
