Public Class CommandReplyContext
    Inherits ServerReplyContext

    Public Property CommandProcessed As Boolean

    Public Property ErrorTitle As String

    ''' <summary>
    ''' The command changed the collection's list, so its views are to be refreshed.
    ''' </summary>
    Public Property CollectionUpdate As Boolean

    ''' <summary>
    ''' The text a list command answers with (its ResultInformation).
    ''' </summary>
    Public Property Response As String
        Get
            Return ResultInformation
        End Get
        Set(value As String)
            ResultInformation = value
        End Set
    End Property

    ''' <summary>
    ''' A processed command's success reply, for callers that set its values by name.
    ''' </summary>
    Sub New()
        Me.New(True)
    End Sub

    ''' <summary>
    ''' Success reply. The error state is cleared, so CommandProcessed is the only value the
    ''' caller chooses.
    ''' </summary>
    Sub New(ByVal CommandProcessed As Boolean)
        Me.CommandProcessed = CommandProcessed
        Me.Success = True
        Me.ErrorContext = Nothing
        Me.ResultInformation = ""
        ErrorTitle = ""
    End Sub

    ''' <summary>
    ''' The reply to a command passed as its parameter (a list's CommandParameterModel): a success
    ''' reply, processed when a parameter is given.
    ''' </summary>
    Sub New(ByVal Param As Object)
        Me.New(Param IsNot Nothing)
    End Sub

    ''' <summary>
    ''' Failure reply. CommandProcessed is forced to True, so a failed command still counts as
    ''' processed.
    ''' </summary>
    Sub New(ErrorTitle As String, ByVal ErrorContext As ErrorContext, Optional ByVal ResultInformation As String = "")
        Me.CommandProcessed = True
        Me.Success = False
        Me.ErrorContext = ErrorContext
        Me.ResultInformation = ResultInformation
        Me.ErrorTitle = ErrorTitle
    End Sub

    Public Overrides Sub SetError(ByVal ErrorTitle As String, ByVal ErrorMsg As String, Optional ByVal ResultInformation As String = "")
        MyBase.SetError(ErrorTitle, ErrorMsg, ResultInformation)
        ' Only this overload marks the command processed. The other SetError overloads leave
        ' CommandProcessed unchanged.
        CommandProcessed = True
    End Sub


End Class
