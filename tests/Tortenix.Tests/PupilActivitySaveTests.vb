Imports System.IO
Imports System.Runtime.Remoting.Messaging
Imports System.Runtime.Remoting.Proxies
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels
Imports Bootstrapper = Tortenix.Core.ViewModels.Bootstrapper
Imports LocalDatabase = Tortenix.Xperios.Shared.DataProxy.LocalDatabase
Imports ProxyHelper = Tortenix.Xperios.Shared.DataProxy.ProxyHelper
Imports Xunit

' The pupil activity saves (a tuition application, a hire, a group member, a study member) through
' 013's view models and imports against the data server's stand-in (stubs/DataServer): each record
' is stored with the columns its model takes from PupilActivityModel (ServiceType, Status, VATCode
' ...), which 039's proxies send and read with System.Text.Json.
<Collection("LocalDatabase")>
Public Class PupilActivitySaveTests
    Inherits XperiosStandInTests

    Private ReadOnly PupilID As Guid = Guid.NewGuid
    Private ReadOnly ServiceTypeID As Guid = Guid.NewGuid
    Private ReadOnly VATCodeID As Guid = Guid.NewGuid

    Public Sub New()
        MyBase.New("activitysave", 600000)
    End Sub

    <Fact>
    Public Async Function TuitionApplicationAddedOnAPupilsCardIsStoredWithItsServiceAndStatus() As Task
        Await PickDatabaseAsync()
        Dim Card As New ContactViewModel
        Card.SetRootViewModel(Card)
        Card.InitialiseViewModel()
        Dim Activities = Card.PupilActivityViewModelCollection
        Dim Application As New TuitionApplicantViewModel(Activities, True, New TuitionApplicantModel With {.PupilID = PupilID, .ServiceType = ServiceTypeID, .Status = "W", .StartDate = New Date(2025, 9, 8)})

        Dim Saved = Await Activities.UpdateListAsync(DataEnums.ObjectStateActionEnum.SaveChanges)

        Assert.True(Saved.Success, Saved.ErrorContext?.Message)
        Using Proxy As New TuitionApplicantProxy
            Dim Stored = (Await Proxy.GetTuitionApplicantModelAsync(Application.TuitionApplicant)).Model
            Assert.Equal(ServiceTypeID, Stored.ServiceType)
            Assert.Equal("W", Stored.Status)
            Assert.Equal(PupilID, Stored.PupilID)
            Assert.Equal(New Date?(New Date(2025, 9, 8)), Stored.StartDate)
        End Using
        Assert.Empty(Platform.Errors)
    End Function

    <Fact>
    Public Async Function HireIsStoredThroughItsCard() As Task
        Await PickDatabaseAsync()
        Dim Card As New ContactViewModel
        Card.SetRootViewModel(Card)
        Card.InitialiseViewModel()
        Dim Hire As New HireViewModel(New HireViewModelCollection(Card, Card), True, New HireModel With {.PupilID = PupilID, .ServiceType = ServiceTypeID, .Status = "A", .VATCode = VATCodeID, .ResourceGroup = Guid.NewGuid, .Quantity = 1})

        Dim Saved = Await Hire.SaveDataAsync()

        Assert.True(Saved.Success, Saved.ErrorContext?.Message)
        Using Proxy As New HireProxy
            Dim Stored = Assert.Single((Await Proxy.GetHireModelListByPupilIDAsync(PupilID)).ModelList)
            Assert.Equal(Hire.ItemModel.HireID, Stored.HireID)
            Assert.Equal(ServiceTypeID, Stored.ServiceType)
            Assert.Equal(New Guid?(VATCodeID), Stored.VATCode)
            Assert.Equal("A", Stored.Status)
        End Using
    End Function

    <Fact>
    Public Async Function GroupImportCommitsAMemberWithItsStatusAndVAT() As Task
        Await PickDatabaseAsync()
        Dim Import As New DataImportViewModel With {.VatCode = VATCodeID, .GroupServiceType = ServiceTypeID,
            .AcademicYearViewModel = New AcademicYearViewModel With {.ItemModel = New AcademicYearModel With {.AcademicYear = Guid.NewGuid}}}
        Dim Row As New GroupWB With {.GroupID = Guid.NewGuid, .PupilID = PupilID, .ParentID = Guid.NewGuid, .FromDate = New Date(2025, 9, 1), .Part = "Violin 1"}
        Dim Errors As New List(Of String)

        Assert.True(Await Row.CommitAsync(Import, AddressOf Errors.Add), String.Join(" | ", Errors))

        Using Proxy As New GroupMemberProxy
            Dim Stored = Assert.Single((Await Proxy.GetGroupMemberModelListByPupilIDAsync(PupilID)).ModelList)
            Assert.Equal(New Guid?(Row.GroupID), Stored.GroupID)
            Assert.Equal(New Guid?(VATCodeID), Stored.VATCode)
            Assert.Equal("A", Stored.Status)
        End Using
    End Function

    ' A sheet's empty cells leave a row's values Nothing: a parent with no title or phone numbers is
    ' looked for among the cached contacts, and, found in none, queued as a new contact.
    <Fact>
    Public Async Function GroupImportCrossRefQueuesAParentGivenWithoutTitleOrPhones() As Task
        Await PickDatabaseAsync()
        CreateLocalTables()
        Dim Import As New DataImportViewModel With {.VatCode = VATCodeID, .GroupServiceType = ServiceTypeID, .LedgerCode = Guid.NewGuid, .DefaultCentreID = Guid.NewGuid,
            .MaleGender = Guid.NewGuid, .FemaleGender = Guid.NewGuid, .Transgender = Guid.NewGuid, .RatherNotSayGender = Guid.NewGuid,
            .LinkModels = New Dictionary(Of String, List(Of IImportLinkedList)),
            .AcademicYearViewModel = New AcademicYearViewModel With {.ItemModel = New AcademicYearModel With {.AcademicYear = Guid.NewGuid}}}
        Dim Row As New GroupWB With {.PupilNo = 1001, .FirstName = "Tom", .LastName = "Lee", .Gender = "M", .GroupName = "Strings", .FromDate = New Date(2025, 9, 1),
            .Relationship = "Mother", .ParentFirstName = "Ann", .ParentLastName = "Lee", .PrivateEmail = "ann@example.org"}
        Dim Errors As New List(Of String)

        Assert.True(Await Row.CrossRefAsync(Import, AddressOf Errors.Add), String.Join(" | ", Errors))
        Assert.NotEqual(Guid.Empty, Row.ParentID)
        Assert.Equal(Row.ParentID, CType(Assert.Single(Import.LinkModels("Parent")), ImportParent).ParentID)
    End Function

End Class
