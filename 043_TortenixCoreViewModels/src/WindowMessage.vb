''' <summary>
''' Message routed between windows. ContainerID is a plain Guid, so a message always carries one.
''' </summary>
Partial Public Class WindowMessage
    Public Enum WindowMessageTypeEnum
        SystemClosing
        RecordCardAmended
        RecordCardDeleted
        RefreshToolbar
        ' V5's names: a lookup collection reloads the row of one ID; the others are aliases.
        RELOAD_ID
        RecordUpdated = RecordCardAmended
        RecordDeleted = RecordCardDeleted
        ToolbarUpdate = RefreshToolbar
        Refresh = RefreshToolbar
    End Enum
    Public Property WindowMessageType As WindowMessageTypeEnum
    ''' <summary>
    ''' Both object IDs are nullable, so a message may carry neither.
    ''' </summary>
    Public Property MessageObjectID As Guid?
    Public Property MessageObjectUpdatedID As Guid?
    Public Property ContainerID As Guid
End Class
