Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels
Imports Xunit

''' <summary>
''' A record card's toolbar shows the card's own keys as its state asks (043
''' RecordCardBaseViewModel.ShowToolBarTool), Xperios' and V5's alike, and V5's Study card hands its
''' members' keys on to its member collection.
''' </summary>
<Collection("LocalDatabase")>
Public Class RecordCardKeysTests
    Inherits XperiosConsoleStandInTests

    Public Sub New()
        MyBase.New("cardkeys", 890000, "k.moss@alder.example", "Kit", "Moss")
    End Sub

    ''' <summary>The keys the toolbar shows once refreshed, as the view binds ToolBarItemVisible.</summary>
    Friend Shared Function Shown(Card As Object) As String()
        Dim Updateable = CType(Card, UpdateableViewModel)
        Updateable.RefreshToolBar(True)
        Return Updateable.ToolBarItems.Where(Function(i) i.ToolBarItemVisible = True).Select(Function(i) i.ToolBarItemKey).ToArray()
    End Function

    ''' <summary>
    ''' Setup > Area: a new record shows Add and Edit in view mode, Save once its name is typed; in
    ''' edit mode Edit and Add give way; once saved, View and Delete; a changed name, Undo, which reads
    ''' the stored name again; Popout then pops the card out, the saved row in the list.
    ''' </summary>
    <Fact>
    Public Async Function NewAreaShowsItsKeysAsItsStateAsks() As Task
        Dim Console = Await StartConsoleAsync(New ConfigurationModel With {.BusinessName = "Alder Music", .Modules = &HFFFF}, Nothing, True, "Area")
        Dim Press = CType(Console.MenuBarButtonCommand, Action(Of Object))
        Press("Setup")
        Await UntilAsync(Function() Console.CurrentSelectedMainMenuItem?.ItemKey = "Setup", "Setup did not open")
        Press("Area")
        Await UntilAsync(Function() TypeOf Console.DisplayContainerViewModel.RecordCardViewModel Is AreaViewModel, "Area did not open")
        Dim Card = CType(Console.DisplayContainerViewModel.RecordCardViewModel, AreaViewModel)
        Await UntilAsync(Function() Card.ToolbarCoordinator.CallList.Count = 0, "Area's toolbar was not shown")

        Await ToolbarAsync(Card, "AddRecord")
        Assert.Equal({"Popout", "EditRecord", "AddRecord"}, Shown(Card))
        Card.AreaDsc = "North"
        Assert.Equal({"Popout", "EditRecord", "AddRecord", "SaveRecord"}, Shown(Card))
        Await ToolbarAsync(Card, "EditRecord")
        Assert.Equal({"Popout", "SaveRecord"}, Shown(Card))
        Await ToolbarAsync(Card, "SaveRecord")
        Assert.Empty(Answers.Errors)
        Assert.Equal({"Popout", "ViewRecord", "DeleteRecord"}, Shown(Card))
        Card.AreaDsc = "South"
        Assert.Equal({"Popout", "SaveRecord", "DeleteRecord", "UndoRecord"}, Shown(Card))
        Await ToolbarAsync(Card, "UndoRecord")
        Assert.Empty(Answers.Errors)
        Assert.Equal("North", Card.AreaDsc)
        Assert.Equal({"Popout", "ViewRecord", "DeleteRecord"}, Shown(Card))
        Await ToolbarAsync(Card, "Popout")
        Assert.Empty(Answers.Errors)
    End Function

End Class

''' <summary>The same record card keys on V5's cards, on V5JobsTests' start.</summary>
<Collection("LocalDatabase")>
Public Class V5RecordCardKeysTests
    Implements IDisposable

    Private ReadOnly Jobs As New V5JobsTests

    Public Sub Dispose() Implements IDisposable.Dispose
        Jobs.Dispose()
    End Sub

    Private Async Function AddAsync(Of T As IRecordCardBaseViewModel)(Console As Tortenix.ViewModels.ConsoleViewModel, Heading As String, Entry As String) As Task(Of T)
        Await Jobs.OpenAsync(Console, Heading, Entry)
        Await Jobs.WaitUntilAsync(Function() TypeOf Console.CollectionDisplayContainerViewModel.RecordCardViewModel Is T, "the " & Entry & " card")
        Dim Card = CType(Console.CollectionDisplayContainerViewModel.RecordCardViewModel, T)
        Await PressAsync(Card, "AddRecord")
        Return Card
    End Function

    Private Async Function PressAsync(Card As IRecordCardBaseViewModel, Key As String) As Task
        Card.MenuBarButtonCommand.Execute(Key)
        Await Jobs.WaitUntilAsync(Function() Card.MenuBarButtonCommand.CanExecute(Key), Key)
        Assert.True(Jobs.Platform.Errors.Count = 0, Key & ": " & String.Join(" | ", Jobs.Platform.Errors))
    End Function

    ''' <summary>Setup > Department: the same keys as Xperios' Area card, state for state.</summary>
    <Fact>
    Public Async Function NewDepartmentShowsItsKeysAsItsStateAsks() As Task
        Dim Console = Await Jobs.StartAsync("Department")
        Dim Card = Await AddAsync(Of Tortenix.ViewModels.DepartmentViewModel)(Console, "Setup", "Department")
        Assert.Equal({"Popout", "EditRecord", "AddRecord"}, RecordCardKeysTests.Shown(Card))
        Card.DepartmentDsc = "Brass"
        Assert.Equal({"Popout", "EditRecord", "AddRecord", "SaveRecord"}, RecordCardKeysTests.Shown(Card))
        Await PressAsync(Card, "EditRecord")
        Assert.Equal({"Popout", "SaveRecord"}, RecordCardKeysTests.Shown(Card))
        Await PressAsync(Card, "SaveRecord")
        Assert.Equal({"Popout", "ViewRecord", "DeleteRecord"}, RecordCardKeysTests.Shown(Card))
    End Function

    ''' <summary>A new study's AddPupil key reaches its member collection, which turns to adding a pupil.</summary>
    <Fact>
    Public Async Function StudyAddPupilReachesItsMembers() As Task
        Dim Console = Await Jobs.StartAsync("Study")
        Dim Card = Await AddAsync(Of Tortenix.ViewModels.StudyViewModel)(Console, "Studies", "Study")
        Await PressAsync(Card, "AddPupil")
        Assert.Equal(Tortenix.ViewModels.IPupilActivityCollectionViewModel.PupilActivityViewModeEnum.AddPupil, Card.StudyMemberViewModelCollection.PupilActivityViewMode)
    End Function

End Class
