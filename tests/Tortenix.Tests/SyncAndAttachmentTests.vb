Imports System.IO
Imports System.Runtime.Remoting.Messaging
Imports System.Runtime.Remoting.Proxies
Imports System.Threading
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels
Imports Bootstrapper = Tortenix.Core.ViewModels.Bootstrapper
Imports LocalDatabase = Tortenix.Xperios.Shared.DataProxy.LocalDatabase
Imports ProxyHelper = Tortenix.Xperios.Shared.DataProxy.ProxyHelper
Imports Xunit

' A sync's reload of the console's bank holidays and the attachment lookup, run through 013's view
' models against the data server's stand-in (stubs/DataServer), with the state a picked database
' leaves set up as DatabaseManagerViewModel sets it (as ViewModelDataTests does).
<Collection("LocalDatabase")>
Public Class SyncAndAttachmentTests
    Inherits XperiosStandInTests

    Public Sub New()
        MyBase.New("syncjobs", 300000)
    End Sub

    ''' <summary>
    ''' One pass of the sync loop the console starts, stopped as CloseDatabaseAsync stops it.
    ''' </summary>
    Private Async Function SyncOnceAsync() As Task
        Dim Before = LocalDatabase.GetLastSyncDateTime().ReplyObject
        LocalDatabase.CancellationTokenSource = New CancellationTokenSource
        Dim Manager = XperiosViewModel.DatabaseManagerViewModel
        Dim Syncing = Manager.ManageDatabaseSyncAsync(Sub(TableName, TableProgress, SyncProgress, Complete)
                                                      End Sub)
        Dim Deadline = Date.Now.AddSeconds(60)
        Do Until LocalDatabase.GetLastSyncDateTime().ReplyObject > Before AndAlso Not LocalDatabase.SyncInProgress
            Assert.True(Date.Now < Deadline, "The sync did not finish")
            If Syncing.IsCompleted Then Assert.Fail("The sync loop ended: " & If(Syncing.IsFaulted, Syncing.Exception.ToString, Syncing.Result.ErrorContext?.Message))
            Await Task.Delay(100)
        Loop
        Dim Shown = CType(XperiosViewModel.ConsoleViewModel, ConsoleViewModel)
        Assert.Empty(Shown.ListNotifications.Select(Function(n) n.NotificationDsc))
        LocalDatabase.CancellationTokenSource.Cancel()
        Manager.AbortWorkerProcesses = True
        Await Syncing
    End Function

    <Fact>
    Public Async Function SyncOfBankHolidaysReloadsTheConsolesHolidayList() As Task
        Await PickDatabaseAsync(SignedIn:=True, Syncing:=True)
        Dim Closure As New BankHolidayModel With {.BankHoliday = Guid.NewGuid, .HolidayDate = XperiosViewModel.AcademicYearStart.AddDays(45)}
        ' The list keeps this academic year's, which ends the day before the next one starts.
        Dim NextYears As New BankHolidayModel With {.BankHoliday = Guid.NewGuid, .HolidayDate = XperiosViewModel.AcademicYearStart.AddYears(1)}
        Using Proxy As New BankHolidayProxy
            Dim Saved = Await Proxy.UpdateBankHolidayModelListAsync(New List(Of BankHolidayModel) From {Closure, NextYears})
            Assert.True(Saved.Success, Saved.ErrorContext?.Message)
        End Using
        Dim Stale As New BankHolidayModel With {.BankHoliday = Guid.NewGuid, .HolidayDate = New Date(2001, 1, 1)}
        XperiosViewModel.BankHolidayModelList.Clear()
        XperiosViewModel.BankHolidayModelList.Add(Stale)

        Await SyncOnceAsync()

        Dim Holidays = XperiosViewModel.BankHolidayModelList
        Assert.DoesNotContain(Stale, Holidays)
        Assert.Contains(Holidays, Function(h) h.BankHoliday = Closure.BankHoliday AndAlso h.HolidayDate = Closure.HolidayDate)
        Assert.DoesNotContain(Holidays, Function(h) h.BankHoliday = NextYears.BankHoliday)
        ' The English holidays of the academic years from 2021 to the next one come with them:
        ' Christmas 2021 falls on a Saturday and is kept on Monday 27 December, Boxing Day on
        ' Tuesday 28; Good Friday of 2026/27 on 26 March 2027.
        Assert.Contains(Holidays, Function(h) h.HolidayDate = New Date(2021, 12, 27))
        Assert.Contains(Holidays, Function(h) h.HolidayDate = New Date(2021, 12, 28))
        Assert.Contains(Holidays, Function(h) h.HolidayDate = New Date(2025, 4, 18))
        Assert.Contains(Holidays, Function(h) h.HolidayDate = New Date(2027, 3, 26))
        Assert.DoesNotContain(Holidays, Function(h) h.HolidayDate = New Date(2021, 12, 25))
        Assert.Empty(Platform.Errors)
    End Function

    <Fact>
    Public Async Function AttachmentLookupListsTheServersAttachmentsByName() As Task
        Await PickDatabaseAsync(SignedIn:=True, Syncing:=True)
        Dim Activity = Guid.NewGuid
        Using Proxy As New ContactActivityAttachmentProxy
            Dim Saved = Await Proxy.UpdateContactActivityAttachmentModelListAsync({"Report.pdf", "Receipt.pdf", "Photo.jpg"}.Select(Function(Name) New ContactActivityAttachmentModel With {.ContactActivityAttachment = Guid.NewGuid, .ContactActivity = Activity, .AttachmentName = Name, .AttachmentType = "F"}).ToList())
            Assert.True(Saved.Success, Saved.ErrorContext?.Message)
        End Using
        Dim Lookup As New LKContactActivityAttachmentViewModelCollection

        Dim Loaded = Await Lookup.LoadLookupItemsAsync("AttachmentName like 'Re%'")

        Assert.True(Loaded.Success, Loaded.ErrorContext?.Message)
        Assert.Equal({"Receipt.pdf", "Report.pdf"}, Lookup.VMLK.Select(Function(x) x.LKContactActivityAttachmentModel.AttachmentName).ToArray())
        Dim Picked = Assert.Single(Lookup.VMLK, Function(x) x.LKContactActivityAttachmentModel.AttachmentName = "Report.pdf")
        Assert.True((Await Lookup.LoadLookupItemsAsync("ContactActivityAttachment = '" & Picked.ID.ToString & "'")).Success)
        Assert.Equal("Report.pdf", Assert.Single(Lookup.VMLK).LKContactActivityAttachmentModel.AttachmentName)
    End Function

End Class
