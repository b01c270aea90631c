''' <summary>
''' The outcome a server reply is built from (New ServerReplyContext(ServerReplyMessage...)) and that
''' it reports (ServerReplyContext.ServerReplyMessage): a class action that succeeded or failed.
''' </summary>
Public Enum ServerReplyMessage
    Class_ActionSuccessful = 0
    Class_ActionFailed = 1
End Enum
