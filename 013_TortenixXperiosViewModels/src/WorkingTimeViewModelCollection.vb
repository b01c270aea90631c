' Keeps a list of working-time view models in step with the server through WorkingTimeProxy, and
' supplies localised column headings for each of its fields. Loaders fetch either full models or
' lookup models (one by ID, a page, all for a contact, or by predicate) and wrap each one in a new
' WorkingTimeViewModel that receives this collection as its first argument. The loaders never call
' VmList.Add themselves. UpdateListAsync sends changes back in a fixed order: user-code hooks, the
' list save, a lookup refresh, sync copies, more hooks, and then acceptance of changes. Every
' server call opens its own proxy built from UseMaster and disposes it before returning.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.ModelExtensions
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports System.ComponentModel
Imports System.Data.Common
Public Class WorkingTimeViewModelCollection
    Inherits ListBaseViewModelCollection(Of WorkingTimeViewModel)


    ''' <summary>
    ''' Sets the root view model first and InitialiseViewModel last, so initialisation sees the
    ''' root, the parent and both flags. IsDependancyViewModel defaults to True. GetItemAsync and
    ''' GetItemsByContactIDAsync load lookups only when it is False.
    ''' </summary>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ByVal IsDependancyViewModel As Boolean = True)
        Me.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel
        Me.ComplexViewModel = False
        Me.InitialiseViewModel()
    End Sub

#Region "Custom Props"

#End Region

    ''' <summary>
    ''' Every _ColLabel property below follows this pattern. UserGetLabelDsc is asked for a label
    ''' stored under the field key. Only when it returns False does XperiosLanguage supply the
    ''' string for the same key, with the English text as its default.
    ''' </summary>
    Public ReadOnly Property AsFrom_ColLabel As String
        Get
            ' Starts empty so that UserGetLabelDsc can fill it by reference; on success its value
            ' is returned unchanged.
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("AsFrom", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("AsFrom", "As From")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property ContactID_ColLabel As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("ContactID", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property FridayAM_ColLabel As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("FridayAM", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("FridayAM", "Friday AM")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property FridayAMFinish_ColLabel As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("FridayAMFinish", LabelText) Then
                ' In the Start and Finish fallbacks the suffix is joined straight to AM or PM with
                ' no space, so with no user label and no language entry this heading reads "Friday
                ' AMFinish".
                LabelText = XperiosLanguage.GetLanguageString("FridayAMFinish", "Friday AMFinish")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property FridayAMStart_ColLabel As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("FridayAMStart", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("FridayAMStart", "Friday AMStart")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property FridayPM_ColLabel As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("FridayPM", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("FridayPM", "Friday PM")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property FridayPMFinish_ColLabel As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("FridayPMFinish", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("FridayPMFinish", "Friday PMFinish")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property FridayPMStart_ColLabel As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("FridayPMStart", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("FridayPMStart", "Friday PMStart")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property MondayAM_ColLabel As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("MondayAM", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("MondayAM", "Monday AM")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property MondayAMFinish_ColLabel As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("MondayAMFinish", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("MondayAMFinish", "Monday AMFinish")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property MondayAMStart_ColLabel As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("MondayAMStart", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("MondayAMStart", "Monday AMStart")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property MondayPM_ColLabel As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("MondayPM", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("MondayPM", "Monday PM")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property MondayPMFinish_ColLabel As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("MondayPMFinish", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("MondayPMFinish", "Monday PMFinish")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property MondayPMStart_ColLabel As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("MondayPMStart", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("MondayPMStart", "Monday PMStart")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property SaturdayAM_ColLabel As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("SaturdayAM", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("SaturdayAM", "Saturday AM")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property SaturdayAMFinish_ColLabel As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("SaturdayAMFinish", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("SaturdayAMFinish", "Saturday AMFinish")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property SaturdayAMStart_ColLabel As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("SaturdayAMStart", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("SaturdayAMStart", "Saturday AMStart")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property SaturdayPM_ColLabel As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("SaturdayPM", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("SaturdayPM", "Saturday PM")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property SaturdayPMFinish_ColLabel As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("SaturdayPMFinish", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("SaturdayPMFinish", "Saturday PMFinish")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property SaturdayPMStart_ColLabel As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("SaturdayPMStart", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("SaturdayPMStart", "Saturday PMStart")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property SundayAM_ColLabel As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("SundayAM", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("SundayAM", "Sunday AM")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property SundayAMFinish_ColLabel As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("SundayAMFinish", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("SundayAMFinish", "Sunday AMFinish")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property SundayAMStart_ColLabel As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("SundayAMStart", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("SundayAMStart", "Sunday AMStart")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property SundayPM_ColLabel As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("SundayPM", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("SundayPM", "Sunday PM")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property SundayPMFinish_ColLabel As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("SundayPMFinish", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("SundayPMFinish", "Sunday PMFinish")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property SundayPMStart_ColLabel As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("SundayPMStart", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("SundayPMStart", "Sunday PMStart")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property ThursdayAM_ColLabel As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("ThursdayAM", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("ThursdayAM", "Thursday AM")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property ThursdayAMFinish_ColLabel As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("ThursdayAMFinish", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("ThursdayAMFinish", "Thursday AMFinish")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property ThursdayAMStart_ColLabel As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("ThursdayAMStart", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("ThursdayAMStart", "Thursday AMStart")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property ThursdayPM_ColLabel As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("ThursdayPM", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("ThursdayPM", "Thursday PM")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property ThursdayPMFinish_ColLabel As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("ThursdayPMFinish", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("ThursdayPMFinish", "Thursday PMFinish")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property ThursdayPMStart_ColLabel As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("ThursdayPMStart", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("ThursdayPMStart", "Thursday PMStart")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property TuesdayAM_ColLabel As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("TuesdayAM", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("TuesdayAM", "Tuesday AM")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property TuesdayAMFinish_ColLabel As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("TuesdayAMFinish", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("TuesdayAMFinish", "Tuesday AMFinish")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property TuesdayAMStart_ColLabel As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("TuesdayAMStart", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("TuesdayAMStart", "Tuesday AMStart")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property TuesdayPM_ColLabel As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("TuesdayPM", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("TuesdayPM", "Tuesday PM")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property TuesdayPMFinish_ColLabel As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("TuesdayPMFinish", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("TuesdayPMFinish", "Tuesday PMFinish")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property TuesdayPMStart_ColLabel As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("TuesdayPMStart", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("TuesdayPMStart", "Tuesday PMStart")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property WednesdayAM_ColLabel As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("WednesdayAM", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("WednesdayAM", "Wednesday AM")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property WednesdayAMFinish_ColLabel As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("WednesdayAMFinish", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("WednesdayAMFinish", "Wednesday AMFinish")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property WednesdayAMStart_ColLabel As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("WednesdayAMStart", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("WednesdayAMStart", "Wednesday AMStart")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property WednesdayPM_ColLabel As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("WednesdayPM", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("WednesdayPM", "Wednesday PM")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property WednesdayPMFinish_ColLabel As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("WednesdayPMFinish", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("WednesdayPMFinish", "Wednesday PMFinish")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property WednesdayPMStart_ColLabel As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("WednesdayPMStart", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("WednesdayPMStart", "Wednesday PMStart")
            End If
            Return LabelText
        End Get
    End Property

    ''' <summary>
    ''' Key for the WorkingTime field itself. This is the Guid that the update, lookup and merge
    ''' code below use to identify a record.
    ''' </summary>
    Public ReadOnly Property WorkingTime_ColLabel As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("WorkingTime", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("WorkingTime", "Working Time")
            End If
            Return LabelText
        End Get
    End Property

    ''' <summary>
    ''' Adds at most one to the root's UpdateStages for the whole collection, however many items
    ''' changed. With three items of which one is modified, UpdateStages rises by 1. With none
    ''' changed, or with no root, nothing happens.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        If Me.RootViewModel IsNot Nothing Then
            ' Items whose ItemModelBase is Nothing are skipped, so a lookup-only item never counts
            ' as a change.
            If Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted()).Count() <> 0 Then
                Me.RootViewModel.UpdateStages += 1
            End If
        End If

    End Sub

    ''' <summary>
    ''' Saves the collection in stages, and each stage returns at the first failed reply. The stages
    ''' are: pre-process hooks for every item, pre-update hooks for the items that need saving, the
    ''' list save, a lookup refresh, sync saves, post-update hooks, the progress bump, post-process
    ''' hooks for every item, and finally AcceptAllChanges. ObjectStateAction selects which change
    ''' states count as needing an update. An early return leaves every item's change state
    ''' unaccepted, so the same changes are still pending on the next call.
    ''' </summary>
    Public Async Function UpdateListAsync(Optional ByVal ObjectStateAction As ObjectStateActionEnum = ObjectStateActionEnum.All) As Task(Of ServerReplyContext)
        Dim ServerReply As New ServerReplyContext
        ' One proxy serves every call in the method. Because the Using block wraps the whole
        ' method, the early Return statements also dispose it.
        Using proxy As New WorkingTimeProxy(Me.UseMaster, False)
        Dim datalist As New List(Of WorkingTimeModel)
        Dim deletedidlist As New List(Of Guid)

        ' Runs on every item, changed or not, so a hook can veto the save before anything is sent
        ' to the server.
        For Each vm In Me.VmList
            ServerReply = Await vm.BeforeUpdateProcessUserCodeAsync
            If ServerReply.Success = False Then
                Return ServerReply
            End If
        Next

        ' Only items with a model that needs updating under ObjectStateAction get this hook.
        ' Lookup-only items, whose ItemModelBase is Nothing, are left out here and in every later
        ' filter.
        For Each vm In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
            ServerReply = Await vm.BeforeUpdateUserCodeAsync()
            If ServerReply.Success = False Then
                Return ServerReply
            End If
        Next

        ' Builds the batch from the same filter as the hook loop above. When it is empty the whole
        ' save block is skipped, but the post-process hooks and the AcceptAllChanges loop further
        ' down still run.
        Dim itms = Me.VmList.Where(Function(WorkingTimeViewModel) WorkingTimeViewModel.ItemModelBase IsNot Nothing AndAlso WorkingTimeViewModel.ItemModelBase.IsUpdateRequired(ObjectStateAction)).Select(Function(WorkingTimeViewModel) WorkingTimeViewModel.ItemModel).ToList
        If itms.Count > 0 Then
            ServerReply = Await proxy.UpdateWorkingTimeModelListAsync(itms)
            If ServerReply.Success = False Then
                Return ServerReply
            End If
            If ServerReply.Success Then
                ' After a successful save, fetches the lookup model again for each added or
                ' modified item, keyed by its WorkingTime Guid. That item's lookup view model then
                ' shows what the server now holds.
                For Each WorkingTimeVm As WorkingTimeViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified())
                    Dim lkARVM = Await proxy.WorkingTimeLookupItemAsync(WorkingTimeVm.WorkingTime)

                    ' A failed lookup, a missing lookup view model or a Nothing model leaves the
                    ' old lookup data in place and does not stop the update.
                    If lkARVM.Success AndAlso WorkingTimeVm.LKWorkingTimeViewModel IsNot Nothing AndAlso lkARVM.Model Is Nothing = False Then
                        WorkingTimeVm.LKWorkingTimeViewModel.LKWorkingTimeModel = lkARVM.Model
                    End If
                Next
            Else
                Return ServerReply
            End If

            ' Builds the sync batches. Only items that need updating and whose lookup view model
            ' has ModifyProperties set take part. Items without a lookup view model, or with the
            ' flag off, are saved above but never added to either sync list.
            For Each WorkingTimeVm As WorkingTimeViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
                If WorkingTimeVm.LKWorkingTimeViewModel IsNot Nothing AndAlso
                WorkingTimeVm.LKWorkingTimeViewModel.ModifyProperties Then
                    If WorkingTimeVm.ItemModel.IsAddedOrModified Then
                        ' A fresh model filled field by field from the view model, not the item's
                        ' own ItemModel. A new column on the model is left out of the sync until a
                        ' line is added here.
                        Dim DataModel As New WorkingTimeModel
                        DataModel.WorkingTime = WorkingTimeVm.WorkingTime
                        DataModel.ContactID = WorkingTimeVm.ContactID
                        DataModel.AsFrom = WorkingTimeVm.AsFrom
                        DataModel.SundayAM = WorkingTimeVm.SundayAM
                        DataModel.SundayAMStart = WorkingTimeVm.SundayAMStart
                        DataModel.SundayAMFinish = WorkingTimeVm.SundayAMFinish
                        DataModel.SundayPM = WorkingTimeVm.SundayPM
                        DataModel.SundayPMStart = WorkingTimeVm.SundayPMStart
                        DataModel.SundayPMFinish = WorkingTimeVm.SundayPMFinish
                        DataModel.MondayAM = WorkingTimeVm.MondayAM
                        DataModel.MondayAMStart = WorkingTimeVm.MondayAMStart
                        DataModel.MondayAMFinish = WorkingTimeVm.MondayAMFinish
                        DataModel.MondayPM = WorkingTimeVm.MondayPM
                        DataModel.MondayPMStart = WorkingTimeVm.MondayPMStart
                        DataModel.MondayPMFinish = WorkingTimeVm.MondayPMFinish
                        DataModel.TuesdayAM = WorkingTimeVm.TuesdayAM
                        DataModel.TuesdayAMStart = WorkingTimeVm.TuesdayAMStart
                        DataModel.TuesdayAMFinish = WorkingTimeVm.TuesdayAMFinish
                        DataModel.TuesdayPM = WorkingTimeVm.TuesdayPM
                        DataModel.TuesdayPMStart = WorkingTimeVm.TuesdayPMStart
                        DataModel.TuesdayPMFinish = WorkingTimeVm.TuesdayPMFinish
                        DataModel.WednesdayAM = WorkingTimeVm.WednesdayAM
                        DataModel.WednesdayAMStart = WorkingTimeVm.WednesdayAMStart
                        DataModel.WednesdayAMFinish = WorkingTimeVm.WednesdayAMFinish
                        DataModel.WednesdayPM = WorkingTimeVm.WednesdayPM
                        DataModel.WednesdayPMStart = WorkingTimeVm.WednesdayPMStart
                        DataModel.WednesdayPMFinish = WorkingTimeVm.WednesdayPMFinish
                        DataModel.ThursdayAM = WorkingTimeVm.ThursdayAM
                        DataModel.ThursdayAMStart = WorkingTimeVm.ThursdayAMStart
                        DataModel.ThursdayAMFinish = WorkingTimeVm.ThursdayAMFinish
                        DataModel.ThursdayPM = WorkingTimeVm.ThursdayPM
                        DataModel.ThursdayPMStart = WorkingTimeVm.ThursdayPMStart
                        DataModel.ThursdayPMFinish = WorkingTimeVm.ThursdayPMFinish
                        DataModel.FridayAM = WorkingTimeVm.FridayAM
                        DataModel.FridayAMStart = WorkingTimeVm.FridayAMStart
                        DataModel.FridayAMFinish = WorkingTimeVm.FridayAMFinish
                        DataModel.FridayPM = WorkingTimeVm.FridayPM
                        DataModel.FridayPMStart = WorkingTimeVm.FridayPMStart
                        DataModel.FridayPMFinish = WorkingTimeVm.FridayPMFinish
                        DataModel.SaturdayAM = WorkingTimeVm.SaturdayAM
                        DataModel.SaturdayAMStart = WorkingTimeVm.SaturdayAMStart
                        DataModel.SaturdayAMFinish = WorkingTimeVm.SaturdayAMFinish
                        DataModel.SaturdayPM = WorkingTimeVm.SaturdayPM
                        DataModel.SaturdayPMStart = WorkingTimeVm.SaturdayPMStart
                        DataModel.SaturdayPMFinish = WorkingTimeVm.SaturdayPMFinish
                        datalist.Add(DataModel)
                    ElseIf WorkingTimeVm.ItemModelBase.IsDeleted Then
                        ' A deleted item contributes only its key; its field values are not sent.
                        deletedidlist.Add(WorkingTimeVm.WorkingTime)
                    End If
                End If
            Next
            If datalist.Count > 0 Then
                ' Sync saves go before sync deletions. A failed save returns before any deletion
                ' is sent and before the post-update hooks run.
                ServerReply = Await proxy.UpdateWorkingTimeListToSyncAsync(True, datalist)
                If ServerReply.Success = False Then
                    Return ServerReply
                End If
            End If
            If deletedidlist.Count > 0 Then
                ServerReply = Await proxy.DeleteWorkingTimeListToSyncAsync(True, deletedidlist)
                If ServerReply.Success = False Then
                    Return ServerReply
                End If
            End If

            ' Filters on WasAddedOrModifiedOrDeleted, so this hook reaches every item that was
            ' changed before the save, deleted ones included.
            For Each VM In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted())
                ServerReply = Await VM.AfterUpdateUserCodeAsync
                If ServerReply.Success = False Then
                    Return ServerReply
                End If
            Next
            ' The root's UpdateProgress rises by one for each successful list save through this
            ' method, not once per item.
            If Me.RootViewModel IsNot Nothing Then
                Dim value = CType(Me.RootViewModel, IUpdateableViewModel)
                value.UpdateProgress += 1
            End If
        End If
        ' Runs on every item even when nothing was sent. When a hook fails, only that item has
        ' Modified cleared. The method then returns before AcceptAllChanges, so the model states
        ' stay pending.
        For Each VM In Me.VmList
            ServerReply = Await VM.AfterUpdateProcessUserCodeAsync
            If ServerReply.Success = False Then
                VM.Modified = False
                Return ServerReply
            End If
        Next
        ' ToList takes a snapshot, so removing deleted items from VmList inside the loop does not
        ' disturb the enumeration. Any item whose state is still Deleted after AcceptAllChanges
        ' leaves the collection.
        For Each VM As WorkingTimeViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
            VM.ItemModel.AcceptAllChanges()
            If VM.ItemModel.ObjectState = ObjectStateEnum.Deleted Then
                Me.VmList.Remove(VM)
            End If
        Next
        End Using
        ' This is the last reply assigned. When nothing was sent and every hook succeeded it is
        ' the last hook's reply; with an empty VmList it is the empty ServerReplyContext created
        ' at the start.
        Return ServerReply

    End Function

    ''' <summary>
    ''' This collection has no lookups of its own to load, so it returns True at once. The loaders
    ''' that check IsDependancyViewModel store this result in LookupsLoaded.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        Return Await Task.FromResult(True)

    End Function
    ''' <summary>
    ''' Fetches one lookup model by its key and wraps it in a view model that has no full model,
    ''' passed as Nothing, and a lookup view model instead. The new item is then initialised and
    ''' made the current list item. On failure the proxy's error context is copied into the reply,
    ''' ReplyObject stays unset, and the current item is left unchanged.
    ''' </summary>
    Public Async Function GetLookupItemAsync(ID As Guid) As Task(Of ServerObjectReplyContext(Of WorkingTimeViewModel))
        Dim ServerReply As New ServerObjectReplyContext(Of WorkingTimeViewModel)
        Dim ItemVM As WorkingTimeViewModel
        Using LKWorkingTimeProxy As New WorkingTimeProxy(Me.UseMaster, False)
            Dim LKWorkingTimeModelReply = Await LKWorkingTimeProxy.WorkingTimeLookupItemAsync(ID)
            If LKWorkingTimeModelReply.Success = False Then
                ServerReply.SetError(LKWorkingTimeModelReply.ErrorContext, "")
            Else
                ItemVM = New WorkingTimeViewModel(Me, True, Nothing, New LKWorkingTimeViewModel With {.LKWorkingTimeModel = LKWorkingTimeModelReply.Model}, False)
                Await ItemVM.InitialiseDataloadAsync()
                ServerReply.ReplyObject = ItemVM
                Await Me.SetCurrentListItemAsync(ItemVM)
            End If
        End Using

        Return ServerReply

    End Function

    ''' <summary>
    ''' Predicate is passed as-is to the server lookup. ClearList defaults to True.
    ''' </summary>
    Public Async Function GetLookupListAsync(Optional ByVal Predicate As String = "",
    Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then
            ' The list is cleared before the server call, so a failed lookup with ClearList True
            ' leaves the collection empty.
            Me.VmList.Clear()
        End If
        Using LKWorkingTimeProxy As New WorkingTimeProxy(Me.UseMaster, False)
            Dim LKWorkingTimeModelListReply = Await LKWorkingTimeProxy.WorkingTimeLookupAsync(Predicate)
            If LKWorkingTimeModelListReply.Success = False Then
                Return LKWorkingTimeModelListReply.ToServerReplyContext
            End If
            ' Returned items are not checked against entries already in VmList, so when ClearList
            ' is False every returned model becomes a new view model.
            For Each LKWorkingTimeModel In LKWorkingTimeModelListReply.ModelList
                Await (New WorkingTimeViewModel(Me, True, Nothing, New LKWorkingTimeViewModel With {.LKWorkingTimeModel = LKWorkingTimeModel}, False)).InitialiseDataloadAsync()
            Next
        End Using
        ' Reached only on success; refreshes the displayed list without moving the current record.
        ' A failed lookup returns above and skips this call.
        Me.RefreshCollectionList(SetCurrentRecordEnum.None)
        Return New ServerReplyContext

    End Function
    ''' <summary>
    ''' Loads the lookup models for one contact. Unlike GetLookupListAsync, it calls no
    ''' RefreshCollectionList afterwards, and on success it returns an empty ServerReplyContext.
    ''' </summary>
    Public Async Function GetLookupByContactIDAsync(ContactID As Guid,
    Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then
            Me.VmList.Clear()
        End If
        Using LKWorkingTimeProxy As New WorkingTimeProxy(Me.UseMaster, False)
            Dim LKWorkingTimeModelListReply = Await LKWorkingTimeProxy.WorkingTimeLookupByContactIDAsync(ContactID)
            If LKWorkingTimeModelListReply.Success = False Then
                Return LKWorkingTimeModelListReply.ToServerReplyContext
            End If
            For Each LKWorkingTimeModel In LKWorkingTimeModelListReply.ModelList
                ' When appending, a model whose WorkingTime key is already in VmList is skipped.
                ' If the list holds key A and the server returns A and B, only B is added. After a
                ' clear the list starts empty, so the check is not needed.
                If ClearList = False AndAlso Me.VmList.Any(Function(x) x.WorkingTime = LKWorkingTimeModel.WorkingTime) Then
                    Continue For
                End If
                Await (New WorkingTimeViewModel(Me, True, Nothing, New LKWorkingTimeViewModel With {.LKWorkingTimeModel = LKWorkingTimeModel}, False)).InitialiseDataloadAsync()
            Next
        End Using
        Return New ServerReplyContext

    End Function

    ''' <summary>
    ''' Replaces the whole list with the single record for ID. The list is cleared only after the
    ''' reply succeeds with a non-null model, so a failed or empty fetch leaves the existing items
    ''' in place. The reply is returned in every case.
    ''' </summary>
    Public Async Function GetItemAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)
        Using WorkingTimeProxy As New WorkingTimeProxy(Me.UseMaster, False)
        Dim ModelReply = Await WorkingTimeProxy.GetWorkingTimeModelAsync(ID)
        If ModelReply.Success AndAlso ModelReply.Model IsNot Nothing Then
            Me.VmList.Clear()
            Await (New WorkingTimeViewModel(Me, True, ModelReply.Model, Nothing, False)).InitialiseDataloadAsync()
            If Me.IsDependancyViewModel = False Then
                ' Only an independent collection loads lookups here; a dependency collection
                ' leaves LookupsLoaded as it was.
                Me.LookupsLoaded = Await Me.LoadLookupsAsync()
            End If
            ' Both the raw and the filtered list are announced, so views bound to either one
            ' refresh.
            Me.RaisePropertyChanged("VmList")
            Me.RaisePropertyChanged("VmFilteredList")
        End If
        Return ModelReply
        End Using

    End Function

    ''' <summary>
    ''' Reads one page. An Offset of 0 clears the list first and any other offset appends: Offset 0
    ''' with Take 50 replaces the list with the first 50 rows, and Offset 50 with Take 50 then adds
    ''' the next 50. XperiosViewModel.IncludeArchive decides whether archived rows are included.
    ''' </summary>
    Public Async Function GetListAsync(ByVal Offset As Integer, ByVal Take As Integer) As Task(Of ServerReplyContext)
        Using WorkingTimeProxy As New WorkingTimeProxy(Me.UseMaster, False)
            Dim ModelListReply = Await WorkingTimeProxy.GetWorkingTimeModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)
            ' A failed reply leaves the list untouched, and the failure is still passed back to
            ' the caller through the conversion below.
            Await Me.LoadListAsync(ModelListReply, CBool(Offset = 0))

            Return ModelListReply.ToServerReplyContext
        End Using

    End Function
    ''' <summary>
    ''' Loads the full models for one contact. ClearList defaults to False, so by default the
    ''' results are appended, with no duplicate check in LoadListAsync. The raw model-list reply is
    ''' returned to the caller.
    ''' </summary>
    Public Async Function GetItemsByContactIDAsync(ContactID As Guid,
    Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of WorkingTimeModel))
        Using WorkingTimeProxy As New WorkingTimeProxy(Me.UseMaster, False)
        Dim ModelListReply = Await WorkingTimeProxy.GetWorkingTimeModelListByContactIDAsync(ContactID)
        Await Me.LoadListAsync(ModelListReply, ClearList)
        If Me.IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If
        Return ModelListReply
        End Using

    End Function

    ''' <summary>
    ''' Shared by the full-model loaders. On a failed reply it returns at once, without clearing the
    ''' list or raising change notifications.
    ''' </summary>
    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of WorkingTimeModel),
    Optional ByVal ClearList As Boolean = True) As Task
        If Not ServerReply.Success Then
            Exit Function
        End If

        If ClearList Then
            Me.VmList.Clear()
        End If
        For Each ModelItem In ServerReply.ModelList
            ' Each model becomes a new view model with no lookup view model, and is initialised
            ' before the next one is created.
            Await (New WorkingTimeViewModel(Me, True, ModelItem, Nothing, False)).InitialiseDataloadAsync()
        Next
        ' Raised once after all items are loaded rather than once per item.
        Me.RaisePropertyChanged("VmList")
        Me.RaisePropertyChanged("VmFilteredList")
    End Function

    ''' <summary>
    ''' Merges models into the list by WorkingTime key. A matching view model has its ItemModel
    ''' replaced and keeps its identity; an unmatched model gets a new view model. For example, with
    ''' VmList holding A and the list holding A and C, A is updated in place and C is created. View
    ''' models whose keys are absent from ItemList stay in the list, and no change notification is
    ''' raised here.
    ''' </summary>
    Public Async Function LoadDependantListAsync(ItemList As List(Of WorkingTimeModel)) As Task
        For Each item In ItemList
            Dim ExistingVM = Me.VmList.Where(Function(x) x.WorkingTime = item.WorkingTime).FirstOrDefault
            Dim WorkingTimeVM As WorkingTimeViewModel
            If ExistingVM Is Nothing Then
                WorkingTimeVM = New WorkingTimeViewModel(Me, True, item, Nothing, False)
            Else
                WorkingTimeVM = ExistingVM
                WorkingTimeVM.ItemModel = item
            End If
            ' Both new and reused view models are initialised again and then load their linked
            ' tables, so a reused item reflects its replaced model.
            Await WorkingTimeVM.InitialiseDataloadAsync()
            Await WorkingTimeVM.GetLinkedTablesAsync()
        Next
    End Function

End Class
