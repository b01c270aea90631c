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

' A teacher's courses: loaded with the teacher's card and saved with it, through 013's
' TeacherViewModel on a contact card against the data server's stand-in (stubs/DataServer), the
' picked database set up as DatabaseManagerViewModel leaves it (as ViewModelDataTests does).
<Collection("LocalDatabase")>
Public Class TeacherCourseTests
    Inherits XperiosStandInTests

    Private ReadOnly TeacherID As Guid = Guid.NewGuid

    Public Sub New()
        MyBase.New("courses", 400000)
    End Sub

    ''' <summary>
    ''' The customer's database picked and the teacher stored on the server.
    ''' </summary>
    Private Async Function PickDatabaseWithTeacherAsync() As Task
        Await PickDatabaseAsync(SignedIn:=True)
        Using Proxy As New TeacherProxy
            Dim Saved = Await Proxy.UpdateTeacherModelAsync(New TeacherModel With {.TeacherID = TeacherID, .DateStarted = New Date(2020, 9, 1), .PayReference = "T100"})
            Assert.True(Saved.Success, Saved.ErrorContext?.Message)
        End Using
    End Function

    ''' <summary>
    ''' The teacher's card as a contact card holds it (ContactViewModel.CreateContactCategoryTypeViewModels),
    ''' its lists defined as a record card's are, loaded as ContactViewModel.LoadTeacherAsync loads it.
    ''' </summary>
    Private Async Function OpenTeacherCardAsync() As Task(Of TeacherViewModel)
        Dim Contact As New ContactViewModel
        Contact.SetRootViewModel(Contact)
        Contact.InitialiseViewModel()
        Dim Card As New TeacherViewModel(False, Contact, Contact, False) With {.ContactViewModel = Contact, .ID = TeacherID}
        Card.DefineDependantViewModels()
        Dim Loaded = Await Card.GetItemAsync(-1)
        Assert.True(Loaded.Success, Loaded.ErrorContext?.Message)
        Assert.Equal("T100", Card.PayReference)
        Return Card
    End Function

    <Fact>
    Public Async Function CoursesAddedOnTheTeachersCardAreSavedWithItAndReadBack() As Task
        Await PickDatabaseWithTeacherAsync()
        Dim Card = Await OpenTeacherCardAsync()
        Assert.Empty(Card.TeacherCourseViewModelCollection.VmList)

        For Each Course In {"First aid", "Safeguarding"}
            Dim Added As New TeacherCourseViewModel(Card.TeacherCourseViewModelCollection, True, New TeacherCourseModel With {.TeacherID = TeacherID, .CourseDsc = Course})
        Next
        Dim Saved = Await Card.SaveDataAsync()

        Assert.True(Saved.Success, Saved.ErrorContext?.Message)
        Dim Fresh = Await OpenTeacherCardAsync()
        Assert.Equal({"First aid", "Safeguarding"}, Fresh.TeacherCourseViewModelCollection.VmList.Select(Function(x) x.ItemModel.CourseDsc).OrderBy(Function(x) x).ToArray())
        Assert.Empty(Platform.Errors)
    End Function

    <Fact>
    Public Async Function ACourseDeletedOnTheCardLeavesItsListAndTheServerOnSave() As Task
        Await PickDatabaseWithTeacherAsync()
        Using Proxy As New TeacherCourseProxy
            Dim Stored = {"First aid", "Safeguarding"}.Select(Function(c) New TeacherCourseModel With {.TeacherID = TeacherID, .CourseDsc = c}).ToList()
            Assert.True((Await Proxy.UpdateTeacherCourseModelListAsync(Stored)).Success)
        End Using
        Dim Card = Await OpenTeacherCardAsync()
        Dim Dropped = Card.TeacherCourseViewModelCollection.VmList.Single(Function(x) x.ItemModel.CourseDsc = "First aid")

        Dropped.ItemModel.MarkAsDeleted()
        Dim Saved = Await Card.SaveDataAsync()

        Assert.True(Saved.Success, Saved.ErrorContext?.Message)
        Assert.Equal({"Safeguarding"}, Card.TeacherCourseViewModelCollection.VmList.Select(Function(x) x.ItemModel.CourseDsc).ToArray())
        Dim Fresh = Await OpenTeacherCardAsync()
        Assert.Equal({"Safeguarding"}, Fresh.TeacherCourseViewModelCollection.VmList.Select(Function(x) x.ItemModel.CourseDsc).ToArray())
    End Function

End Class
