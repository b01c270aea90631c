Imports System.ComponentModel
Imports System.Data.Common
Imports System.Text
Imports Microsoft
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class ConsoleViewModel
            Await ScheduleViewModel.LoadBankHolidaysAsync()

End Class
