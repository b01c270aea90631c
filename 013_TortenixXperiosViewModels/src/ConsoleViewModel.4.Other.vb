Imports System.Collections.ObjectModel
Imports System.IO
Imports System.Threading
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Helpers
Imports VelneNor.SDK
Imports Tortenix.Xperios.Processes

Partial Public Class ConsoleViewModel
        Dim loadCalendarsResult As ServerReplyContext = Await ScheduleViewModel.LoadBankHolidaysAsync()

End Class
