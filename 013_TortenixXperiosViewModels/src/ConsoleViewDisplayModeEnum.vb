''' <summary>
''' Screens a console view can switch between, held in IConsoleViewModel.DisplayMode; StartUp is the
''' default, zero value.
''' </summary>
Public Enum ConsoleViewDisplayModeEnum
    StartUp
    Home
    RecordCardDataDisplay
    SelectDatabase
    TaskDisplay
    SingleCardDataDisplay
    UtilityDisplay
    DashboardDisplay
    ReportDisplay
    SetPinDisplay
    RequestPinDisplay
    RegisterDatabase
    ListDisplay
    AccountSettings
    Messaging
    UtilityListDisplay

End Enum
