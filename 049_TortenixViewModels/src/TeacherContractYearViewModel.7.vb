' Saves a teacher contract year record through a proxy and then mirrors it into a sync store, and
' fills the teacher contract and academic year lookup lists once per instance. Save runs OKToSave,
' BeforeUpdateUserCode, the proxy update and AfterUpdateUserCode in that order, stopping at the
' first reply whose Success is False and returning it. Only when every step succeeds does it clear
' Modified and call UpdateLKData, which picks a sync upsert or a sync delete from ItemModel's
' flags. LoadLookups sets LookupsLoaded before its first await, so every later call returns True
' without reloading.
Option Explicit On
Option Infer Off
Option Strict On

Imports Tortenix.Core
Imports Tortenix.DataProxy
Imports Tortenix.Models

Partial Public Class TeacherContractYearViewModel
    Inherits Core.ViewModels.ListModifyItemBaseViewModel


#Region "Save"
    '------------------------------------------------------------------------------
    ' Save - Save Model
    '------------------------------------------------------------------------------
    <DebuggerStepThrough>
    Overrides Async Function Save() As Threading.Tasks.Task(Of ServerReplyContext)
        Dim TeacherContractYearProxy As TeacherContractYearProxy
        Dim ModifyReply As ServerReplyContext

        ' A failed OKToSave reply is returned at once, before any hook runs;
        ' BeforeUpdateUserCode's reply then replaces it, and if that fails the save is skipped and
        ' that reply falls through to the final return.
        ModifyReply = OKToSave()
        If Not ModifyReply.Success Then Return ModifyReply
        ModifyReply = Await BeforeUpdateUserCode()

        If ModifyReply.Success Then
            '--- Save record
            TeacherContractYearProxy = New TeacherContractYearProxy
            ModifyReply = Await TeacherContractYearProxy.UpdateTeacherContractYearAsync(ItemModel, False)
            If ModifyReply.Success Then
                ' AfterUpdateUserCode runs only after the server update succeeded; if it fails,
                ' the record is already written but Modified stays True and no sync call is made.
                ModifyReply = Await AfterUpdateUserCode()
                If ModifyReply.Success Then
                    Modified = False
                    ' The sync step's outcome is not checked, so the reply returned to the caller
                    ' is still AfterUpdateUserCode's.
                    Await UpdateLKData(TeacherContractYearProxy)
                End If
            End If
        End If

        Return ModifyReply
    End Function

    <DebuggerStepThrough>
    Async Function UpdateLKData(TeacherContractYearProxy As TeacherContractYearProxy) As Threading.Tasks.Task
        Dim TeacherContractYearModel As syncTeacherContractYearModel

        ' The added-or-modified test comes first, so if both flags were set the upsert branch
        ' wins; with neither flag set, nothing is sent to sync.
        If ItemModel.WasAddedOrModified Then
            ' Values are read from this view model's own properties rather than from ItemModel:
            ' the key, contract, academic year, the hour totals and one field for each week slot
            ' from 1 to 53, so a new week or hour property needs its own line here.
            TeacherContractYearModel = New syncTeacherContractYearModel
            TeacherContractYearModel.TeacherContractYear = TeacherContractYear
            TeacherContractYearModel.TeacherContract = TeacherContract
            TeacherContractYearModel.AcademicYear = AcademicYear
            TeacherContractYearModel.ContractedWeeks = ContractedWeeks
            TeacherContractYearModel.UnprogrammedHours = UnprogrammedHours
            TeacherContractYearModel.ContactHours = ContactHours
            TeacherContractYearModel.OtherDirectedHours = OtherDirectedHours
            TeacherContractYearModel.Week1Hours = Week1Hours
            TeacherContractYearModel.Week2Hours = Week2Hours
            TeacherContractYearModel.Week3Hours = Week3Hours
            TeacherContractYearModel.Week4Hours = Week4Hours
            TeacherContractYearModel.Week5Hours = Week5Hours
            TeacherContractYearModel.Week6Hours = Week6Hours
            TeacherContractYearModel.Week7Hours = Week7Hours
            TeacherContractYearModel.Week8Hours = Week8Hours
            TeacherContractYearModel.Week9Hours = Week9Hours
            TeacherContractYearModel.Week10Hours = Week10Hours
            TeacherContractYearModel.Week11Hours = Week11Hours
            TeacherContractYearModel.Week12Hours = Week12Hours
            TeacherContractYearModel.Week13Hours = Week13Hours
            TeacherContractYearModel.Week14Hours = Week14Hours
            TeacherContractYearModel.Week15Hours = Week15Hours
            TeacherContractYearModel.Week16Hours = Week16Hours
            TeacherContractYearModel.Week17Hours = Week17Hours
            TeacherContractYearModel.Week18Hours = Week18Hours
            TeacherContractYearModel.Week19Hours = Week19Hours
            TeacherContractYearModel.Week20Hours = Week20Hours
            TeacherContractYearModel.Week21Hours = Week21Hours
            TeacherContractYearModel.Week22Hours = Week22Hours
            TeacherContractYearModel.Week23Hours = Week23Hours
            TeacherContractYearModel.Week24Hours = Week24Hours
            TeacherContractYearModel.Week25Hours = Week25Hours
            TeacherContractYearModel.Week26Hours = Week26Hours
            TeacherContractYearModel.Week27Hours = Week27Hours
            TeacherContractYearModel.Week28Hours = Week28Hours
            TeacherContractYearModel.Week29Hours = Week29Hours
            TeacherContractYearModel.Week30Hours = Week30Hours
            TeacherContractYearModel.Week31Hours = Week31Hours
            TeacherContractYearModel.Week32Hours = Week32Hours
            TeacherContractYearModel.Week33Hours = Week33Hours
            TeacherContractYearModel.Week34Hours = Week34Hours
            TeacherContractYearModel.Week35Hours = Week35Hours
            TeacherContractYearModel.Week36Hours = Week36Hours
            TeacherContractYearModel.Week37Hours = Week37Hours
            TeacherContractYearModel.Week38Hours = Week38Hours
            TeacherContractYearModel.Week39Hours = Week39Hours
            TeacherContractYearModel.Week40Hours = Week40Hours
            TeacherContractYearModel.Week41Hours = Week41Hours
            TeacherContractYearModel.Week42Hours = Week42Hours
            TeacherContractYearModel.Week43Hours = Week43Hours
            TeacherContractYearModel.Week44Hours = Week44Hours
            TeacherContractYearModel.Week45Hours = Week45Hours
            TeacherContractYearModel.Week46Hours = Week46Hours
            TeacherContractYearModel.Week47Hours = Week47Hours
            TeacherContractYearModel.Week48Hours = Week48Hours
            TeacherContractYearModel.Week49Hours = Week49Hours
            TeacherContractYearModel.Week50Hours = Week50Hours
            TeacherContractYearModel.Week51Hours = Week51Hours
            TeacherContractYearModel.Week52Hours = Week52Hours
            TeacherContractYearModel.Week53Hours = Week53Hours
            ' The sync call's result is awaited but discarded.
            Await TeacherContractYearProxy.UpdateTeacherContractYearToSyncAsync(True, TeacherContractYearModel, False)
        ElseIf ItemModel.WasDeleted Then
            ' A delete sends only the TeacherContractYear key, not a full model.
            Await TeacherContractYearProxy.DeleteTeacherContractYearToSyncAsync(True, TeacherContractYear, False)
        End If
    End Function
