' Sets up and runs the WPF desktop host for the shared Bootstrapper. Run creates or reuses the
' Application and calls StartUp, which applies the Dark theme, optionally installs global error
' handlers and starts input watchers before showing the window. Both watchers feed idle tracking
' and help dismissal; Shutdown unhooks and disposes them.
Imports System.Windows
Imports System.Windows.Threading
Imports System.ComponentModel
Imports Tortenix.Core.ViewModels

Public Class WPFBootstrapper
	Inherits Bootstrapper
	Public Overrides Sub StartUp(CatchAllErrors As Boolean)
		UIType = UITypeEnum.LOB
		IsDesignMode = DesignerProperties.GetIsInDesignMode(New DependencyObject)
		' The window stays minimized until its ContentRendered handler restores it to Normal.
		MainWindow.WindowState = WindowState.Minimized
		Dim MyStyleManager As New StyleManager
		If CatchAllErrors Then
			AddHandler Application.Current.DispatcherUnhandledException, AddressOf Application_DispatcherUnhandledException
			AddHandler AppDomain.CurrentDomain.UnhandledException, AddressOf AppDomain_UnhandledException
		End If
		AddHandler MainWindow.ContentRendered, Sub(s, a)
												   MyStyleManager.SetStyle("Dark")
												   MainWindow.WindowState = WindowState.Normal
											   End Sub
		Try
			' A failing theme load does not stop startup; the message of the exception and of each
			' inner exception is shown in turn.
			MyStyleManager.SetStyle("Dark")
		Catch ex As Exception
			MsgBox(ex.Message)
			While ex.InnerException IsNot Nothing
				ex = ex.InnerException
				MsgBox(ex.Message)
			End While
		End Try
		KeyboardInput = New KeyboardInput
		AddHandler KeyboardInput.KeyBoardKeyPressed, AddressOf KeyBoardKeyPressed
		' While a debugger is attached MouseAction stays Nothing, so Shutdown skips it.
		If Not Debugger.IsAttached Then
			MouseAction = New MouseAction
			AddHandler MouseAction.MouseActionPerformed, AddressOf MouseActionPerformed
		End If
		MainWindow.Show()
	End Sub
	Private KeyboardInput As KeyboardInput
	Private MouseAction As MouseAction

	Private Sub KeyBoardKeyPressed(sender As Object, e As EventArgs)
		TimeOfLastInteraction = Now
		' A key press refreshes the idle timestamp and closes any open help popup, which is
		' flagged through the window Tag.
		If MainWindow.Tag = "HelpShowing" Then
			HelpDisplay.HideHelpPopup(MainWindow)
		End If
	End Sub
	Private Sub MouseActionPerformed(sender As Object, e As EventArgs)
		TimeOfLastInteraction = Now
		If MainWindow.Tag = "HelpShowing" Then
			HelpDisplay.HideHelpPopup(MainWindow)
		End If
	End Sub

	Public Overrides Sub Shutdown()
		If KeyboardInput IsNot Nothing Then
			RemoveHandler KeyboardInput.KeyBoardKeyPressed, AddressOf KeyBoardKeyPressed
			KeyboardInput.Dispose()
		End If
		If MouseAction IsNot Nothing Then
			RemoveHandler MouseAction.MouseActionPerformed, AddressOf MouseActionPerformed
			MouseAction.Dispose()
		End If
	End Sub

	Public Sub Application_DispatcherUnhandledException(sender As Object, e As DispatcherUnhandledExceptionEventArgs)
		Dim InternalError As New winShowErrorDetailed
		Dim ErrorContext As New ErrorContext
		ErrorContext.IsFatal = True
		ErrorContext.Message = e.Exception.Message
		ErrorContext.StackTrace = e.Exception.StackTrace
		ErrorContext.AdditionalInformation = "Error raised by " & sender.ToString
		InternalError.Display("Dispatcher Error", ErrorContext)
		' Marking the exception handled lets the dispatcher keep running after the error window is
		' shown.
		e.Handled = True
	End Sub
	Public Sub AppDomain_UnhandledException(sender As Object, e As UnhandledExceptionEventArgs)
		Try
			Dim InternalError As New winShowErrorDetailed
			Dim ErrorContext As New ErrorContext
			ErrorContext.IsFatal = True
			ErrorContext.Message = e.ExceptionObject.ToString
			ErrorContext.StackTrace = ""
			ErrorContext.AdditionalInformation = "Error raised by " & sender.ToString
			InternalError.Display("App Domain Error", ErrorContext)
		Catch ex As Exception
		End Try
	End Sub

	''' <summary>
	''' V5's start (025 Startup.vb, a Sub Main with no Application object): makes the
	''' Application, gives it MainView as its main window, starts up with all errors caught, and
	''' runs the message loop until the application shuts down.
	''' </summary>
	Public Sub Run(MainView As Window)
		' An existing Application is reused because only one may exist per AppDomain; app.Run
		' blocks until shutdown.
		Dim app As Application = If(Application.Current, New Application)
		app.MainWindow = MainView
		StartUp(True)
		app.Run()
	End Sub

	Public ReadOnly Property MainWindow As Window
		Get
			' StartUp reads the window through here, so Application.Current and its MainWindow
			' must be set first, as Run does.
			Return Application.Current.MainWindow
		End Get
	End Property
End Class
