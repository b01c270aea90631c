' Code-behind for a dialog host view. Callers hand it a UserControl to display, and its tooltip
' properties ask whatever object sits in CoreViewModel for text, passing a key and an English
' fallback.
Imports System.Windows
Imports System.Windows.Controls

Partial Public Class DialogContainerView : Inherits DisplayPanelChildBaseView
	Public Sub New()
		' This call is required by the designer.
		InitializeComponent()
	End Sub
	''' <summary>
	''' Content is always assigned on the dispatcher's own thread.
	''' </summary>
	Public Sub SetContent(ViewModel As UserControl)
		If Me.Dispatcher IsNot Nothing AndAlso Me.Dispatcher.CheckAccess = False Then
			' Invoke blocks until the UI thread has rerun this method, so the caller returns only
			' after the content is set.
			Me.Dispatcher.Invoke(Sub() Me.SetContent(ViewModel))
			Return
		End If
		DialogContentControl.Content = ViewModel
	End Sub
	Public ReadOnly Property Help_ToolTip As String
		Get
			Return CoreViewModel.GetTextString("Help_ToolTip", "Show Help for this Window")
		End Get
	End Property
	Public ReadOnly Property GetAssistance_ToolTip As String
		Get
			Return CoreViewModel.GetTextString("GetAssistance_ToolTip", "Get Assistance")
		End Get
	End Property
	Private _CoreViewModel
	Public Property CoreViewModel As Object
		Get
			Return _CoreViewModel
		End Get
		Set(value As Object)
			_CoreViewModel = value
		End Set
	End Property
End Class
