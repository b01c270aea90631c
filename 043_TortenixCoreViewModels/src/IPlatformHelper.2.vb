Imports Tortenix.Xperios.Core

''' <summary>
''' Platform services behind the view models: folders, images, dialogs, clipboard and UI-thread
''' dispatch.
''' </summary>
Partial Public Interface IPlatformHelper
    Function LoadConfig() As ServerReplyContext
    ''' <summary>
    ''' Three overloads take the error as text, an IErrorContext or an Exception. SetOwner
    ''' defaults to True.
    ''' </summary>
    Sub DisplayErrorMessage(Title As String, Message As String, Optional SetOwner As Boolean = True)
    Sub DisplayErrorMessage(Title As String, ErrorContext As IErrorContext, Optional SetOwner As Boolean = True)
    Sub DisplayErrorMessage(Title As String, ex As Exception, Optional SetOwner As Boolean = True)

    Sub ForceShutdown()
    ''' <summary>
    ''' Takes an Action to run on the UI.
    ''' </summary>
    Sub InvokeUI(Action As Action)
End Interface
