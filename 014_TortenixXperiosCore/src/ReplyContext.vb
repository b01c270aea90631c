''' <summary>
''' Gives a reply an outcome and, on failure, an RFC 7807-style ErrorDetail, with a generic subclass
''' adding a typed Data payload. A new reply counts as successful until SetError flips Success and
''' replaces ErrorDetail. Fail and Ok are shortcuts that build a finished reply of either kind.
''' </summary>
Public Class ReplyContext


    Public Sub New()
        Success = True
    End Sub

    Public Property Success As Boolean
    Public Property ErrorDetail As ErrorDetail

    Public Sub SetError(
    ByVal title As String,
    ByVal detail As String,
    Optional ByVal status As Integer? = Nothing,
    Optional ByVal type As String = Nothing,
    Optional ByVal instance As String = Nothing
)
        Me.Success = False
        ' Nothing for type or instance becomes an empty string, matching ErrorDetail's defaults,
        ' while status stays Nothing when not given.
        Me.ErrorDetail = New ErrorDetail With {
        .Title = title,
        .Detail = detail,
        .Status = status,
        .Type = If(type, String.Empty),
        .Instance = If(instance, String.Empty)
    }
    End Sub

    ''' <summary>
    ''' Quick helper to build a failed ReplyContext of the *parent* type.
    ''' </summary>
    Public Shared Function Fail(
    ByVal title As String,
    ByVal detail As String,
    Optional ByVal status As Integer? = Nothing,
    Optional ByVal type As String = Nothing,
    Optional ByVal instance As String = Nothing
) As ReplyContext
        Dim RC As New ReplyContext
        RC.SetError(title, detail, status, type, instance)
        Return RC
    End Function

End Class

Public Class ReplyContext(Of T)
    Inherits ReplyContext


    Public Sub New()
    End Sub

    Public Property Data As T


    ''' <summary>
    ''' Helper to create a success instance quickly.
    ''' </summary>
    Public Shared Function Ok(data As T) As ReplyContext(Of T)
        Return New ReplyContext(Of T) With {.Success = True, .Data = data}
    End Function


End Class
