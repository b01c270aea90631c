Imports System.ComponentModel
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels
Imports Xunit

''' <summary>
''' A lookup list whose table holds a row, opened from the menu of the console started
''' against the data server's stand-in (stubs/DataServer), loads with nothing current; a loaded
''' list shows its rows while no filter is typed, the row whose ID is its filter, and no archived
''' row while archived rows are not shown.
''' </summary>
<Collection("LocalDatabase")>
Public Class LookupListLoadTests
    Inherits XperiosConsoleStandInTests

    Public Sub New()
        MyBase.New("lookuplist", 890000, "k.moss@alder.example", "Kit", "Moss")
    End Sub

    ''' <summary>
    ''' Finance > Ledger Code with one ledger code stored: the list the console loads in the background
    ''' announces its filtered rows (as its view learns of them) with the stored row, and no error.
    ''' </summary>
    <Fact>
    Public Async Function LedgerCodeListWithOneStoredRowAnnouncesItsFilteredList() As Task
        Dim Console = Await StartConsoleAsync(New ConfigurationModel With {.BusinessName = "Alder Music Service", .Modules = &HFFFF},
            Async Function(Key)
                Using Proxy As New LedgerCodeProxy(Key)
                    Assert.True((Await Proxy.UpdateLedgerCodeModelAsync(New LedgerCodeModel With {.LedgerCodeDsc = "Tuition income", .LedgerCodeRef = "4000"})).Success)
                End Using
            End Function, False, "LedgerCode")
        Dim Announced As New TaskCompletionSource(Of LKLedgerCodeViewModelCollection)
        ' The list's view is shown before its load starts; the view then listens to the list.
        AddHandler Console.PropertyChanged,
            Sub(Sender, e)
                If e.PropertyName <> NameOf(Console.LKDisplayView) Then Return
                Dim List = TryCast(Console.DisplayContainerViewModel.LKViewModelCollection, LKLedgerCodeViewModelCollection)
                If List IsNot Nothing Then AddHandler List.PropertyChanged, Sub(s, a) If a.PropertyName = "VMFilteredLK" Then Announced.TrySetResult(List)
            End Sub
        Dim Press = CType(Console.MenuBarButtonCommand, Action(Of Object))
        Press("Finance")
        Await UntilAsync(Function() Console.CurrentSelectedMainMenuItem?.ItemKey = "Finance", "Finance did not open")
        Press("LedgerCode")

        Assert.Same(Announced.Task, Await Task.WhenAny(Announced.Task, Task.Delay(TimeSpan.FromSeconds(30))))
        Assert.Equal("Tuition income", Assert.Single(Announced.Task.Result.VMFilteredLK).LKLedgerCodeModel.LedgerCodeDsc)
        Assert.Empty(Answers.Errors)
    End Function

    ''' <summary>
    ''' Error Log's list with two errors loaded and no filter typed shows both, the newest first.
    ''' </summary>
    <Fact>
    Public Sub ErrorLogListWithNoFilterShowsItsLoadedErrorsNewestFirst()
        Dim List As New LKErrorLogViewModelCollection
        List.VMLK = New Collections.ObjectModel.ObservableCollection(Of LKErrorLogViewModel) From {
            New LKErrorLogViewModel With {.LKErrorLogModel = New LKErrorLogModel With {.ErrorLogDsc = "Sync failed", .DateTimeStamp = New Date(2026, 3, 1, 9, 0, 0)}},
            New LKErrorLogViewModel With {.LKErrorLogModel = New LKErrorLogModel With {.ErrorLogDsc = "Printer offline", .DateTimeStamp = New Date(2026, 3, 2, 9, 0, 0)}}}

        Assert.Equal({"Printer offline", "Sync failed"}, List.VMFilteredLK?.Select(Function(x) x.ErrorLogDsc))
    End Sub

    ''' <summary>
    ''' Gender's list with two genders loaded and the second one's ID as its filter shows that gender alone.
    ''' </summary>
    <Fact>
    Public Sub GenderListFilteredByAGendersIDShowsThatGender()
        Dim Second = Guid.NewGuid
        Dim List As New LKGenderViewModelCollection
        List.VMLK = New Collections.ObjectModel.ObservableCollection(Of LKGenderViewModel) From {
            New LKGenderViewModel With {.LKGenderModel = New LKGenderModel With {.Gender = Guid.NewGuid, .GenderDsc = "Female"}},
            New LKGenderViewModel With {.LKGenderModel = New LKGenderModel With {.Gender = Second, .GenderDsc = "Male"}}}
        List.LKFilter = Second.ToString

        Assert.Equal({"Male"}, List.VMFilteredLK?.Select(Function(x) x.GenderDsc))
    End Sub

    ''' <summary>
    ''' School's list with a live and an archived school loaded, archived rows not shown, and a filter
    ''' both names start with: it shows the live school alone.
    ''' </summary>
    <Fact>
    Public Sub SchoolListFilteredWithoutArchiveShowsOnlyTheLiveSchool()
        Dim IncludeArchive = XperiosViewModel.IncludeArchive
        Try
            XperiosViewModel.IncludeArchive = False
            Dim List As New LKSchoolViewModelCollection With {.LKFilter = "Oak"}
            List.VMLK = New Collections.ObjectModel.ObservableCollection(Of LKSchoolViewModel) From {
                New LKSchoolViewModel With {.LKSchoolModel = New LKSchoolModel With {.SchoolID = Guid.NewGuid, .ContactName = "Oakfield Primary"}},
                New LKSchoolViewModel With {.LKSchoolModel = New LKSchoolModel With {.SchoolID = Guid.NewGuid, .ContactName = "Oak Lane School", .Archive = True}}}

            Assert.Equal({"Oakfield Primary"}, List.VMFilteredLK?.Select(Function(x) x.ContactName))
        Finally
            XperiosViewModel.IncludeArchive = IncludeArchive
        End Try
    End Sub

End Class
