' Declares menu command kinds with explicit values, so adding a member leaves existing numbers
' unchanged; 6 to 9 are unused.
Imports System.Diagnostics.CodeAnalysis
Imports System.Net.WebRequestMethods

Public Enum MenuCommandType
    All = 0
    Hamburger = 1
    Home = 2
    Help = 3
    Menu = 4
    Section = 5
    RecordCard = 10
    Tasks = 11
    Dashboard = 12
    Report = 13
    SingleRecordCard = 14
    Utility = 15
    Action = 16
    Assistance = 17
    UtilityList = 18
    QuerySelector = 19
End Enum
