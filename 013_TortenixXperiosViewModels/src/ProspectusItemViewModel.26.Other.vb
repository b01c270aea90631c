Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core

Partial Public Class ProspectusItemViewModel
    Public Async Function DropExecuteAsync(DropDetail As DropDetail) As Task
        Dim sourceList = TryCast(DropDetail.SourceParent, ProspectusItemSubjectViewModel)
        'Get the lookup item first
        Dim virtualLookup = Await ProspectusItemSubjectViewModelCollection.GetLookupBySourceListChildAsync(ProspectusItem,
                                                                                     sourceList.VmID, True)
        MoveListItem(Me.ProspectusItemSubjectViewModelCollection, Me.ProspectusItemSubjectUnallocatedList, DropDetail)

    End Function

End Class
