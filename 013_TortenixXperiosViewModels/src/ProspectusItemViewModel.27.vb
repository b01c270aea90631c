' Loads and saves a prospectus item together with its child subject and language records.
' GetLinkedTablesAsync fetches the child model lists chosen by bits of IncludeDependantsMask and
' stores them on ItemModel. LoadLinkedTablesAsync then feeds those stored lists into the child
' collections, so it expects the fetch to have run first. SaveDataAsync runs the pre-update hook,
' the proxy update and the post-update hook in sequence.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Core.DataEnums

Partial Public Class ProspectusItemViewModel
    Inherits ListModifyItemBaseViewModel
    Implements IDragAndDropCollectionViewModel

    ''' <summary>
    ''' Bit 1 selects subjects and bit 2 selects languages, so a mask of 3 fetches both and a mask
    ''' of 2 fetches only languages; the first failed fetch shows an error and returns its reply,
    ''' which skips any later child.
    ''' </summary>
    Protected Friend Overloads Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        'Retrieve child data here.
        If (IncludeDependantsMask And 1) <> 0 Then
            Await ProspectusItemSubjectViewModelCollection.LoadLookupsAsync()
            Await ProspectusItemSubjectViewModelCollection.InitialiseDataloadAsync()
            Using lReply = Await ProspectusItemSubjectViewModelCollection.GetItemsByProspectusItemAsync(ProspectusItem, False)
                If lReply.Success = False Then
                    DisplayErrorMessage("Get child ProspectusItemSubject records", lReply.ErrorContext)
                    Return lReply.ToServerReplyContext
                Else
                    ' The stored list is what LoadLinkedTablesAsync later passes to
                    ' LoadDependantListAsync.
                    ItemModel.ProspectusItemSubjectModels = lReply.ModelList
                End If
            End Using
        End If
        If (IncludeDependantsMask And 2) <> 0 Then
            Await ProspectusItemLanguageViewModelCollection.LoadLookupsAsync()
            Await ProspectusItemLanguageViewModelCollection.InitialiseDataloadAsync()
            Using lReply = Await ProspectusItemLanguageViewModelCollection.GetItemsByProspectusItemAsync(ProspectusItem, False)
                If lReply.Success = False Then
                    DisplayErrorMessage("Get child ProspectusItemLanguage records", lReply.ErrorContext)
                    Return lReply.ToServerReplyContext
                Else
                    ItemModel.ProspectusItemLanguageModels = lReply.ModelList
                End If
            End Using
        End If
        ' Reaching this line means every child fetch that the mask selected succeeded.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        'Retrieve child data here.
        If (IncludeDependantsMask And 1) <> 0 Then
            Await ProspectusItemSubjectViewModelCollection.LoadDependantListAsync(ItemModel.ProspectusItemSubjectModels)
            ' After the list is loaded, the refresh moves the current record to the first matching
            ' child.
            ProspectusItemSubjectViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.ForceToFirstMatchingRecord)
        End If
        If (IncludeDependantsMask And 2) <> 0 Then
            Await ProspectusItemLanguageViewModelCollection.LoadDependantListAsync(ItemModel.ProspectusItemLanguageModels)
            ProspectusItemLanguageViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.ForceToFirstMatchingRecord)
        End If
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    ''' <summary>
    ''' Each step runs only if the previous reply succeeded, and the first failing reply is
    ''' returned.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim lReply = Await BeforeUpdateUserCodeAsync()
        If lReply.Success = True Then
            Dim lProxy As New ProspectusItemProxy(UseMaster, False)
            lReply = Await lProxy.UpdateProspectusItemModelAsync(ItemModel)
            If lReply.Success Then
                lReply = Await AfterUpdateUserCodeAsync()
                If lReply.Success Then
                    ' Modified is cleared only after both the update and the post-update hook
                    ' succeed; the result of UpdateLKDataAsync is not checked.
                    Modified = False
                    Await UpdateLKDataAsync(lProxy)
                End If
            End If
        End If
        Return lReply
    End Function

End Class
