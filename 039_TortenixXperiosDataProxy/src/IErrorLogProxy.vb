' Declares a disposable, asynchronous contract for recording an error context, with a user ID that
' may be absent.
Imports System.Data.Common
Imports System.Text.Json
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Interface IErrorLogProxy
    Inherits IDisposable

    Function WriteErrorLogAsync(ErrorContext As ErrorContext, UserID As Guid?) As Task(Of ServerReplyContext)

End Interface
