''' <summary>
''' The outcome a server reply is built from (New ServerReplyContext(ServerReplyMessage...)): a class
''' action that succeeded.
''' </summary>
Public Enum ServerReplyMessage
    Class_ActionSuccessful = 0
End Enum
