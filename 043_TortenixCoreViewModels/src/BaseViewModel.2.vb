Imports System.ComponentModel
Imports System.Reflection

''' <summary>
''' Base class from which all view models inherit, implements common functionality
''' </summary>
''' <remarks>This class implements INotifyPropertyChanged to allow notification of property value changing</remarks>
Partial Public Class BaseViewModel
    Implements INotifyPropertyChanged, IBaseViewModel

    Public Sub New()
        ' Each instance gets its own identifier at construction. The setter is public, so the
        ' value can still be replaced afterwards.
        ViewModelID = Guid.NewGuid()
    End Sub

    ''' <summary>
    ''' Displays an error dialog to the user
    ''' </summary>
    ''' <param name="Title">Title to be used for the message window.</param>
    ''' <param name="msg">Message to be displayed on the message window.</param>
    ''' <remarks>This can call through to MWC or be replaced by unit test message handlers</remarks>
    Public Shared Sub DisplayErrorMessage(ByVal Title As String, msg As String, Optional SetOwner As Boolean = True)
        Bootstrapper.PlatformHelper.DisplayErrorMessage(Title, msg, SetOwner)
    End Sub

    ''' <summary>
    ''' Display an error message to the user
    ''' </summary>
    ''' <param name="Title">Title for message</param>
    ''' <param name="ErrorContext">Error context, representing the message to display</param>
    ''' <param name="LogErrorAction">Optional parameter specifying the action to take if the context needs to be logged</param>
    ''' <remarks>Log error action will be invoked if the passed error is fatal (as implicitly it is not going to be caught and logged elsewhere) and will be ignored if not fatal as presumed the either the internal error has already been logged or the error should not be logged, guidance will be that this is only specified for top level calls which are probably commands.
    ''' In most cases only the message is shown, it is only for fatal errors that the title is shown which has an exception string.
    ''' The message is shown preferentially to the ExceptionString if both are provided to ease testing (a mixture of friendly user messages (which constitute the exception string - sort of) and the actual exception descriptions in the exception string are handled a bit better.
    ''' </remarks>
    Public Shared Sub DisplayErrorMessage(ByVal Title As String, ErrorContext As Global.Tortenix.Xperios.Core.IErrorContext, Optional SetOwner As Boolean = True, Optional LogErrorAction As Action(Of Global.Tortenix.Xperios.Core.IErrorContext) = Nothing)
        ' The full context goes to the platform when there is exception text or the error is
        ' fatal. Otherwise only the friendly message is shown.
        If ErrorContext.ExceptionString <> "" OrElse ErrorContext.IsFatal Then
            Bootstrapper.PlatformHelper.DisplayErrorMessage(Title, ErrorContext, SetOwner)
            If ErrorContext.IsFatal Then
                ' Logging happens only for fatal errors, and only after the dialog has been
                ' shown. Non-fatal contexts are never passed to LogErrorAction, even when one
                ' is supplied.
                If LogErrorAction IsNot Nothing Then LogErrorAction(ErrorContext)
            End If
        Else
            Bootstrapper.PlatformHelper.DisplayErrorMessage(Title, ErrorContext.Message, SetOwner)
        End If
    End Sub

    Public Shared Sub DisplayErrorMessage(ByVal Title As String, ex As Exception, Optional SetOwner As Boolean = True)
        Bootstrapper.PlatformHelper.DisplayErrorMessage(Title, ex, SetOwner)
    End Sub

    ReadOnly Property InNoAdminMode As Boolean
        Get
            ' Like InShowIDs, this is read live on each access and raises no change notice.
            Return Bootstrapper.InNoAdminMode
        End Get
    End Property


End Class
