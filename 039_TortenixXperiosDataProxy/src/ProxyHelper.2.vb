Imports Tortenix.Xperios.Core.DataEnums

Public Class ProxyHelper

    ''' <summary>
    ''' When InMemoryDB, BaseProxy omits request details from HTTP error replies.
    ''' </summary>
    Public Shared DataMgrInstance As DataMgrInstanceEnum = DataMgrInstanceEnum.FileBased

End Class
