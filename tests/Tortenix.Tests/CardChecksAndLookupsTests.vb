Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels
Imports Xunit

' The consultation event's and the message content template's save checks, the message's email
' preview, the ledger adjustment's load, the study member's save, the journal's invoice lookup, the
' membership's invitation lookup, an invoice line's subsidy line lookup, the membership's fee
' reaching its card and the group card's delete, each run from 013's view models against the data
' server's stand-in with the customer's database picked; and a service request's venue tick box.
<Collection("LocalDatabase")>
Public Class CardChecksAndLookupsTests
    Inherits XperiosStandInTests

    Public Sub New()
        MyBase.New("cardchecks", 700000)
    End Sub

    <Fact>
    Public Async Function ConsultationEventCardRefusesASaveWithNoDescriptionOrSlotLength() As Task
        Await PickDatabaseAsync()
        XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel = New DisplayContainerViewModel
        Dim Card As New ConsultationEventViewModel(Nothing, Nothing)
        Assert.True((Await Card.ProcessCommandAsync("AddRecord")).CommandProcessed)
        Card.FromDate = Date.Today.AddDays(7)
        Card.ToDate = Date.Today.AddDays(14)
        Card.TimeSlotDuration = 10

        Dim Refused = Await Card.ProcessCommandAsync("SaveRecord")
        Assert.False(Refused.Success)
        Assert.Equal("Please provide a Description for this consultation", Refused.ErrorContext.Message)
        Card.ConsultationEventDsc = "Parents' evening"
        Card.TimeSlotDuration = 0
        Refused = Await Card.ProcessCommandAsync("SaveRecord")
        Assert.Equal("Please provide a value for the duration of each time slot", Refused.ErrorContext.Message)
        Using Proxy As New ConsultationEventProxy
            Assert.Null((Await Proxy.GetConsultationEventModelAsync(Card.ConsultationEvent, 0)).Model)
        End Using

        Card.TimeSlotDuration = 10
        Dim Saved = Await Card.ProcessCommandAsync("SaveRecord")
        Assert.True(Saved.Success, Saved.ErrorContext?.Message)
        Using Proxy As New ConsultationEventProxy
            Assert.Equal("Parents' evening", (Await Proxy.GetConsultationEventModelAsync(Card.ConsultationEvent, 0)).Model.ConsultationEventDsc)
        End Using
    End Function

    ''' <summary>
    ''' A new message content template (a Notification, as added) whose content holds no {tag}, with no
    ''' substitution tags or values: its save goes through.
    ''' </summary>
    <Fact>
    Public Async Function MessageContentTemplateWithNoPlaceholdersSaves() As Task
        Await PickDatabaseAsync()
        Using Proxy As New MessageContentTemplateProxy
            Assert.True(Proxy.ValidateLocalTable().Success)
        End Using
        XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel = New DisplayContainerViewModel
        Dim Card As New MessageContentTemplateViewModel(Nothing, Nothing)
        Assert.True((Await Card.ProcessCommandAsync("AddRecord")).CommandProcessed)
        Card.MessageContentTemplateDsc = "Term dates"
        Card.MessageContentTemplate = "Lessons resume on Monday."
        Card.SubstitutionTags = ""
        Card.SubstitutionValues = ""

        Dim Saved = Await Card.ProcessCommandAsync("SaveRecord")

        Assert.True(Saved.Success, Saved.ErrorContext?.Message)
    End Function

    ''' <summary>
    ''' The email preview of a message whose link has no closing brace (href="{Timetable"): it is
    ''' built, the link left as written. The build runs on a thread of its own, stopped after a
    ''' second, since a build that never ends doubles its document on every round.
    ''' </summary>
    <Fact>
    Public Async Function EmailPreviewOfALinkWithNoClosingBraceIsBuilt() As Task
        Await PickDatabaseAsync()
        Dim Preview As New MessageContentTestViewModel(Nothing, Nothing) With {.MessageContentTemplate = "<a href=""{Timetable"">Timetable</a>", .SubstitutionTags = "", .SubstitutionValues = ""}
        ' The emails' master template as the server would hand it (the stand-in keeps none); held, the
        ' build runs to its end on the thread that starts it.
        GetType(MessageContentTestViewModel).GetProperty("MasterTemplate", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(Preview, "<html><body>{Content}</body></html>")
        Dim Build As New Threading.Thread(Sub() Preview.BuildHTMLDocAsync().Wait())
        Build.Start()
        Dim Ended = Build.Join(TimeSpan.FromSeconds(1))
        If Not Ended Then Build.Abort()

        Assert.True(Ended, "The preview's build did not end")
        Assert.Contains("<a href=""{Timetable"">Timetable</a>", Preview.HTMLDoc)
    End Function

    <Fact>
    Public Sub TickingAServiceRequestsVenueBoxKeepsTheVenue()
        Dim Venue = Guid.NewGuid
        Dim Request As New ServiceRequestViewModel(Nothing, False, New ServiceRequestModel With {.VenueID = Venue})

        Request.VenueID_IsChecked = True

        Assert.Equal(Venue, Request.VenueID)
    End Sub

    <Fact>
    Public Async Function MembershipFeeReachesItsCardAfterAFieldChange() As Task
        Await PickDatabaseAsync()
        Dim Year = Guid.NewGuid
        Dim Rate As New ActivityRateModel With {.ActivityRateDsc = "Choir", .ActivityRateType = "G"}
        Using Proxy As New ActivityRateProxy
            Assert.True((Await Proxy.UpdateActivityRateModelAsync(Rate)).Success)
        End Using
        Using Proxy As New ActivityRateChargeProxy
            Assert.True((Await Proxy.UpdateActivityRateChargeModelAsync(New ActivityRateChargeModel With {.ActivityRate = Rate.ActivityRate, .AcademicYear = Year, .Charge = 40D})).Success)
        End Using
        Dim Start As New Date(2025, 9, 1)
        Dim Member As New GroupMemberViewModel(Nothing, False, New GroupMemberModel With {.AcademicYear = Year, .StartDate = Start, .ActivityRate = Rate.ActivityRate},
            New LKGroupMemberViewModel With {.LKGroupMemberModel = New LKGroupMemberModel With {.GroupMemberID = Guid.NewGuid, .AcademicYear = Year, .StartDate = Start, .ActivityRate = Rate.ActivityRate}})
        Member.PerformCalculationOnChange = True

        Member.Debtor = Guid.NewGuid

        Dim Deadline = Date.Now.AddSeconds(30)
        Do While Member.CalculationOutput Is Nothing
            Assert.True(Date.Now < Deadline, "No fee reached the card: " & String.Join("; ", Platform.Errors))
            Await Task.Delay(50)
        Loop
        Assert.Equal(40D, Member.CalculationOutput.FeeApplied)
        Assert.Equal(40D, Member.NettValue)
    End Function

    <Fact>
    Public Async Function LedgerAdjustmentRowLoadsItsStoredAdjustment() As Task
        Await PickDatabaseAsync()
        Dim Stored As New DLAdjustmentModel With {.Debtor = Guid.NewGuid, .InvoiceTransID = Guid.NewGuid, .GoodsValue = -20D, .Narrative = "Lesson missed"}
        Using Proxy As New DLAdjustmentProxy
            Assert.True((Await Proxy.UpdateDLAdjustmentModelAsync(Stored)).Success)
        End Using
        Dim Row As New DLAdjustmentViewModel(Nothing, False, Nothing, New LKDLAdjustmentViewModel With {.LKDLAdjustmentModel = New LKDLAdjustmentModel With {.TransID = Stored.TransID}})

        Dim Loaded = Await Row.EnsureLedgerItemLoadedAsync()

        Assert.True(Loaded.Success, Loaded.ErrorContext?.Message)
        Assert.Equal(Stored.TransID, Row.ItemModel.TransID)
        Assert.Equal(-20D, Row.ItemModel.GoodsValue)
        Assert.Equal("Lesson missed", Row.Narrative)
    End Function

    <Fact>
    Public Async Function StudyMemberSavedThroughItsCardIsStoredAndCopiedToTheLocalStore() As Task
        Await PickDatabaseAsync()
        Using Proxy As New StudyMemberProxy
            Assert.True(Proxy.ValidateLocalTable().Success)
        End Using
        Dim Member As New StudyMemberViewModel(CType(Nothing, StudyMemberViewModelCollection), False, New StudyMemberModel With {.Study = Guid.NewGuid, .PupilID = Guid.NewGuid, .Status = "A", .Notes = "Grade 3", .VATCode = Guid.NewGuid})
        Member.ItemModel.MarkAsAdded()

        Dim Saved = Await Member.SaveDataAsync()

        Assert.True(Saved.Success, Saved.ErrorContext?.Message)
        Assert.False(Member.Modified)
        Using Proxy As New StudyMemberProxy
            Assert.Equal("Grade 3", (Await Proxy.GetStudyMemberModelAsync(Member.StudyMember)).Model.Notes)
        End Using
        Using Conn As New Tortenix.Xperios.Shared.DataProxy.DatabaseConnection
            Using Read As New Microsoft.Data.Sqlite.SqliteCommand("select Notes from tblStudyMember where StudyMember = @StudyMember", Conn.Connection)
                Read.Parameters.AddWithValue("@StudyMember", Member.StudyMember.ToString)
                Assert.Equal("Grade 3", CStr(Read.ExecuteScalar()))
            End Using
        End Using
        Assert.True(Platform.Errors.IsEmpty, String.Join(" | ", Platform.Errors))
    End Function

    <Fact>
    Public Async Function JournalLoadsItsInvoiceLookup() As Task
        Await PickDatabaseAsync()
        Dim Invoice As New DLInvoiceModel With {.TransNo = 17, .Debtor = Guid.NewGuid, .TransValue = 60, .Status = "N", .InvoiceHeading = "Lessons"}
        Using Proxy As New DLInvoiceProxy
            Assert.True(Proxy.ValidateLocalTable().Success)
            Dim Cached = Await Proxy.UpdateDLInvoiceToSyncAsync(True, Invoice)
            Assert.True(Cached.Success, Cached.ErrorContext?.Message)
        End Using
        Dim Journal As New DLJournalViewModel(Nothing, False, New DLJournalModel With {.InvoiceTransID = Invoice.TransID})

        Await Journal.EnsureInvoiceTransID_DLInvoiceLKLoadedAsync()

        Assert.Equal(17, Journal.InvoiceTransID_TransNo)
        Assert.True(Platform.Errors.IsEmpty, String.Join(" | ", Platform.Errors))
    End Function

    <Fact>
    Public Async Function MembershipInvitationLoadsItsAuditionApplicant() As Task
        Await PickDatabaseAsync()
        ' The applicant's lookup row joins its audition, service type and pupil in the local store.
        Dim ServiceType As New ServiceTypeModel With {.ServiceTypeDsc = "Auditions"}
        Dim Audition As New AuditionModel With {.AuditionDsc = "Orchestra", .ServiceType = ServiceType.ServiceType}
        Dim Pupil As New ContactModel With {.ContactName = "Sam Lee", .Individual = True}
        Dim Applicant As New AuditionApplicantModel With {.Audition = Audition.Audition, .PupilID = Pupil.ContactID, .Status = "I", .VATCode = Guid.NewGuid}
        Using Proxy As New ServiceTypeProxy
            Assert.True(Proxy.ValidateLocalTable().Success)
            Assert.True((Await Proxy.UpdateServiceTypeToSyncAsync(True, ServiceType)).Success)
        End Using
        Using Proxy As New AuditionProxy
            Assert.True(Proxy.ValidateLocalTable().Success)
            Assert.True((Await Proxy.UpdateAuditionToSyncAsync(True, Audition)).Success)
        End Using
        Using Proxy As New ContactProxy
            Assert.True(Proxy.ValidateLocalTable().Success)
            Assert.True((Await Proxy.UpdateContactToSyncAsync(True, Pupil)).Success)
        End Using
        Using Proxy As New DLInvoiceProxy
            Assert.True(Proxy.ValidateLocalTable().Success)
        End Using
        Using Proxy As New AuditionApplicantProxy
            Assert.True(Proxy.ValidateLocalTable().Success)
            Dim Cached = Await Proxy.UpdateAuditionApplicantToSyncAsync(True, Applicant)
            Assert.True(Cached.Success, Cached.ErrorContext?.Message)
        End Using
        Dim Member As New GroupMemberViewModel(Nothing, False, New GroupMemberModel With {.InviteAuditionApplicant = Applicant.AuditionApplicant})

        Await Member.EnsureInviteAuditionApplicant_AuditionApplicantLKLoadedAsync()

        Assert.Equal(Applicant.AuditionApplicant, Member.InviteAuditionApplicant_AuditionApplicantLK.ID)
        Assert.True(Platform.Errors.IsEmpty, String.Join(" | ", Platform.Errors))
    End Function

    ''' <summary>
    ''' A group deleted on its card while the console's group list holds only another group: the
    ''' delete reaches the server and the local store.
    ''' </summary>
    <Fact>
    Public Async Function GroupDeletedOnItsCardLeavesTheServerAndTheLocalStoreWhenTheListLacksIt() As Task
        Await PickDatabaseAsync()
        Dim Group As New GroupModel With {.GroupDsc = "Junior Choir"}
        Using Proxy As New GroupProxy
            Assert.True(Proxy.ValidateLocalTable().Success)
            Assert.True((Await Proxy.UpdateGroupToSyncAsync(True, Group)).Success)
            Assert.True((Await Proxy.UpdateGroupModelAsync(Group)).Success)
        End Using
        XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel = New DisplayContainerViewModel With {.LKViewModelCollection = New LKGroupViewModelCollection With {
            .VMLK = New Collections.ObjectModel.ObservableCollection(Of LKGroupViewModel) From {New LKGroupViewModel With {.LKGroupModel = New LKGroupModel With {.GroupID = Guid.NewGuid, .GroupDsc = "Senior Choir"}}}}}
        Dim Card As New GroupViewModel
        Card.RecordCardViewModelCreate(New LKGroupViewModel With {.LKGroupModel = New LKGroupModel With {.GroupID = Group.GroupID, .GroupDsc = Group.GroupDsc}},
                                       New Tortenix.Core.ViewModels.MenuItem With {.ItemKey = "Group", .ItemClass = "Group", .ItemType = Tortenix.Core.ViewModels.MenuCommandType.RecordCard})
        Assert.True((Await Card.LoadSelectedRecordCardAsync()).Success)

        Dim Deleted = Await Card.DeleteAsync("Junior Choir", False)

        Assert.True(Deleted.Success, Deleted.ErrorContext?.Message)
        Using Proxy As New GroupProxy
            Assert.Null((Await Proxy.GetGroupModelAsync(Group.GroupID, 0)).Model)
        End Using
        Using Conn As New Tortenix.Xperios.Shared.DataProxy.DatabaseConnection
            Using Read As New Microsoft.Data.Sqlite.SqliteCommand("select count(*) from tblGroup where GroupID = @GroupID", Conn.Connection)
                Read.Parameters.AddWithValue("@GroupID", Group.GroupID.ToString)
                Assert.Equal(0L, CLng(Read.ExecuteScalar()))
            End Using
        End Using
        Assert.True(Platform.Errors.IsEmpty, String.Join(" | ", Platform.Errors))
    End Function

    ''' <summary>
    ''' An invoice line linked to a subsidised line, its subsidy line field read once for display:
    ''' the line is told when the subsidised line's lookup has loaded in the background.
    ''' </summary>
    <Fact>
    Public Async Function InvoiceLineIsToldWhenItsSubsidyLineHasLoaded() As Task
        Await PickDatabaseAsync()
        Dim Subsidised As New DLInvoiceLineModel With {.TransID = Guid.NewGuid, .TransLineNo = 3, .Narrative = "Lessons"}
        Using Proxy As New DLInvoiceLineProxy
            Assert.True(Proxy.ValidateLocalTable().Success)
            Dim Cached = Await Proxy.UpdateDLInvoiceLineListToSyncAsync(True, {Subsidised}.ToList)
            Assert.True(Cached.Success, Cached.ErrorContext?.Message)
        End Using
        Dim Line As New DLInvoiceLineViewModel(Nothing, False, New DLInvoiceLineModel With {.TransID = Subsidised.TransID, .TransLineNo = 4, .SubsidyTransLineID = Subsidised.TransLineID})
        Dim Told As New Concurrent.ConcurrentQueue(Of String)
        AddHandler Line.PropertyChanged, Sub(Sender, e) Told.Enqueue(e.PropertyName)

        Dim Shown = Line.SubsidyTransLineID_TransLineNo
        ' Until the subsidy line is held, its amounts read 0.
        Assert.Equal(0D, Line.SubsidyTransLineID_Bursary1Amt + Line.SubsidyTransLineID_PaidValue)
        Assert.Equal(0.0F, Line.SubsidyTransLineID_SiblingDiscountValue)
        Dim Deadline = Date.Now.AddSeconds(10)
        Do Until Told.Any(Function(x) x = "" OrElse x = NameOf(Line.SubsidyTransLineID_TransLineNo))
            Assert.True(Date.Now < Deadline, "The line was not told that its subsidy line had loaded: " & String.Join(" | ", Platform.Errors))
            Await Task.Delay(50)
        Loop

        Assert.Equal(3, Line.SubsidyTransLineID_TransLineNo)
    End Function

End Class
