Imports System.Collections.Generic

''' <summary>
''' Error shape used by ReplyContext. Strings default to empty, Status defaults to Nothing and
''' Extensions to an empty dictionary. Unlike ErrorContext, this class carries no data contract
''' attributes.
''' </summary>
Public Class ErrorDetail
    ''' <summary>
    ''' A URI reference identifying the problem type (RFC 7807: type)
    ''' </summary>
    Public Property Type As String = String.Empty

    ''' <summary>
    ''' A short, human-readable summary (RFC 7807: title)
    ''' </summary>
    Public Property Title As String = String.Empty

    ''' <summary>
    ''' HTTP status code associated with the error (RFC 7807: status)
    ''' </summary>
    Public Property Status As Integer?

    ''' <summary>
    ''' Detailed explanation (RFC 7807: detail)
    ''' </summary>
    Public Property Detail As String = String.Empty

    ''' <summary>
    ''' URI reference identifying the specific occurrence (e.g., stack ID) (RFC 7807: instance)
    ''' </summary>
    Public Property Instance As String = String.Empty

    ''' <summary>
    ''' Optional dictionary for additional extension members
    ''' </summary>
    Public Property Extensions As New Dictionary(Of String, Object)()
End Class
