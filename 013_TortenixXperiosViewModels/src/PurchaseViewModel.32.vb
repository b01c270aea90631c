' Fills the purchase view model's seven lookup lists (academic years, activity rates, forms,
' resource groups, resource types, service types and VAT codes) from their data proxies while
' LookupsLoaded is still false. Each list is fetched in turn, and each returned model is wrapped
' in its matching lookup view model. The list is then stored and announced through two
' property-change notifications so that bound lists and display names refresh.
' LoadLookupsCompletedAsync runs afterwards on every call, whether or not loading took place.
Imports Microsoft.VisualBasic
Imports System
Imports System.Collections.Generic
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class PurchaseViewModel
    ''' <summary>
    ''' Always returns True. A failed fetch is not reported to the caller; it leaves that lookup as
    ''' an empty list.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)


        ' The flag is set before the first Await. A second call that arrives while the fetches are
        ' still pending skips loading instead of starting a duplicate set of requests. A load that
        ' fails partway is also not retried by later calls.
        If Not Me.LookupsLoaded Then
            Me.LookupsLoaded = True
            ' The seven fetches run one after another, not in parallel. Because of
            ' ConfigureAwait(False), the rest of the method may continue on a thread-pool thread
            ' rather than the caller's context, and this includes the property-change
            ' notifications.
            Dim msgAcademicYear = Await (New AcademicYearProxy(UseMaster, False)).AcademicYearLookupAsync("").ConfigureAwait(False)
            Dim AcademicYearList = New List(Of ViewModels.LKAcademicYearViewModel)
            If msgAcademicYear.Success Then
                For Each model In msgAcademicYear.ModelList
                    ' One wrapper is built per returned model, in the proxy's order. An empty
                    ' ModelList produces an empty list, the same result as a failed call.
                    AcademicYearList.Add(New LKAcademicYearViewModel() With {.LKAcademicYearModel = model})
                Next
                Me.AcademicYearLK = AcademicYearList
            Else
                ' On failure the property receives an empty list rather than Nothing, so bindings
                ' and later code can enumerate it without a null check.
                Me.AcademicYearLK = New List(Of ViewModels.LKAcademicYearViewModel)
            End If
            ' These notifications are raised only after the list is assigned, so listeners read
            ' the new list. The display-name notification lets the bound label re-evaluate against
            ' it.
            Me.RaisePropertyChanged("AvailableAcademicYearLK")
            Me.RaisePropertyChanged("AcademicYear_DisplayName")


            Dim msgActivityRate = Await (New ActivityRateProxy(UseMaster, False)).ActivityRateLookupAsync("").ConfigureAwait(False)
            Dim ActivityRateList = New List(Of ViewModels.LKActivityRateViewModel)
            If msgActivityRate.Success Then
                For Each model In msgActivityRate.ModelList
                    ActivityRateList.Add(New LKActivityRateViewModel() With {.LKActivityRateModel = model})
                Next
                Me.ActivityRateLK = ActivityRateList
            Else
                Me.ActivityRateLK = New List(Of ViewModels.LKActivityRateViewModel)
            End If
            Me.RaisePropertyChanged("AvailableActivityRateLK")
            Me.RaisePropertyChanged("ActivityRate_DisplayName")


            Dim msgTortenixForm = Await (New TortenixFormProxy(UseMaster, False)).TortenixFormLookupAsync("").ConfigureAwait(False)
            Dim TortenixFormList = New List(Of ViewModels.LKTortenixFormViewModel)
            If msgTortenixForm.Success Then
                For Each model In msgTortenixForm.ModelList
                    TortenixFormList.Add(New LKTortenixFormViewModel() With {.LKTortenixFormModel = model})
                Next
                Me.TortenixFormLK = TortenixFormList
            Else
                Me.TortenixFormLK = New List(Of ViewModels.LKTortenixFormViewModel)
            End If
            Me.RaisePropertyChanged("AvailableTortenixFormLK")
            Me.RaisePropertyChanged("AdditionalInformationForm_DisplayName")


            Dim msgResourceGroup = Await (New ResourceGroupProxy(UseMaster, False)).ResourceGroupLookupAsync("").ConfigureAwait(False)
            Dim ResourceGroupList = New List(Of ViewModels.LKResourceGroupViewModel)
            If msgResourceGroup.Success Then
                For Each model In msgResourceGroup.ModelList
                    ResourceGroupList.Add(New LKResourceGroupViewModel() With {.LKResourceGroupModel = model})
                Next
                Me.ResourceGroupLK = ResourceGroupList
            Else
                Me.ResourceGroupLK = New List(Of ViewModels.LKResourceGroupViewModel)
            End If
            Me.RaisePropertyChanged("AvailableResourceGroupLK")
            Me.RaisePropertyChanged("ResourceGroup_DisplayName")


            Dim msgResourceType = Await (New ResourceTypeProxy(UseMaster, False)).ResourceTypeLookupAsync("").ConfigureAwait(False)
            Dim ResourceTypeList = New List(Of ViewModels.LKResourceTypeViewModel)
            If msgResourceType.Success Then
                For Each model In msgResourceType.ModelList
                    ResourceTypeList.Add(New LKResourceTypeViewModel() With {.LKResourceTypeModel = model})
                Next
                Me.ResourceTypeLK = ResourceTypeList
            Else
                Me.ResourceTypeLK = New List(Of ViewModels.LKResourceTypeViewModel)
            End If
            Me.RaisePropertyChanged("AvailableResourceTypeLK")
            Me.RaisePropertyChanged("ResourceType_DisplayName")


            Dim msgServiceType = Await (New ServiceTypeProxy(UseMaster, False)).ServiceTypeLookupAsync("").ConfigureAwait(False)
            Dim ServiceTypeList = New List(Of ViewModels.LKServiceTypeViewModel)
            If msgServiceType.Success Then
                For Each model In msgServiceType.ModelList
                    ServiceTypeList.Add(New LKServiceTypeViewModel() With {.LKServiceTypeModel = model})
                Next
                Me.ServiceTypeLK = ServiceTypeList
            Else
                Me.ServiceTypeLK = New List(Of ViewModels.LKServiceTypeViewModel)
            End If
            Me.RaisePropertyChanged("AvailableServiceTypeLK")
            Me.RaisePropertyChanged("ServiceType_DisplayName")


            Dim msgVATCode = Await (New VATCodeProxy(UseMaster, False)).VATCodeLookupAsync("").ConfigureAwait(False)
            Dim VATCodeList = New List(Of ViewModels.LKVATCodeViewModel)
            If msgVATCode.Success Then
                For Each model In msgVATCode.ModelList
                    VATCodeList.Add(New LKVATCodeViewModel() With {.LKVATCodeModel = model})
                Next
                Me.VATCodeLK = VATCodeList
            Else
                Me.VATCodeLK = New List(Of ViewModels.LKVATCodeViewModel)
            End If
            Me.RaisePropertyChanged("AvailableVATCodeLK")
            Me.RaisePropertyChanged("VATCode_DisplayName")
        End If

        ' This runs on every call, even when the lookups were already loaded earlier, so any
        ' post-load step it performs repeats each time this method is invoked.
        Await Me.LoadLookupsCompletedAsync()

        Return True
    End Function
End Class
