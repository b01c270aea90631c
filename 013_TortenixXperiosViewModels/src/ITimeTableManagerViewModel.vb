' Timetable manager contract exposing only a read-only installation code.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Interface ITimeTableManagerViewModel
    
    ReadOnly Property InstallationCode As String

End Interface
