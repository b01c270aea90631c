''' <summary>
''' The status a server reply reports (ServerReplyContext.Status): Ok when it succeeded.
''' </summary>
Public Enum ServerReplyCodeEnum
    Ok = 0
    [Error] = 1
End Enum

''' <summary>
''' What a client asks the server for about an object it hands over (XperiosClient.GetServerObjectAsync):
''' GetActivityItem reads the pupil activity's row again.
''' </summary>
Public Enum ServerObjectCommandEnum
    GetActivityItem = 0
End Enum
