' Carries one notification into this library, either a balloon message (title, info and message
' type) or a list of current users. The constructor used decides the payload, and NotifyDataType
' records which kind it is so the receiver knows which fields to read.
Imports Tortenix.DataObject
''' <summary>
''' Data object to act as a one-way data bridge from NMJ to this DLL
''' </summary>
Public Class NotifyData

    Public Enum NotifyDataTypeEnum
        TortenixUpdateNotification
        UserList
        NotifyDiagnostics
        IPPhoneManagerError
        IPPhoneManagerReceiving
        SMSReplyNotification
    End Enum

    ''' <summary>
    ''' Defaults to TortenixUpdateNotification, so the balloon and parameterless constructors both
    ''' leave this kind in place.
    ''' </summary>
    Protected Friend NotifyDataType As NotifyDataTypeEnum = NotifyDataTypeEnum.TortenixUpdateNotification
    Protected Friend Info As String
    Protected Friend Title As String
    Protected Friend Type As Tortenix.Dashboard.TortenixUpdate.BalloonMessageType

    Protected Friend UserList As List(Of dtoCurrentUserInfo)

    Protected Friend CallID As String
    Protected Friend CallerName As String

    ''' <summary>
    ''' Fills only the balloon fields; UserList stays Nothing.
    ''' </summary>
    Protected Friend Sub New(ByVal Title As String, ByVal Info As String, ByVal Type As Tortenix.Dashboard.TortenixUpdate.BalloonMessageType)
        Me.Info = Info
        Me.Title = Title
        Me.Type = Type
    End Sub

    Protected Friend Sub New()
    End Sub

    ''' <summary>
    ''' Switches the kind to UserList; the balloon fields stay unset.
    ''' </summary>
    Protected Friend Sub New(ByVal UserList As List(Of dtoCurrentUserInfo))
        NotifyDataType = NotifyDataTypeEnum.UserList
        Me.UserList = UserList
    End Sub

End Class
