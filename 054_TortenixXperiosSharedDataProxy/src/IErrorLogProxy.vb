' Disposable contract that asynchronously logs an error context, with optional user ID.
Imports Tortenix.Core

Public Interface IErrorLogProxy
    Inherits IDisposable

    Function WriteErrorLogAsync(ErrorContext As ErrorContext, UserID As Guid?) As Task(Of ServerReplyContext)
End Interface
