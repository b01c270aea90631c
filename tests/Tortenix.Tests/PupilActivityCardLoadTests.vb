Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels
Imports ProxyHelper = Tortenix.Xperios.Shared.DataProxy.ProxyHelper
Imports Xunit

' The loaders of the pupil activities' cards: an audition application's items and booker, an exam
' application's pupil and booker, an event booking's record and booker and a hire's term 4 and 6
' invoice lines, read against the data server's stand-in (records) and the local lookup store
' (lookup rows, as the sync leaves them).
<Collection("LocalDatabase")>
Public Class PupilActivityCardLoadTests
    Inherits XperiosStandInTests

    Private ReadOnly Booker As New ContactModel With {.ContactID = Guid.NewGuid, .ContactName = "Ann Booker"}

    Public Sub New()
        MyBase.New("activityloads", 700000)
    End Sub

    ''' <summary>
    ''' The local lookup tables made, as the sync makes them (a contact's lookup row joins its roles'
    ''' tables), and the booker's contact row stored.
    ''' </summary>
    Private Async Function PrepareLookupsAsync(ParamArray Tables As String()) As Task
        Await PickDatabaseAsync()
        For Each Table In Tables.Concat({"Contact", "PupilSchool", "Booker", "Centre", "Customer", "Debtor", "Pupil", "Repairer", "School", "Teacher", "User"}).Distinct
            Dim Proxy = ProxyHelper.GetProxyInstance(Table)
            Assert.True(CType(CType(ProxyHelper.GetProxyGetValidateMethod(Table), Reflection.MethodInfo).Invoke(Proxy, Nothing), ServerReplyContext).Success, Table)
        Next
        Using Proxy As New ContactProxy
            Dim Synced = Await Proxy.UpdateContactListToSyncAsync(True, {Booker}.ToList)
            Assert.True(Synced.Success, Synced.ErrorContext?.Message)
        End Using
    End Function

    Private Shared Function NewCard() As ContactViewModel
        Dim Card As New ContactViewModel
        Card.SetRootViewModel(Card)
        Card.InitialiseViewModel()
        Return Card
    End Function

    ''' <summary>Waits (up to ten seconds) for a lookup that a getter starts in the background.</summary>
    Private Shared Async Function WaitForAsync(Loaded As Func(Of Boolean)) As Task
        For Attempt = 1 To 100
            If Loaded() Then Return
            Await Task.Delay(100)
        Next
    End Function

    <Fact>
    Public Async Function AuditionApplicationCardReadsItsItemsAndItsBookersContact() As Task
        Await PrepareLookupsAsync()
        Dim Applicant As New AuditionApplicantModel With {.AuditionApplicant = Guid.NewGuid, .Audition = Guid.NewGuid, .Booker = Booker.ContactID, .Status = "A", .VATCode = Guid.NewGuid}
        Dim Item As New AuditionApplicantItemModel With {.AuditionApplicant = Applicant.AuditionApplicant, .AuditionItem = Guid.NewGuid}
        Using Proxy As New AuditionApplicantProxy
            Dim Saved = Await Proxy.UpdateAuditionApplicantModelAsync(Applicant)
            Assert.True(Saved.Success, Saved.ErrorContext?.Message)
        End Using
        Using Proxy As New AuditionApplicantItemProxy
            Dim Saved = Await Proxy.UpdateAuditionApplicantItemModelAsync(Item)
            Assert.True(Saved.Success, Saved.ErrorContext?.Message)
        End Using
        Dim Card = NewCard()
        Dim Application As New AuditionApplicantViewModel(New AuditionApplicantViewModelCollection(Card, Card), True, Nothing) With {.IncludeDependantsMask = 1}

        Dim Read = Await Application.GetItemAsync(Applicant.AuditionApplicant)

        Assert.True(Read.Success, Read.ErrorContext?.Message)
        Assert.Equal(Item.AuditionApplicantItem, Assert.Single(Application.ItemModel.AuditionApplicantItemModels).AuditionApplicantItem)
        Assert.Equal(Item.AuditionApplicantItem, Assert.Single(Application.AuditionApplicantItemViewModelCollection.VmList).AuditionApplicantItem)
        Dim Unused = Application.Booker_ContactLK
        Await WaitForAsync(Function() Application.Booker_DisplayName IsNot Nothing)
        Assert.Equal(Booker.ContactName, Application.Booker_DisplayName)
        Assert.Empty(Platform.Errors)
    End Function

    <Fact>
    Public Async Function ExamApplicationReadsItsPupilAndItsBookersContact() As Task
        Await PrepareLookupsAsync()
        Dim Pupil As New PupilModel With {.PupilID = Guid.NewGuid}
        Using Proxy As New ContactProxy
            Dim Synced = Await Proxy.UpdateContactListToSyncAsync(True, {New ContactModel With {.ContactID = Pupil.PupilID, .Individual = True, .FirstName = "Tom", .LastName = "Reed"}}.ToList)
            Assert.True(Synced.Success, Synced.ErrorContext?.Message)
        End Using
        Using Proxy As New PupilProxy
            Dim Synced = Await Proxy.UpdatePupilListToSyncAsync(True, {Pupil}.ToList)
            Assert.True(Synced.Success, Synced.ErrorContext?.Message)
        End Using
        Dim Card = NewCard()
        Dim Application As New ExamSessionApplicantViewModel(New ExamSessionApplicantViewModelCollection(Card, Card), True, New ExamSessionApplicantModel With {.PupilID = Pupil.PupilID, .Booker = Booker.ContactID})

        Await Application.EnsurePupilID_PupilLKLoadedAsync()
        Await Application.EnsureBooker_ContactLKLoadedAsync()

        Assert.Equal("Tom Reed", Application.PupilID_DisplayName)
        Assert.Equal(Booker.ContactID, Application.Booker_ContactLK.ID)
        Assert.Empty(Platform.Errors)
    End Function

    <Fact>
    Public Async Function EventBookingReadsItsBookersContact() As Task
        Await PrepareLookupsAsync()
        Dim Card = NewCard()
        Dim Booking As New EventDelegateViewModel(New EventDelegateViewModelCollection(Card, Card), True, New EventDelegateModel With {.EventDelegate = Guid.NewGuid, .Booker = Booker.ContactID})

        Await Booking.EnsureBooker_ContactLKLoadedAsync()

        Assert.Equal(Booker.ContactID, Booking.Booker_ContactLK.ID)
        Assert.Empty(Platform.Errors)
    End Function

    <Fact>
    Public Async Function EventBookingLoadsItsStoredRecordAndReportsOneThatIsNotStored() As Task
        Await PickDatabaseAsync()
        Dim Stored As New EventDelegateModel With {.EventDelegate = Guid.NewGuid, .EventID = Guid.NewGuid, .Booker = Booker.ContactID, .Status = "A", .VATCode = Guid.NewGuid}
        Using Proxy As New EventDelegateProxy
            Dim Saved = Await Proxy.UpdateEventDelegateModelAsync(Stored)
            Assert.True(Saved.Success, Saved.ErrorContext?.Message)
        End Using
        Dim Card = NewCard()
        Dim Bookings As New EventDelegateViewModelCollection(Card, Card)
        Dim Booking As New EventDelegateViewModel(Bookings, True, New EventDelegateModel With {.EventDelegate = Stored.EventDelegate})
        Dim Missing As New EventDelegateViewModel(Bookings, True, New EventDelegateModel With {.EventDelegate = Guid.NewGuid})

        Dim Read = Await Booking.EnsureItemLoadedAsync()
        Dim NotRead = Await Missing.EnsureItemLoadedAsync()
        Dim NotReadByKey = Await Missing.GetItemAsync(Guid.NewGuid)

        Assert.True(Read.Success, Read.ErrorContext?.Message)
        Assert.Equal(New Guid?(Booker.ContactID), Booking.ItemModel.Booker)
        Assert.Contains("not found", NotRead.ErrorContext?.Message)
        Assert.Contains("not found", NotReadByKey.ErrorContext?.Message)
        Assert.False(NotRead.Success OrElse NotReadByKey.Success)
    End Function

    <Fact>
    Public Async Function HireReadsItsTermFourAndSixInvoiceLines() As Task
        Await PrepareLookupsAsync("DLInvoiceLine")
        Dim Term4 As New DLInvoiceLineModel With {.TransLineID = Guid.NewGuid}
        Dim Term6 As New DLInvoiceLineModel With {.TransLineID = Guid.NewGuid}
        Using Proxy As New DLInvoiceLineProxy
            Dim Synced = Await Proxy.UpdateDLInvoiceLineListToSyncAsync(True, {Term4, Term6}.ToList)
            Assert.True(Synced.Success, Synced.ErrorContext?.Message)
        End Using
        Dim Card = NewCard()
        Dim Hire As New HireViewModel(New HireViewModelCollection(Card, Card), True, New HireModel With {.Term4InvoiceLineID = Term4.TransLineID, .Term6InvoiceLineID = Term6.TransLineID})

        Await Hire.EnsureTerm4InvoiceLineID_DLInvoiceLineLKLoadedAsync()
        Await Hire.EnsureTerm6InvoiceLineID_DLInvoiceLineLKLoadedAsync()

        Assert.Equal(Term4.TransLineID, Hire.Term4InvoiceLineID_DLInvoiceLineLK.ID)
        Assert.Equal(Term6.TransLineID, Hire.Term6InvoiceLineID_DLInvoiceLineLK.ID)
        Assert.Empty(Platform.Errors)
    End Function

End Class
