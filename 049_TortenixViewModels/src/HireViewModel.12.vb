' Saves a hire, mirrors the saved hire into a sync store, and fills the four lookup lists the hire
' screen binds to. Save runs OKToSave, BeforeUpdateUserCode, UpdateHireAsync and
' AfterUpdateUserCode in order. Each step runs only if the previous reply's Success is true. Only
' when all of them succeed does Save clear Modified and pass its own HireProxy to UpdateLKData.
' UpdateLKData chooses an update or a delete from the item model's state flags. LoadLookups loads
' the lookups once per instance, guarded by LookupsLoaded, and raises property-change
' notifications after each list is set.
Imports Zendevio.Models
Imports Zendevio.DataProxy
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.DataProxy
Imports Tortenix.Core.ViewModels
Imports Zendevio.ViewModels
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports Tortenix.Core.Extensions

Partial Public Class HireViewModel
    Inherits PupilActivityViewModel

#Region " User Code"
    ''' <summary>
    ''' The reply returned is the first failing one in the chain, or the last successful one. If
    ''' AfterUpdateUserCode fails after the server update succeeded, Modified stays True and no sync
    ''' call is made.
    ''' </summary>
    Public Overrides Async Function Save() As Task(Of ServerReplyContext)
        Dim hsrc As ServerReplyContext = OKToSave()
        If hsrc.Success Then
            hsrc = Await BeforeUpdateUserCode()
            If hsrc.Success Then
                Dim proxy As New HireProxy
                hsrc = Await proxy.UpdateHireAsync(ItemModel, False)
                If (hsrc.Success) Then
                    hsrc = Await AfterUpdateUserCode()
                    If hsrc.Success Then
                        MyBase.Modified = False
                        ' The sync step reuses the proxy that performed the update. Its outcome
                        ' never reaches hsrc, because UpdateLKData returns a plain Task and not a
                        ' reply context.
                        Await UpdateLKData(proxy)
                    End If
                End If
                Return hsrc
            Else
                Return hsrc
            End If
        Else
            Return hsrc
        End If

    End Function

#End Region

#Region "Synchronisation"

    ''' <summary>
    ''' The added-or-modified flag is tested first, so it wins over WasDeleted if both are set. An
    ''' item with neither flag sends nothing.
    ''' </summary>
    Public Async Function UpdateLKData(HireProxy As HireProxy) As Task
        If Me.ItemModel.WasAddedOrModified Then
            ' Each field is copied one by one from the view model's properties. A field added to
            ' the hire must also be copied here, or the sync copy will not carry it.
            Dim lk As syncHireModel = New syncHireModel
            lk.HireID = Me.HireID
            lk.ApplicationDate = Me.ApplicationDate
            lk.AcceptedDate = Me.AcceptedDate
            lk.CancelledDate = Me.CancelledDate
            lk.ServiceType = Me.ServiceType
            lk.HireType = Me.HireType
            lk.HireNotes = Me.HireNotes
            lk.AdditionalInformationForm = Me.AdditionalInformationForm
            lk.AdditionalInformationXML = Me.AdditionalInformationXML
            lk.ResourceGroup = Me.ResourceGroup
            lk.Quantity = Me.Quantity
            lk.Booker = Me.Booker
            lk.HirerID = Me.HirerID
            lk.PupilID = Me.PupilID
            lk.ApplyVAT = Me.ApplyVAT
            lk.ActivityRate = Me.ActivityRate
            lk.Status = Me.Status
            lk.Tags = Me.Tags
            Await HireProxy.UpdateHireToSyncAsync(True, lk, False)
        ElseIf Me.ItemModel.WasDeleted Then
            ' A delete sends only the HireID, not the copied field values.
            Await HireProxy.DeleteHireToSyncAsync(True, Me.HireID, False)
        End If


    End Function
#End Region

#Region "Lookup Load"
    ''' <summary>
    ''' LookupsLoaded is set before the first Await. A second call made while loading is still
    ''' running returns True at once and may see lists that are not yet assigned. Every path returns
    ''' True, so a failed lookup shows up only as an empty list.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        If Me.LookupsLoaded = False Then
            Me.LookupsLoaded = True
            Dim serviceTypeLookupProxy As New ServiceTypeProxy
            ' Because of ConfigureAwait(False), the assignments and notifications after this Await
            ' may run on a thread-pool thread rather than the caller's context.
            Dim ServiceTypeCTX As ServerLKModelListReplyContext(Of LKServiceTypeModel) = Await serviceTypeLookupProxy.ServiceTypeLookupAsync("", False).ConfigureAwait(False)
            Dim ServiceTypeLst As List(Of LKServiceTypeViewModel) = New List(Of LKServiceTypeViewModel)

            ' Each server model is wrapped in a new view model, in the order the server returned
            ' them. On failure an empty list is assigned rather than Nothing, so bindings always
            ' get a list.
            If ServiceTypeCTX.Success Then
                For Each iModel As LKServiceTypeModel In ServiceTypeCTX.ModelList
                    Dim vModel As LKServiceTypeViewModel = New LKServiceTypeViewModel
                    vModel.LKServiceTypeModel = iModel
                    ServiceTypeLst.Add(vModel)
                Next
                Me.ServiceTypeLK = ServiceTypeLst

            Else
                Me.ServiceTypeLK = New List(Of LKServiceTypeViewModel)


            End If
            ' Property names are given as strings, so renaming a bound property means changing
            ' these calls too.
            RaisePropertyChanged("AvailableServiceTypeLK")
            RaisePropertyChanged("ServiceType_DisplayName")
            RaisePropertyChanged("ServiceType_DisplayName")
            Dim formLookupProxy As New TortenixFormProxy
            Dim AdditionalInformationFormCTX As ServerLKModelListReplyContext(Of LKTortenixFormModel) = Await formLookupProxy.TortenixFormLookupAsync("", False).ConfigureAwait(False)
            Dim AdditionalInformationFormLst As List(Of LKTortenixFormViewModel) = New List(Of LKTortenixFormViewModel)

            If AdditionalInformationFormCTX.Success Then
                For Each iModel As LKTortenixFormModel In AdditionalInformationFormCTX.ModelList
                    Dim vModel As LKTortenixFormViewModel = New LKTortenixFormViewModel
                    vModel.LKTortenixFormModel = iModel
                    AdditionalInformationFormLst.Add(vModel)
                Next
                Me.TortenixFormLK = AdditionalInformationFormLst

            Else
                Me.TortenixFormLK = New List(Of LKTortenixFormViewModel)


            End If
            ' The form lookup raises notifications under both the TortenixForm and the
            ' AdditionalInformationForm display names.
            RaisePropertyChanged("AvailableTortenixFormLK")
            RaisePropertyChanged("TortenixForm_DisplayName")
            RaisePropertyChanged("AdditionalInformationForm_DisplayName")
            ' The lookups run one after another, each awaited before the next proxy is created, so
            ' the total load time is the sum of the four calls.
            Dim resourceGroupLookupProxy As New ResourceGroupProxy
            Dim ResourceGroupCTX As ServerLKModelListReplyContext(Of LKResourceGroupModel) = Await resourceGroupLookupProxy.ResourceGroupLookupAsync("", False).ConfigureAwait(False)
            Dim ResourceGroupLst As List(Of LKResourceGroupViewModel) = New List(Of LKResourceGroupViewModel)

            If ResourceGroupCTX.Success Then
                For Each iModel As LKResourceGroupModel In ResourceGroupCTX.ModelList
                    Dim vModel As LKResourceGroupViewModel = New LKResourceGroupViewModel
                    vModel.LKResourceGroupModel = iModel
                    ResourceGroupLst.Add(vModel)
                Next
                Me.ResourceGroupLK = ResourceGroupLst

            Else
                Me.ResourceGroupLK = New List(Of LKResourceGroupViewModel)


            End If
            RaisePropertyChanged("AvailableResourceGroupLK")
            RaisePropertyChanged("ResourceGroup_DisplayName")
            RaisePropertyChanged("ResourceGroup_DisplayName")
            ' This follows the same wrap-or-empty pattern as the three lookups above.
            Dim activityRateLookupProxy As New ActivityRateProxy
            Dim ActivityRateCTX As ServerLKModelListReplyContext(Of LKActivityRateModel) = Await activityRateLookupProxy.ActivityRateLookupAsync("", False).ConfigureAwait(False)
            Dim ActivityRateLst As List(Of LKActivityRateViewModel) = New List(Of LKActivityRateViewModel)

            If ActivityRateCTX.Success Then
                For Each iModel As LKActivityRateModel In ActivityRateCTX.ModelList
                    Dim vModel As LKActivityRateViewModel = New LKActivityRateViewModel
                    vModel.LKActivityRateModel = iModel
                    ActivityRateLst.Add(vModel)
                Next
                Me.ActivityRateLK = ActivityRateLst

            Else
                Me.ActivityRateLK = New List(Of LKActivityRateViewModel)


            End If
            RaisePropertyChanged("AvailableActivityRateLK")
            RaisePropertyChanged("ActivityRate_DisplayName")
            RaisePropertyChanged("ActivityRate_DisplayName")
        End If
        Return True

    End Function


#End Region


End Class
