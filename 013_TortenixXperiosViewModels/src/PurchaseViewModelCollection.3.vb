' Fills the purchase collection's lookup lists and fetches single purchase lookup items by ID.
' LoadLookupsAsync runs once per instance, guarded by LookupsLoaded. For each of seven lookups it
' calls the matching proxy, wraps every returned model in its lookup view model, and raises change
' notifications so bound controls re-read the list and display name. GetLookupItemAsync fetches
' one purchase through PurchaseProxy, builds and initialises a PurchaseViewModel for it, and makes
' that the collection's current item.
#Region " Imports "

Imports System
Imports System.Collections.Generic
Imports System.Threading.Tasks

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

#End Region

Partial Public Class PurchaseViewModelCollection
  Inherits ListBaseViewModelCollection(Of PurchaseViewModel)

  #Region " LookupsAsync "

    ''' <summary>
    ''' Each lookup is awaited in turn, so one slow proxy delays all the lookups after it. An
    ''' exception from any proxy call leaves LookupsLoaded False, so a later call retries all seven
    ''' lookups.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
      Try
        'Basecode: Lookups
        If Not (LookupsLoaded) Then
          'Check if this class is a dependancy and if so do not load its lookups
          If (IsDependancyViewModel) Then
            'No Action
          Else
            'AcademicYear
            Dim lkReply1 As ServerLKModelListReplyContext(Of LKAcademicYearModel) = Await ((New AcademicYearProxy(UseMaster, False)).AcademicYearLookupAsync(""))
            ' A fresh list is built and then assigned whole, so the property never holds a
            ' half-filled list while the loop runs.
            Dim lk1 As List(Of LKAcademicYearViewModel) = New List(Of LKAcademicYearViewModel)
            If (lkReply1.Success) Then
              For Each item In lkReply1.ModelList
                lk1.Add(New LKAcademicYearViewModel With {.LKAcademicYearModel = item})
              Next
              AcademicYearLK = lk1
            Else
              ' A failed reply gives an empty list rather than Nothing, so bindings and
              ' display-name lookups still have a list to read.
              AcademicYearLK = New List(Of LKAcademicYearViewModel)
            End If
            ' Two notifications are raised: one for the list of available items and one for the
            ' display name. The display name depends on the lookup list, so it must be refreshed
            ' after the list changes.
            RaisePropertyChanged("AvailableAcademicYearLK")
            RaisePropertyChanged("AcademicYear_DisplayName")

            'ActivityRate
            Dim lkReply2 As ServerLKModelListReplyContext(Of LKActivityRateModel) = Await ((New ActivityRateProxy(UseMaster, False)).ActivityRateLookupAsync(""))
            Dim lk2 As List(Of LKActivityRateViewModel) = New List(Of LKActivityRateViewModel)
            If (lkReply2.Success) Then
              For Each item In lkReply2.ModelList
                lk2.Add(New LKActivityRateViewModel With {.LKActivityRateModel = item})
              Next
              ActivityRateLK = lk2
            Else
              ActivityRateLK = New List(Of LKActivityRateViewModel)
            End If
            RaisePropertyChanged("AvailableActivityRateLK")
            RaisePropertyChanged("ActivityRate_DisplayName")

            'AdditionalInformationForm
            Dim lkReply3 As ServerLKModelListReplyContext(Of LKTortenixFormModel) = Await ((New TortenixFormProxy(UseMaster, False)).TortenixFormLookupAsync(""))
            Dim lk3 As List(Of LKTortenixFormViewModel) = New List(Of LKTortenixFormViewModel)
            If (lkReply3.Success) Then
              For Each item In lkReply3.ModelList
                lk3.Add(New LKTortenixFormViewModel With {.LKTortenixFormModel = item})
              Next
              TortenixFormLK = lk3
            Else
              TortenixFormLK = New List(Of LKTortenixFormViewModel)
            End If
            RaisePropertyChanged("AvailableTortenixFormLK")
            RaisePropertyChanged("AdditionalInformationForm_DisplayName")

            'ResourceGroup
            Dim lkReply4 As ServerLKModelListReplyContext(Of LKResourceGroupModel) = Await ((New ResourceGroupProxy(UseMaster, False)).ResourceGroupLookupAsync(""))
            Dim lk4 As List(Of LKResourceGroupViewModel) = New List(Of LKResourceGroupViewModel)
            If (lkReply4.Success) Then
              For Each item In lkReply4.ModelList
                lk4.Add(New LKResourceGroupViewModel With {.LKResourceGroupModel = item})
              Next
              ResourceGroupLK = lk4
            Else
              ResourceGroupLK = New List(Of LKResourceGroupViewModel)
            End If
            RaisePropertyChanged("AvailableResourceGroupLK")
            RaisePropertyChanged("ResourceGroup_DisplayName")

            'ResourceType
            Dim lkReply5 As ServerLKModelListReplyContext(Of LKResourceTypeModel) = Await ((New ResourceTypeProxy(UseMaster, False)).ResourceTypeLookupAsync(""))
            Dim lk5 As List(Of LKResourceTypeViewModel) = New List(Of LKResourceTypeViewModel)
            If (lkReply5.Success) Then
              For Each item In lkReply5.ModelList
                lk5.Add(New LKResourceTypeViewModel With {.LKResourceTypeModel = item})
              Next
              ResourceTypeLK = lk5
            Else
              ResourceTypeLK = New List(Of LKResourceTypeViewModel)
            End If
            RaisePropertyChanged("AvailableResourceTypeLK")
            RaisePropertyChanged("ResourceType_DisplayName")

            'ServiceType
            Dim lkReply6 As ServerLKModelListReplyContext(Of LKServiceTypeModel) = Await ((New ServiceTypeProxy(UseMaster, False)).ServiceTypeLookupAsync(""))
            Dim lk6 As List(Of LKServiceTypeViewModel) = New List(Of LKServiceTypeViewModel)
            If (lkReply6.Success) Then
              For Each item In lkReply6.ModelList
                lk6.Add(New LKServiceTypeViewModel With {.LKServiceTypeModel = item})
              Next
              ServiceTypeLK = lk6
            Else
              ServiceTypeLK = New List(Of LKServiceTypeViewModel)
            End If
            RaisePropertyChanged("AvailableServiceTypeLK")
            RaisePropertyChanged("ServiceType_DisplayName")

            'VATCode
            Dim lkReply7 As ServerLKModelListReplyContext(Of LKVATCodeModel) = Await ((New VATCodeProxy(UseMaster, False)).VATCodeLookupAsync(""))
            Dim lk7 As List(Of LKVATCodeViewModel) = New List(Of LKVATCodeViewModel)
            If (lkReply7.Success) Then
              For Each item In lkReply7.ModelList
                lk7.Add(New LKVATCodeViewModel With {.LKVATCodeModel = item})
              Next
              VATCodeLK = lk7
            Else
              VATCodeLK = New List(Of LKVATCodeViewModel)
            End If
            RaisePropertyChanged("AvailableVATCodeLK")
            RaisePropertyChanged("VATCode_DisplayName")


          End If

          ' This is set even when the dependency branch skipped loading, so a dependency
          ' collection never loads these lookups on later calls.
          LookupsLoaded = True

        End If

        ' Returns True whenever no exception occurs, even if some lookup replies failed and left
        ' empty lists.
        Return True

      Catch ex As Exception

        ' Rethrows with the original stack, so callers see the proxy or notification failure
        ' unchanged.
        Throw

      End Try

    End Function

  #End Region

  #Region " Get "

    ''' <summary>
    ''' The reply carries either the new view model or the proxy's error context. Only a successful
    ''' fetch changes the collection's current item.
    ''' </summary>
    Public Async Function GetLookupItemAsync(ID As Guid) As Task(Of ServerObjectReplyContext(Of PurchaseViewModel))

      Dim vmReply As New ServerObjectReplyContext(Of PurchaseViewModel)

      ' The Using block disposes the proxy after the call, on both success and failure.
      Using dp As New PurchaseProxy(UseMaster, False)

        Dim modelReply As ServerLKModelReplyContext(Of LKPurchaseModel) = Await dp.PurchaseLookupItemAsync(ID)
        If (modelReply.Success = False) Then
          ' The proxy's error context is passed through, so callers see the server-side failure
          ' rather than a new one.
          vmReply.SetError(modelReply.ErrorContext, "")
        Else

          ' The fetched lookup model is wrapped in an LKPurchaseViewModel and handed to a new
          ' PurchaseViewModel tied to this collection.
          Dim vm As New PurchaseViewModel(Me, True, Nothing, New LKPurchaseViewModel With {.LKPurchaseModel = modelReply.Model}, False)
          ' Initialisation is awaited before the view model is returned or made current, so
          ' consumers never receive an uninitialised item.
          Await vm.InitialiseDataloadAsync()
          vmReply.ReplyObject = vm
          ' The fetched item becomes the collection's current list item as a side effect of the
          ' lookup.
          Await SetCurrentListItemAsync(vm)

        End If

      End Using

      ' On failure ReplyObject is left unset and the current item is unchanged.
      Return vmReply

    End Function

  #End Region

End Class
