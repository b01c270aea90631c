Imports Tortenix.Xperios.Core

''' <summary>
''' A session ties a MenuItemKey to start and end times and an ObjectState.
''' </summary>
Partial Public Interface ISession
    Property ObjectState As DataEnums.ObjectStateEnum

End Interface

Partial Public Interface ISessionManager
End Interface