#End Region

#Region "Lookups Load/Refresh"
    '------------------------------------------------------------------------------
    ' LoadLookups - Load Lookup Lists
    '------------------------------------------------------------------------------
    <DebuggerStepThrough>
    Overrides Async Function LoadLookups() As Threading.Tasks.Task(Of Boolean)
        Dim Success As Boolean = True
        Dim TeacherContractProxy As TeacherContractProxy
        Dim AcademicYearProxy As AcademicYearProxy

        ' The flag is set before the first await, so a second call made while loading is still in
        ' progress returns True with the lists possibly not yet filled, and a failed load is never
        ' retried.
        If Not LookupsLoaded Then
            LookupsLoaded = True
            '--- TeacherContractLK
            TeacherContractProxy = New TeacherContractProxy
            ' ConfigureAwait(False) lets the rest of this method, including the property
            ' assignments and change notifications, continue off the caller's synchronization
            ' context.
            Dim TeacherContractModelListReplyContext As ServerLKModelListReplyContext(Of LKTeacherContractModel) =
                Await TeacherContractProxy.TeacherContractLookupAsync("", False).ConfigureAwait(False)
            ' The wrapped list is built in full before being assigned, so TeacherContractLK is
            ' never seen half-filled.
            Dim TeacherContractViewModelList As List(Of LKTeacherContractViewModel) = New List(Of LKTeacherContractViewModel)
            If TeacherContractModelListReplyContext.Success Then
                For Each TeacherContractModel As LKTeacherContractModel In TeacherContractModelListReplyContext.ModelList
                    Dim TeacherContractViewModel As LKTeacherContractViewModel = New LKTeacherContractViewModel
                    TeacherContractViewModel.LKTeacherContractModel = TeacherContractModel
                    TeacherContractViewModelList.Add(TeacherContractViewModel)
                Next
                TeacherContractLK = TeacherContractViewModelList
            Else
                ' On a failed reply the property gets an empty list rather than Nothing, so bound
                ' views still have a list to read.
                TeacherContractLK = New List(Of LKTeacherContractViewModel)
            End If
            ' These notifications make bound views reread the available list and the display name
            ' after the list is replaced; the repeated name simply fires the same event twice.
            RaisePropertyChanged("AvailableTeacherContractLK")
            RaisePropertyChanged("TeacherContract_DisplayName")
            RaisePropertyChanged("TeacherContract_DisplayName")
            '--- AcademicYearLK
            AcademicYearProxy = New AcademicYearProxy
            ' Academic years follow the same pattern: fetch, wrap each LK model in a new view
            ' model, and fall back to an empty list on failure.
            Dim AcademicYearModelListReplyContext As ServerLKModelListReplyContext(Of LKAcademicYearModel) =
                Await AcademicYearProxy.AcademicYearLookupAsync("", False).ConfigureAwait(False)
            Dim AcademicYearViewModelList As List(Of LKAcademicYearViewModel) = New List(Of LKAcademicYearViewModel)
            If AcademicYearModelListReplyContext.Success Then
                For Each AcademicYearModel As LKAcademicYearModel In AcademicYearModelListReplyContext.ModelList
                    Dim AcademicYearViewModel As LKAcademicYearViewModel = New LKAcademicYearViewModel
                    AcademicYearViewModel.LKAcademicYearModel = AcademicYearModel
                    AcademicYearViewModelList.Add(AcademicYearViewModel)
                Next
                AcademicYearLK = AcademicYearViewModelList
            Else
                AcademicYearLK = New List(Of LKAcademicYearViewModel)
            End If
            RaisePropertyChanged("AvailableAcademicYearLK")
            RaisePropertyChanged("AcademicYear_DisplayName")
            ' NameOf produces the same string as the literal above, so this raises the same
            ' notification a second time.
            RaisePropertyChanged(NameOf(AcademicYear_DisplayName))
        End If

        ' Success is never set to False, so this always returns True; lookup failures show up only
        ' as empty lists.
        Return Success
    End Function
#End Region

End Class
