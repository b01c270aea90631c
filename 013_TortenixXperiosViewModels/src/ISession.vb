' Declares a session record with ID, menu item key, start and end times, object state and Save. It
' also declares a manager that holds a list of sessions, starts one for a menu item key and ends a
' given one.
Imports Tortenix.Xperios.Core

Public Interface ISession
    Property SessionID As Guid
    Property MenuItemKey As String
    Property StartDateTime As DateTime
    Property EndDateTime As DateTime
    Property ObjectState As DataEnums.ObjectStateEnum
    Sub Save()

End Interface

Public Interface ISessionManager
    Property Sessions As List(Of ISession)
    Function StartSession(MenuItemKey As String) As ISession
    Sub EndSession(Session As ISession)
End Interface
