' Loads the resource group's lookup lists from server lookup calls, adds an image manager before
' the base data load, and after an item is fetched builds resource type view models for the group.
' LoadLookupsAsync runs five lookups one after another; each wraps the returned models in lookup
' view models and raises change notifications for the list and a matching display name. The
' LookupsLoaded flag limits fetching to the first call on an instance, while
' LoadLookupsCompletedAsync runs on every call.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ResourceGroupViewModel

#Region "Load lookups"
#End Region
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' The flag is set before the first await, so a second call made while the first is still
        ' awaiting skips the fetches and goes straight to LoadLookupsCompletedAsync.
        If LookupsLoaded = True Then
        Else
            LookupsLoaded = True

            ' ConfigureAwait(False) lets the rest of this method resume off the caller's context,
            ' so the assignments and notifications below may not run on that context.
            Dim msgActivityRate As ServerLKModelListReplyContext(Of LKActivityRateModel) = Await New ActivityRateProxy(UseMaster, False).ActivityRateLookupAsync("").ConfigureAwait(False)
            Dim ActivityRates As List(Of LKActivityRateViewModel) = New List(Of LKActivityRateViewModel)
            ' A failed reply gives an empty list rather than Nothing, so bindings see zero items
            ' and the remaining lookups still run.
            If msgActivityRate.Success Then
                For Each _item As LKActivityRateModel In msgActivityRate.ModelList
                    ActivityRates.Add(New LKActivityRateViewModel With {.LKActivityRateModel = _item})
                Next

                ActivityRateLK = ActivityRates
            Else
                ActivityRateLK = New List(Of LKActivityRateViewModel)
            End If
            ' The display name is raised with its list so bound display text is re-read once the
            ' list is replaced.
            Me.RaisePropertyChanged("AvailableActivityRateLK")
            Me.RaisePropertyChanged("ActivityRate_DisplayName")

            Dim msgLedgerCode As ServerLKModelListReplyContext(Of LKLedgerCodeModel) = Await New LedgerCodeProxy(UseMaster, False).LedgerCodeLookupAsync("").ConfigureAwait(False)
            Dim LedgerCodes As List(Of LKLedgerCodeViewModel) = New List(Of LKLedgerCodeViewModel)
            If msgLedgerCode.Success Then
                For Each _item As LKLedgerCodeModel In msgLedgerCode.ModelList
                    LedgerCodes.Add(New LKLedgerCodeViewModel With {.LKLedgerCodeModel = _item})
                Next

                LedgerCodeLK = LedgerCodes
            Else
                LedgerCodeLK = New List(Of LKLedgerCodeViewModel)
            End If
            Me.RaisePropertyChanged("AvailableLedgerCodeLK")
            Me.RaisePropertyChanged("LedgerCode_DisplayName")

            ' This lookup notifies AdditionalInformationForm_DisplayName, not a name built from
            ' the lookup's own name.
            Dim msgTortenixForm As ServerLKModelListReplyContext(Of LKTortenixFormModel) = Await New TortenixFormProxy(UseMaster, False).TortenixFormLookupAsync("").ConfigureAwait(False)
            Dim TortenixForms As List(Of LKTortenixFormViewModel) = New List(Of LKTortenixFormViewModel)
            If msgTortenixForm.Success Then
                For Each _item As LKTortenixFormModel In msgTortenixForm.ModelList
                    TortenixForms.Add(New LKTortenixFormViewModel With {.LKTortenixFormModel = _item})
                Next

                TortenixFormLK = TortenixForms
            Else
                TortenixFormLK = New List(Of LKTortenixFormViewModel)
            End If
            Me.RaisePropertyChanged("AvailableTortenixFormLK")
            Me.RaisePropertyChanged("AdditionalInformationForm_DisplayName")

            Dim msgResourceCategory As ServerLKModelListReplyContext(Of LKResourceCategoryModel) = Await New ResourceCategoryProxy(UseMaster, False).ResourceCategoryLookupAsync("").ConfigureAwait(False)
            Dim ResourceCategories As List(Of LKResourceCategoryViewModel) = New List(Of LKResourceCategoryViewModel)
            If msgResourceCategory.Success Then
                For Each _item As LKResourceCategoryModel In msgResourceCategory.ModelList
                    ResourceCategories.Add(New LKResourceCategoryViewModel With {.LKResourceCategoryModel = _item})
                Next

                ResourceCategoryLK = ResourceCategories
            Else
                ResourceCategoryLK = New List(Of LKResourceCategoryViewModel)
            End If
            Me.RaisePropertyChanged("AvailableResourceCategoryLK")
            Me.RaisePropertyChanged("ResourceCategory_DisplayName")

            Dim msgVATCode As ServerLKModelListReplyContext(Of LKVATCodeModel) = Await New VATCodeProxy(UseMaster, False).VATCodeLookupAsync("").ConfigureAwait(False)
            Dim VATCodes As List(Of LKVATCodeViewModel) = New List(Of LKVATCodeViewModel)
            If msgVATCode.Success Then
                For Each _item As LKVATCodeModel In msgVATCode.ModelList
                    VATCodes.Add(New LKVATCodeViewModel With {.LKVATCodeModel = _item})
                Next

                VATCodeLK = VATCodes
            Else
                VATCodeLK = New List(Of LKVATCodeViewModel)
            End If
            Me.RaisePropertyChanged("AvailableVATCodeLK")
            Me.RaisePropertyChanged("VATCode_DisplayName")

        End If


        ' Runs whether or not the lookups were fetched, and the method returns True even when
        ' every lookup failed.
        Await LoadLookupsCompletedAsync()
        Return True
    End Function


#Region "Initialisation"
    Public Overrides Async Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)
        ' Added before the base load so the image manager exists when base initialisation runs.
        AddImageManager(DefaultImageModel.DefaultImageTypeEnum.Unspecified)
        Return Await MyBase.InitialiseDataloadAsync()
    End Function
#End Region


#Region "Async functions"


    Public Overrides Async Function AfterGetItemAsync() As Task(Of ServerReplyContext)


        ' A fresh collection replaces any earlier one on each fetch, so repeated fetches do not
        ' pile up resource types.
        ResourceTypeViewModelCollection = New ResourceTypeViewModelCollection(Me, ParentViewModel, True)

        ' No ConfigureAwait here, so the continuation resumes on the captured context if there is
        ' one.
        Dim msgResourceTypes = Await New ResourceTypeProxy().ResourceTypeLookupByResourceGroupAsync(ResourceGroup)

        ' On failure the collection stays empty, but the notifications and the base call below
        ' still happen.
        If msgResourceTypes.Success Then

            For Each l In msgResourceTypes.ModelList

                ' Each lookup model is wrapped in an LKResourceTypeViewModel and passed with the
                ' new collection to the constructor; the local is not used afterwards.
                Dim _new = New ResourceTypeViewModel(ResourceTypeViewModelCollection, True, Nothing, New LKResourceTypeViewModel() With {.LKResourceTypeModel = l}, False)
            Next

        End If

        RaisePropertyChanged("ResourceTypeViewModelCollection")
        RaisePropertyChanged("ResourceTypeVisible")

        ' The base call comes last, after the collection is built and announced.
        Return Await MyBase.AfterGetItemAsync()

    End Function


#End Region

End Class
