Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class GroupViewModel
    Private Async Function PupilActivityViewModelCollection_OnFilteredListChanged() As Task Handles PupilActivityViewModelCollection.OnFilteredListChanged

        ' After a filter change the first filtered item becomes current. If the filtered list
        ' is empty, FirstOrDefault returns Nothing, and that is passed as the current item.
        Await PupilActivityViewModelCollection.SetCurrentListItemAsync(PupilActivityViewModelCollection.VmFilteredList.FirstOrDefault)

    End Function

End Class
