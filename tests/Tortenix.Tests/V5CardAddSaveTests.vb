Imports Tortenix.DataProxy
Imports Tortenix.ViewModels
Imports Xunit

' V5's cards added from the console's menu and saved with the toolbar, on V5JobsTests' start (Startup.Main's
' settings, the data server's stand-in, the user's rights, the first sync): a Group and a Study, and a Pupil
' whose name is typed into its contact.
<Collection("LocalDatabase")>
Public Class V5CardAddSaveTests
    Implements IDisposable

    Private ReadOnly Jobs As New V5JobsTests

    Public Sub Dispose() Implements IDisposable.Dispose
        Jobs.Dispose()
    End Sub

    ''' <summary>
    ''' The entry's card: Add, its name, Save, each command run to its end (the toolbar's command can
    ''' run again) with no error shown; the new record is then stored.
    ''' </summary>
    Private Async Function AddAndSaveAsync(Of T As Tortenix.Core.ViewModels.IRecordCardBaseViewModel)(Console As ConsoleViewModel, Heading As String, Entry As String, Named As Action(Of T)) As Task(Of T)
        Await Jobs.OpenAsync(Console, Heading, Entry)
        Await Jobs.WaitUntilAsync(Function() TypeOf Console.CollectionDisplayContainerViewModel.RecordCardViewModel Is T, "the " & Entry & " card")
        Dim Card = CType(Console.CollectionDisplayContainerViewModel.RecordCardViewModel, T)
        For Each Key In {"AddRecord", "SaveRecord"}
            If Key = "SaveRecord" Then Named(Card)
            Card.MenuBarButtonCommand.Execute(Key)
            Await Jobs.WaitUntilAsync(Function() Card.MenuBarButtonCommand.CanExecute(Key), Entry & " " & Key)
            Assert.True(Jobs.Platform.Errors.Count = 0, Entry & " " & Key & ": " & String.Join(" | ", Jobs.Platform.Errors))
        Next
        Assert.False(Card.ItemModelBase.IsAddedOrModified, "The new " & Entry & " was not saved")
        Return Card
    End Function

    <Fact>
    Public Async Function GroupAndStudyAreAddedAndSaved() As Task
        Dim Console = Await Jobs.StartAsync("Group", "Study")

        Dim Group = Await AddAndSaveAsync(Of GroupViewModel)(Console, "Tuition", "Group", Sub(Card) Card.GroupDsc = "Youth Orchestra")
        Dim StoredGroup = Await New GroupProxy(Jobs.Key).GetGroupAsync(Group.ID, 0)
        Assert.Equal("Youth Orchestra", StoredGroup.Model.GroupDsc)

        ' A saved study reloads its members, whose local list joins the invoices: the first sync makes that
        ' table from a real database, but the stand-in's holds only the tables used (README), so it is made here.
        Assert.True(New DLInvoiceProxy().ValidateLocalTable().Success)
        Dim Study = Await AddAndSaveAsync(Of StudyViewModel)(Console, "Studies", "Study", Sub(Card) Card.StudyDsc = "Grade 5 Theory")
        Dim StoredStudy = Await New StudyProxy(Jobs.Key).GetStudyAsync(Study.ID, 0)
        Assert.Equal("Grade 5 Theory", StoredStudy.Model.StudyDsc)
        ' The new study took its defaults: the service type of the study category and the first VAT code.
        Assert.Equal("Summer Studies", Study.ServiceType_DisplayName)
        Assert.Equal("Zero", Study.VATCode_DisplayName)
    End Function

    <Fact>
    Public Async Function PupilIsSavedWithItsName() As Task
        Dim Console = Await Jobs.StartAsync("Pupil")

        Dim Pupil = Await AddAndSaveAsync(Of PupilViewModel)(Console, "Contacts", "Pupil", Sub(Card)
                                                                                               Card.ContactViewModel.FirstName = "Amy"
                                                                                               Card.ContactViewModel.LastName = "Cole"
                                                                                           End Sub)

        Dim Stored = Await New PupilProxy(Jobs.Key).GetPupilAsync(Pupil.PupilID, True)
        Assert.Equal("Cole", Stored.Model.ContactModel.LastName)
        Assert.Equal("Amy", Stored.Model.ContactModel.FirstName)
    End Function

End Class
