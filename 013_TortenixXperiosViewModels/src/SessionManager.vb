' Tracks the sessions opened from menu items in an in-memory list and reports each finished
' session to the server. StartSession gives every session a fresh Guid and adds it to the list.
' EndSession acts only on a session whose state is ReadyToBeSaved: it stamps the end time and
' drops the session from the list at once, while the server update runs on a background task that
' afterwards marks the session Clean. The update needs a logged-in user, because the saved model
' carries the current user's ID.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class SessionManager
    Implements ISessionManager

    Public Sub New()
        Me.Sessions = New List(Of ISession)
    End Sub

    Private Property Sessions As List(Of ISession) Implements ISessionManager.Sessions

    Public Function StartSession(MenuItemKey As String) As ISession Implements ISessionManager.StartSession
        Dim NewSessionID As Guid = Guid.NewGuid
        Dim Session As New Session(NewSessionID, MenuItemKey)
        Sessions.Add(Session)
        Return Session
    End Function

    Public Sub EndSession(Session As ISession) Implements ISessionManager.EndSession
        Try
            ' Any other state leaves the session in the list and sends nothing.
            If Session.ObjectState = Core.DataEnums.ObjectStateEnum.ReadyToBeSaved Then
                Session.EndDateTime = Date.Now
                Sessions.Remove(Session)

                'Don't wait for response from server before removing from the SessionList
                Task.Run(Async Function()
                             Await EndSessionAsync(Session)
                             Session.ObjectState = Core.DataEnums.ObjectStateEnum.Clean  '<-- Set the state back to original state
                         End Function)

            End If
        Catch ex As Exception
            'Let things continue...
        End Try

    End Sub

    Private Async Function EndSessionAsync(Session As ISession) As Task

        ' Without a current user no model is sent, yet EndSession still marks the session Clean.
        If XperiosViewModel.CurrentUserModel Is Nothing Then Return

        Dim SessionModel As New SessionModel With {
            .SessionID = Session.SessionID,
            .MenuItemKey = Session.MenuItemKey,
            .UserID = XperiosViewModel.CurrentUserModel.UserID,
            .StartDateTime = Session.StartDateTime,
            .EndDateTime = Session.EndDateTime
        }

        Using SessionProxy As New SessionProxy
            Dim ServerReply As ServerReplyContext = Await SessionProxy.UpdateSessionModelAsync(SessionModel)
            If Not ServerReply.Success Then
                Try
                    Using ErrorLogProxy As New Tortenix.Xperios.DataProxy.ErrorLogProxy
                        ServerReply.ErrorContext.AdditionalInformation = "MenuKey=" & Session.MenuItemKey
                    End Using
                Catch ex As Exception
                    'Let things continue...
                End Try
            End If
        End Using

    End Function

End Class
