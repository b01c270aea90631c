' Starts and stops the WPF shell. StartUp sets bootstrapper flags and applies the "RoyalDark"
' style, then applies it again once the main window first renders. It can install process-wide
' exception handlers, and it hooks keyboard and mouse input. Each input event records the time of
' last interaction and closes any help popup. StartUp ends by showing the main window. Shutdown
' only acts on the input objects StartUp created. MainWindow reads Application.Current on every
' access, so these members need a running Application.
Imports System.Windows.Threading
Imports System.Windows
Imports Tortenix.Xperios.ViewModels
Imports System.Diagnostics
Imports System.ComponentModel
Imports Tortenix.Xperios.Core

Public Class WPFBootstrapper
    Inherits Tortenix.Core.ViewModels.Bootstrapper
    Private KeyboardInput As KeyboardInput
    Private MouseAction As MouseAction
    Public ReadOnly Property MainWindow As System.Windows.Window
        Get
            Return System.Windows.Application.Current.MainWindow
        End Get
    End Property


    Public Overrides Sub StartUp(CatchAllErrors As Boolean)
        Bootstrapper.UIType = UITypeEnum.Sharepoint
        Bootstrapper.IsDesignMode = System.ComponentModel.DesignerProperties.GetIsInDesignMode(New DependencyObject)

        Dim mt As StyleManager = New StyleManager()

        If CatchAllErrors = True Then
            AddHandler Application.Current.DispatcherUnhandledException, AddressOf Application_DispatcherUnhandledException
            AddHandler System.AppDomain.CurrentDomain.UnhandledException, AddressOf AppDomain_UnhandledException
        End If

        ' This is registered before Show below, so the style is reapplied after the first real
        ' render.
        AddHandler MainWindow.ContentRendered, Sub(s, a)
                                                   mt.SetStyle("RoyalDark")
                                               End Sub
        ' A failure of this first styling attempt does not stop startup, and the ContentRendered
        ' handler above tries again.
        Try
            mt.SetStyle("RoyalDark")
        Catch ex As Exception
            Do While ex.InnerException IsNot Nothing
                ex = ex.InnerException
            Loop
        End Try


        Me.KeyboardInput = New KeyboardInput()
        AddHandler Me.KeyboardInput.KeyBoardKeyPressed, AddressOf KeyBoardKeyPressed

        ' Mouse input is captured whenever no debugger is attached; under a debugger it is
        ' captured only when IncludeMouseClicks is set.
        If Debugger.IsAttached = False OrElse Bootstrapper.IncludeMouseClicks Then
            Me.MouseAction = New MouseAction()
            AddHandler Me.MouseAction.MouseActionPerformed, AddressOf MouseActionPerformed
        End If

        MainWindow.Show()
    End Sub

    Private Sub KeyBoardKeyPressed(sender As Object, e As EventArgs)
        Bootstrapper.TimeOfLastInteraction = Now
        ' Any keypress or mouse action while the Tag marks help as shown closes the help popup.
        If MainWindow.Tag = "HelpShowing" Then
            HelpDisplay.HideHelpPopup(MainWindow)
        End If

    End Sub
    Private Sub MouseActionPerformed(sender As Object, e As EventArgs)
        Bootstrapper.TimeOfLastInteraction = Now
        If MainWindow.Tag = "HelpShowing" Then
            HelpDisplay.HideHelpPopup(MainWindow)
        End If

    End Sub

    Public Overrides Sub Shutdown()
        If Me.KeyboardInput IsNot Nothing Then
            RemoveHandler Me.KeyboardInput.KeyBoardKeyPressed, AddressOf KeyBoardKeyPressed
            Me.KeyboardInput.Dispose()
        End If
        If Me.MouseAction IsNot Nothing Then
            RemoveHandler Me.MouseAction.MouseActionPerformed, AddressOf MouseActionPerformed
            Me.MouseAction.Dispose()
        End If
    End Sub
    Public Sub Application_DispatcherUnhandledException(sender As Object, e As DispatcherUnhandledExceptionEventArgs)
        ' Every UI-thread exception is dropped, so it never reaches the AppDomain handler below.
        e.Handled = True 'Will allow the program to continue
    End Sub

    Public Sub AppDomain_UnhandledException(sender As Object, e As UnhandledExceptionEventArgs)
        Try
            ' Non-dispatcher exceptions are shown as fatal in the detailed error window, and any
            ' failure while showing it is swallowed.
            Dim win As winShowErrorDetailed = New winShowErrorDetailed

            Dim ErrorContext As ErrorContext = New ErrorContext
            ErrorContext.IsFatal = True
            ErrorContext.Message = e.ExceptionObject.ToString
            ErrorContext.StackTrace = ""
            ErrorContext.AdditionalInformation = "Error raised by " & sender.ToString
            win.Display("App Domain Error", ErrorContext)

        Catch ex As Exception
            'Do nothing but close the app.
        End Try


    End Sub


End Class
