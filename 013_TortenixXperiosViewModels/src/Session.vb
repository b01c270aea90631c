' Records one session tied to a menu item key. The constructor stamps the local start time and
' marks the object Added. EndDateTime stays at its default until it is set, and Save does nothing
' unless a subclass overrides it.
Imports Tortenix.Xperios.Core

Public Class Session
    Implements ISession

    Public Property SessionID As Guid Implements ISession.SessionID
    Public Property MenuItemKey As String Implements ISession.MenuItemKey
    Public Property StartDateTime As Date Implements ISession.StartDateTime
    Public Property EndDateTime As Date Implements ISession.EndDateTime
    Public Property ObjectState As Core.DataEnums.ObjectStateEnum Implements ISession.ObjectState


    Public Sub New(SessionID As Guid, MenuItemKey As String)
        Me.SessionID = SessionID
        Me.MenuItemKey = MenuItemKey
        StartDateTime = DateTime.Now
        ObjectState = DataEnums.ObjectStateEnum.Added
    End Sub

    Public Overridable Sub Save() Implements ISession.Save

    End Sub

End Class
