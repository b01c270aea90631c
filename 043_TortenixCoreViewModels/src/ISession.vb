' Holds one session's ID, menu key, start and end times, and persists them through Save.
Imports Tortenix.Core.DataEnums

Partial Public Interface ISession


  Property SessionID As Guid
  Property MenuItemKey As String
  Property StartDateTime As Date
  Property EndDateTime As Date

  Sub Save()

End Interface
