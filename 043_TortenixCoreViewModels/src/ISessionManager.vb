' Holds a list of sessions; StartSession takes a menu key and returns an ISession, and EndSession
' takes one back.
Imports System.Collections.Generic
Imports Tortenix.Core.DataEnums

Partial Public Interface ISessionManager

  Property Sessions As List(Of ISession)
  Function StartSession(MenuItemKey As String) As ISession
  Sub EndSession(Session As ISession)

End Interface
