' Loads on demand what an audition applicant view model shows: its item rows from a local lookup,
' its own record with its item collection, and its evidence collection. Each loader first checks a
' flag or a Nothing collection, so a repeat call returns a fresh ServerReplyContext without
' fetching again. Failures go through DisplayErrorMessage, and the failing reply is returned as a
' ServerReplyContext. LoadAllItems calls RefreshCollectionList on
' AuditionApplicantItemViewModelCollection, so that collection must already exist, as
' LoadItemsAsync creates it.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class AuditionApplicantViewModel

    Public Async Function LoadAllItems() As Task(Of ServerReplyContext)
        ' AuditionItemsLoaded is set only after a successful lookup, so a failed load is tried
        ' again on the next call.
        If AuditionItemsLoaded Then Return New ServerReplyContext
        Dim ipli As ServerLKModelListReplyContext(Of LKAuditionApplicantItemModel) = Await New AuditionApplicantItemProxy().
                                            AuditionApplicantItemLookupByAuditionApplicantAsync(AuditionApplicant)

        If ipli.Success Then
            For Each item As LKAuditionApplicantItemModel In ipli.ModelList
                ' Each lookup row is wrapped in an LKAuditionApplicantItemViewModel and passed,
                ' together with the existing collection, to a new item view model; the collection
                ' list is refreshed once after the loop, not once per item.
                Dim vm = New AuditionApplicantItemViewModel(AuditionApplicantItemViewModelCollection, True, Nothing, New LKAuditionApplicantItemViewModel With {.LKAuditionApplicantItemModel = item}, False)
            Next
            AuditionItemsLoaded = True
            AuditionApplicantItemViewModelCollection.RefreshCollectionList()
        Else
            DisplayErrorMessage("LoadAsync Audition Applicant Items from Local database", ipli.ErrorContext, True, Nothing)
            Return ipli.ToServerReplyContext()
        End If

        Return New ServerReplyContext()
    End Function

    Public Async Function LoadItemsAsync() As Task(Of ServerReplyContext)
        ' The applicant record must load first; the lookups and the formatted XML notification run
        ' only after it succeeded.
        Using tempContext As ServerReplyContext = Await EnsureItemLoadedAsync()

            If Not tempContext.Success Then
                DisplayErrorMessage("LoadAsync Audition Applicant", tempContext.ErrorContext, True, Nothing)
                Return tempContext
            End If

            Await ParentCollection.LoadLookupsAsync

            RaisePropertyChanged("AdditionalInformationXML_Formatted")
        End Using

        ' A Nothing collection means items were never fetched, so it is created and filled;
        ' otherwise each existing item is reloaded in turn, and the first failure stops the loop.
        If AuditionApplicantItemViewModelCollection Is Nothing Then
            AuditionApplicantItemViewModelCollection = New AuditionApplicantItemViewModelCollection(ParentCollection.RootViewModel, Me, True)
            Dim itemlist As ServerModelListReplyContext(Of AuditionApplicantItemModel) = Await AuditionApplicantItemViewModelCollection.GetItemsByAuditionApplicantAsync(AuditionApplicant, False)

            If Not itemlist.Success Then
                DisplayErrorMessage("LoadAsync Audition Applicant Items", itemlist.ErrorContext, True, Nothing)
                Return itemlist.ToServerReplyContext()
            End If

            RaisePropertyChanged("AuditionApplicantItemViewModelCollection")
            AuditionApplicantItemViewModelCollection.RaisePropertyChanged("vmFilteredLK")
        Else
            For Each item As AuditionApplicantItemViewModel In AuditionApplicantItemViewModelCollection.VmList
                Dim itemContext As ServerReplyContext = Await item.GetItemAsync(0)
                If Not itemContext.Success Then
                    DisplayErrorMessage("LoadAsync Audition Applicant Item", itemContext.ErrorContext, True, Nothing)
                    Return itemContext.ToServerReplyContext()
                End If
            Next
        End If

        Return New ServerReplyContext
    End Function

    Public Async Function LoadAuditionEvidence() As Task(Of ServerReplyContext)
        If AuditionEvidenceViewModelCollection IsNot Nothing Then Return New ServerReplyContext

        ' The collection is assigned before the fetch, so after a failed fetch it is still set,
        ' and later calls return at once without retrying.
        AuditionEvidenceViewModelCollection = New AuditionEvidenceViewModelCollection(RootViewModel, Me, False)
        Dim result = Await AuditionEvidenceViewModelCollection.GetItemsByAuditionApplicantAsync(AuditionApplicant, False)
        If result.Success Then
            RaisePropertyChanged("AuditionEvidenceViewModelCollection")
        Else
            DisplayErrorMessage(XperiosLanguage.GetLanguageString("LoadAuditionEvidence", "LoadAsync Audition Evidence"), result.ErrorContext, True, Nothing)
        End If
        Return result
    End Function

    Public Async Function LoadItemAsync(auditionApplicantItemID As Integer) As Task(Of ServerReplyContext)
        ' Once ItemModel is set, no fetch happens, whatever ID is passed.
        If ItemModel IsNot Nothing Then Return New ServerReplyContext

        Return Await GetItemAsync(0)
    End Function
End Class
