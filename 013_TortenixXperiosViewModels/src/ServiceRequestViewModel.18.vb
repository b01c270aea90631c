' Holds the sync and lookup-loading side of a service request view model. UpdateLKDataAsync copies
' the view model's current fields into a new ServiceRequestModel and sends it as an update, or
' sends a delete by key, depending on the item's change flags. LoadLookupsAsync fills five lookup
' lists once per instance and raises change notifications for the properties that depend on them.
' The Ensure methods fetch a single lookup item for the current Booker, Debtor or resource only
' when it is missing and a key is set.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports SkiaSharp

Partial Public Class ServiceRequestViewModel

    ''' <summary>
    ''' Does nothing when the item is neither added/modified nor deleted; the added/modified test
    ''' comes first, so an item carrying both flags takes the update path.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ServiceRequestProxy As ServiceRequestProxy) As Task

        If ItemModel.WasAddedOrModified Then
            ' A fresh model is built from the view model's current property values, so the update
            ' sends whatever is shown at the moment of the call.
            Dim oRequest As New ServiceRequestModel With {
                .ServiceRequest = ServiceRequest,
                .ContactCategory = ContactCategory,
                .VenueID = VenueID,
                .Debtor = Debtor,
                .Booker = Booker,
                .ServiceType = ServiceType,
                .AcademicYear = AcademicYear,
                .RequestDate = RequestDate,
                .Status = Status,
                .ProspectusItem = ProspectusItem,
                .ResourceGroup = ResourceGroup,
                .ResourceID = ResourceID,
                .ActivityRate = ActivityRate,
                .FromDate = FromDate,
                .Quantity = Quantity,
                .Duration = Duration,
                .TermRequired1 = TermRequired1,
                .TermRequired2 = TermRequired2,
                .TermRequired3 = TermRequired3,
                .TermRequired4 = TermRequired4,
                .TermRequired5 = TermRequired5,
                .TermRequired6 = TermRequired6,
                .DateApprovedByTeacher = DateApprovedByTeacher,
                .DateProcessed = DateProcessed,
                .Notes = Notes}

            Await ServiceRequestProxy.UpdateServiceRequestToSyncAsync(True, oRequest)

        ElseIf ItemModel.WasDeleted Then
            ' Deletion needs only the ServiceRequest key, not the other fields.
            Await ServiceRequestProxy.DeleteServiceRequestToSyncAsync(True, ServiceRequest)
        End If

    End Function
#Region "LookupLists - used for combo jobs"


    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        ' The flag is set before the first await, so a call arriving while loading is still under
        ' way skips the fetches; it is never reset, so a failed lookup is not retried on a later
        ' call.
        If LookupsLoaded = False Then
            LookupsLoaded = True

            ' ConfigureAwait(False) lets the code after each await run off the original
            ' synchronization context, so the list assignments and change notifications below may
            ' run on a worker thread.
            Dim LKAcademicYearModelRes = Await (New AcademicYearProxy(UseMaster, False)).AcademicYearLookupAsync("").ConfigureAwait(False)

            Dim oLookups As New List(Of LKAcademicYearViewModel)
            If LKAcademicYearModelRes.Success Then
                For Each Model In LKAcademicYearModelRes.ModelList
                    oLookups.Add(New LKAcademicYearViewModel With {.LKAcademicYearModel = Model})
                Next

                AcademicYearLK = oLookups
            Else
                ' On failure the list is set to an empty list rather than left unset, so anything
                ' reading it always gets a list.
                AcademicYearLK = New List(Of LKAcademicYearViewModel)
            End If
            ' The dependent available-list and display-name properties are notified after the list
            ' is replaced so bound views re-read them.
            RaisePropertyChanged("AvailableAcademicYearLK")
            RaisePropertyChanged("AcademicYear_DisplayName")

            '##########

            Dim LKActivityRateModelRes = Await (New ActivityRateProxy(UseMaster, False)).ActivityRateLookupAsync("").ConfigureAwait(False)

            ' The same fetch, wrap, fallback and notify pattern repeats for activity rates,
            ' prospectus items, resource groups and service types, each wrapping every returned
            ' model in its own lookup view model.
            Dim oLookups_ActivityRate As New List(Of LKActivityRateViewModel)
            If LKActivityRateModelRes.Success Then
                For Each Model In LKActivityRateModelRes.ModelList
                    oLookups_ActivityRate.Add(New LKActivityRateViewModel With {.LKActivityRateModel = Model})
                Next

                ActivityRateLK = oLookups_ActivityRate
            Else
                ActivityRateLK = New List(Of LKActivityRateViewModel)
            End If
            RaisePropertyChanged("AvailableActivityRateLK")
            RaisePropertyChanged("ActivityRate_DisplayName")

            '##########

            Dim LKProspectusItemModelRes = Await (New ProspectusItemProxy(UseMaster, False)).ProspectusItemLookupAsync("").ConfigureAwait(False)

            Dim oLookups_ProspectusItem As New List(Of LKProspectusItemViewModel)
            If LKProspectusItemModelRes.Success Then
                For Each Model In LKProspectusItemModelRes.ModelList
                    oLookups_ProspectusItem.Add(New LKProspectusItemViewModel With {.LKProspectusItemModel = Model})
                Next

                ProspectusItemLK = oLookups_ProspectusItem
            Else
                ProspectusItemLK = New List(Of LKProspectusItemViewModel)
            End If
            RaisePropertyChanged("AvailableProspectusItemLK")
            RaisePropertyChanged("ProspectusItem_DisplayName")

            '##########

            Dim LKResourceGroupModelRes = Await (New ResourceGroupProxy(UseMaster, False)).ResourceGroupLookupAsync("").ConfigureAwait(False)

            Dim oLookups_ResourceGroup As New List(Of LKResourceGroupViewModel)
            If LKResourceGroupModelRes.Success Then
                For Each Model In LKResourceGroupModelRes.ModelList
                    oLookups_ResourceGroup.Add(New LKResourceGroupViewModel With {.LKResourceGroupModel = Model})
                Next

                ResourceGroupLK = oLookups_ResourceGroup
            Else
                ResourceGroupLK = New List(Of LKResourceGroupViewModel)
            End If
            RaisePropertyChanged("AvailableResourceGroupLK")
            RaisePropertyChanged("ResourceGroup_DisplayName")

            '##########

            Dim LKServiceTypeModelRes = Await (New ServiceTypeProxy(UseMaster, False)).ServiceTypeLookupAsync("").ConfigureAwait(False)

            Dim oLookups_ServiceType As New List(Of LKServiceTypeViewModel)
            If LKServiceTypeModelRes.Success Then
                For Each Model In LKServiceTypeModelRes.ModelList
                    oLookups_ServiceType.Add(New LKServiceTypeViewModel With {.LKServiceTypeModel = Model})
                Next

                ServiceTypeLK = oLookups_ServiceType
            Else
                ServiceTypeLK = New List(Of LKServiceTypeViewModel)
            End If
            RaisePropertyChanged("AvailableServiceTypeLK")
            RaisePropertyChanged("ServiceType_DisplayName")

            '##########


        End If

        ' Runs on every call, including calls that skipped the fetches because lookups were
        ' already loaded.
        Await LoadLookupsCompletedAsync()

        ' Returns True even when some or all lookups failed; a failure shows only as an empty
        ' list.
        Return True

    End Function

    Public Async Function EnsureBooker_BookerLKLoadedAsync() As Task
        ' Skipped when the lookup is already held or when no Booker is set.
        If Booker_BookerLK Is Nothing AndAlso Booker <> Guid.Empty Then
            ' Fetches just the one entry for the current Booker rather than a whole list; on
            ' failure the field stays Nothing, so a later call tries again.
            Dim liRes = Await (New BookerProxy(UseMaster)).BookerLookupItemAsync(Booker)
            If liRes.Success Then Booker_BookerLK = New LKBookerViewModel With {.LKBookerModel = liRes.Model}
        End If

    End Function

    Public Async Function EnsureDebtor_DebtorLKLoadedAsync() As Task
        ' Skipped when the lookup is already held or when no Debtor is set.
        If Debtor_DebtorLK Is Nothing AndAlso Debtor <> Guid.Empty Then
            ' Works like the Booker case: a failed fetch leaves the field Nothing, so the next
            ' call tries again.
            Dim liRes = Await (New DebtorProxy(UseMaster)).DebtorLookupItemAsync(Debtor)
            If liRes.Success Then Debtor_DebtorLK = New LKDebtorViewModel With {.LKDebtorModel = liRes.Model}
        End If

    End Function

    Public Async Function EnsureResourceID_ResourceLKLoadedAsync() As Task
        ' Skipped when the lookup is already held or when no resource is set.
        If ResourceID_ResourceLK IsNot Nothing OrElse ResourceID Is Nothing Then Exit Function
        ' ResourceID is nullable; the early exit above ensures it holds a value before .Value is
        ' read here.
        Dim liRes = Await (New ResourceProxy(UseMaster)).ResourceLookupItemAsync(ResourceID.Value)
        If liRes.Success Then ResourceID_ResourceLK = New LKResourceViewModel With {.LKResourceModel = liRes.Model}
    End Function

#End Region
End Class
