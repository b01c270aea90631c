Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels
Imports Xunit

' An application's lines saved through 013's ApplicationLineViewModelCollection.UpdateListAsync
' against the data server's stand-in (stubs/DataServer).
<Collection("LocalDatabase")>
Public Class ApplicationLineListSaveTests
    Inherits XperiosStandInTests

    Public Sub New()
        MyBase.New("applicationlines", 800000)
    End Sub

    ' A line saved on its own and then edited keeps its edit pending while the list sends only
    ' its new lines, and the next full save stores it.
    <Fact>
    Public Async Function AnEditedLineIsStillStoredAfterTheListSavesOnlyItsNewLines() As Task
        Await PickDatabaseAsync()
        Dim ApplicationID = Guid.NewGuid
        Dim Lines As New ApplicationLineViewModelCollection(Nothing, Nothing, Nothing, False)
        Dim Edited As New ApplicationLineViewModel(Lines, True, New ApplicationLineModel With {.ApplicationID = ApplicationID, .Notes = "Grade 3 violin"})
        Assert.True((Await Edited.SaveDataAsync()).Success)
        Edited.Notes = "Grade 4 violin"
        Dim Added As New ApplicationLineViewModel(Lines, True, New ApplicationLineModel With {.ApplicationID = ApplicationID, .Notes = "Grade 2 piano"})

        Dim Saved = Await Lines.UpdateListAsync(DataEnums.ObjectStateActionEnum.Added)
        Assert.True(Saved.Success, Saved.ErrorContext?.Message)
        Saved = Await Lines.UpdateListAsync()

        Assert.True(Saved.Success, Saved.ErrorContext?.Message)
        Using Proxy As New ApplicationLineProxy
            Dim Stored = (Await Proxy.GetApplicationLineModelListByApplicationIDAsync(ApplicationID, 0)).ModelList
            Assert.Equal({"Grade 2 piano", "Grade 4 violin"}, Stored.Select(Function(x) x.Notes).OrderBy(Function(x) x).ToArray())
        End Using
    End Function

End Class
