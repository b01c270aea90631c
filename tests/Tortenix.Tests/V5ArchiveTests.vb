Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Tortenix.ViewModels
Imports Xunit

' V5's record card: the toolbar's Delete of a record that another uses, "archive it instead?" answered
' Yes, on the data server's stand-in, V5 started as V5JobsTests starts it.
<Collection("LocalDatabase")>
Public Class V5ArchiveTests
    Implements IDisposable

    Private ReadOnly V5 As New V5JobsTests

    Public Sub Dispose() Implements IDisposable.Dispose
        V5.Dispose()
    End Sub

    <Fact>
    Public Async Function DepartmentInUseIsStoredArchived() As Task
        Dim Console = Await V5.StartAsync("Department")
        Dim List = CType(Await V5.OpenAsync(Console, "Setup", "Department"), LKDepartmentViewModelCollection)
        Dim Row = Assert.Single(List.vmLK)
        V5JobsTests.Stored(Await New ServiceTypeProxy(V5.Key).UpdateServiceTypeAsync(New ServiceTypeModel With {.ServiceTypeDsc = "Strings Tuition", .Department = Row.ID}))
        List.CurrentLKModel = Row
        Dim Container = Console.CollectionDisplayContainerViewModel
        Await V5.WaitUntilAsync(Function() TryCast(Container.RecordCardViewModel, DepartmentViewModel)?.ItemModel?.DepartmentDsc = "Strings", "the department card")
        Dim Card = CType(Container.RecordCardViewModel, DepartmentViewModel)

        Card.MenuBarButtonCommand.Execute("DeleteRecord")

        Await V5.WaitUntilAsync(Function() V5.Platform.Questions.Count > 0, "the question")
        Assert.StartsWith("Archive Record: ", Assert.Single(V5.Platform.Questions))
        Await V5.WaitUntilAsync(Function() Card.ItemModel.Archive AndAlso Card.ItemModel.IsUnchanged AndAlso Not Card.ExecutingCommand, "the archive saved")
        Dim Read = Await New DepartmentProxy(V5.Key).GetDepartmentAsync(Row.ID)
        Assert.True(Read.Model.Archive)
        Assert.Empty(V5.Platform.Errors)
    End Function

End Class
