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

' A tuition application's start date change (TuitionApplicantViewModel.52.2
' DefineEditStartDateAsync): the new date posted to the diary service, which reschedules the pupil's
' diary from it, through 013's TuitionApplicantViewModel against the data server's stand-in
' (stubs/DataServer), the picked database set up as DatabaseManagerViewModel leaves it.
<Collection("LocalDatabase")>
Public Class TuitionStartDateTests
    Inherits XperiosStandInTests

    Private ReadOnly ApplicantID As Guid = Guid.NewGuid

    Public Sub New()
        MyBase.New("tuition", 500000)
    End Sub

    <Fact>
    Public Async Function AChangedStartDateReschedulesThePupilsDiaryFromIt() As Task
        Await PickDatabaseAsync(SignedIn:=True)
        Dim Before As New DiaryModel With {.Owner = ApplicantID, .TuitionApplicant = ApplicantID, .StartDateTime = New Date(2025, 9, 8, 16, 0, 0)}
        Dim After As New DiaryModel With {.Owner = ApplicantID, .TuitionApplicant = ApplicantID, .StartDateTime = New Date(2025, 10, 6, 16, 0, 0)}
        Using Proxy As New DiaryProxy
            Assert.True((Await Proxy.UpdateDiaryModelListAsync(New List(Of DiaryModel) From {Before, After})).Success)
        End Using
        Dim Contact As New ContactViewModel
        Contact.SetRootViewModel(Contact)
        Contact.InitialiseViewModel()
        Dim Applications As New TuitionApplicantViewModelCollection(Contact, Contact, False)
        Dim Card As New TuitionApplicantViewModel(Applications, True, New TuitionApplicantModel With {.TuitionApplicant = ApplicantID, .StartDate = New Date(2025, 9, 1), .Status = "A", .ObjectState = DataEnums.ObjectStateEnum.Unchanged})

        Dim Changed = Await Card.DefineEditStartDateAsync(New Date(2025, 10, 1))

        Assert.True(Changed.Success, Changed.ErrorContext?.Message)
        Assert.Equal(New Date?(New Date(2025, 10, 1)), Card.StartDate)
        Using Proxy As New DiaryProxy
            Assert.Equal({After.DiaryID}, (Await Proxy.GetDiaryModelListByTuitionApplicantAsync(ApplicantID)).ModelList.Select(Function(x) x.DiaryID).ToArray())
        End Using
    End Function

End Class
