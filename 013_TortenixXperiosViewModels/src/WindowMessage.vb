' Carries a message kind, two optional object IDs and a required container ID, as a plain property
' bag with no behaviour.
Imports Tortenix.Xperios.Core

Public Class WindowMessage
    Public Enum WindowMessageTypeEnum
        SystemClosing
        RecordCardAmended
        RecordCardDeleted
        RefreshToolbar
    End Enum
    Public Property WindowMessageType As WindowMessageTypeEnum
    Public Property MessageObjectID As Guid?
    Public Property MessageObjectUpdatedID As Guid?
    Public Property ContainerID As Guid

End Class
