Option Explicit On
Option Infer Off
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.ResourceModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Client

Partial Public Class ResourceViewModel

#Region "Resource - Delete"
    Private Async Function DeleteConfirm() As Task

        Dim dataAccess As New DB

        Dim AppId As Guid
        Dim [ReadOnly] As Boolean = False

        ' The usage function's result decides the path. Nothing or "none" means the resource
        ' has no recorded activity, and it is deleted with no notification.
        Dim UsageValue As String = dataAccess.Command("select dbo.CalculateActivityUsage('{" & ID.ToString & "}')", Nothing, [ReadOnly], DB.CommandTypeEnum.SQLSelect)

        If UsageValue Is Nothing OrElse UsageValue = "none" Then
            Await DeleteConfirmFN()
            Exit Function
        Else
            ' Any other usage value means the resource is in use. The notification template
            ' for an in-assignment activity is looked up.
            AppId = BuildEnumActivityToAppIdGuid(Core.Enumerators.ActivityTypeEnum.ResourceInAssignment)
        End If


        Dim vmLTA As LedgerTransactionActivityViewModel = GetLTANotificationActivityByAppIdAsync(ID.ToString, AppId)
        ' The warning is shown only when a stored template exists (not a new, unsaved one).
        ' Its placeholders are filled from this resource's ID.
        If vmLTA Is Nothing = False AndAlso vmLTA.IsNew = False Then
            Dim MsgTemp As String = SubstituteResourcesInMessageTemplate(LTAManager, vmLTA.Message, ID.ToString)
            UxpApp.UxpNotify(MsgTemp, "Are you sure you want to delete this resource")
        End If


        Do
            Await DeleteConfirmFN()
            Exit Do
        Loop Until DisplayContainerViewModel.FlyinPanelShow = False

    End Function

    ''' <summary>
    ''' This is a soft delete. The record is stamped as deleted and archived, not removed.
    ''' </summary>
    Private Async Sub DeleteResource()

        Dim ResourceManagerVM As BaseViewModel = GetViewModelByName("ResourceManagerViewModel")

        ' The flags are set only when the resource manager view model is found. The card still
        ' closes either way.
        If TypeOf ResourceManagerVM Is ResourceManagerViewModel Then
            Dim ResourceManagerVM_Casted As ResourceManagerViewModel = ResourceManagerVM

            'Update VM
            Me.IsDeleted = Date.Now
            Me.Archive = True

            'Update Model and persist
            SetPropValue(Me.VmModel, NameOf(Me.IsDeleted), Me.IsDeleted)
            ' Both the view model and its model are updated so the saved record carries the
            ' deleted and archived flags.
            SetPropValue(Me.VmModel, NameOf(Me.Archive), Me.Archive)

            RaisePropertyChanged(NameOf(Me.IsDeleted))
            RaisePropertyChanged(NameOf(Me.Archive))
        End If

        'Auto Close FlyinPanel
        Await Task.Run(Function()
                           Do While DisplayContainerViewModel.FlyinPanelShow = True
                           Loop
                       End Function)
        Me.CloseRecordCardAfterDelete()

    End Sub

#End Region



    Private Sub MarkAsDisposed()

        Me.DisposedOfDate = HiddenDispo.DisposedOfDate
        Me.DisposedOfReason = HiddenDispo.DisposedOfReason
        Me.ResourceStatus = ResourceStatusEnum.Disposed
        ' The status is mirrored onto the lookup model so lists bound to it show the same
        ' status.
        Me.LKResourceViewModel.LKResourceModel.ResourceStatus = Me.ResourceStatus

        DisplayContainerViewModel.FlyinPanelShow = False
        ' Raised so the icon is refreshed after the status change.
        Me.RaisePropertyChanged(NameOf(Me.IconColour))

    End Sub

    Private Sub MarkAsRepairing()

        ' The new repair entry joins the repair list before the status becomes Repairing.
        ResourceRepairViewModelCollection.VmList.Add(HiddenResourceRepairViewModel)
        Me.ResourceStatus = ResourceStatusEnum.Repairing
        Me.LKResourceViewModel.LKResourceModel.ResourceStatus = Me.ResourceStatus

        Me.RaisePropertyChanged(NameOf(Me.IconColour))

        DisplayContainerViewModel.FlyinPanelShow = False

    End Sub

    Private Sub MarkAsReturnedFromRepair()

        HiddenResourceRepairViewModel.Notes = HiddenResourceRepair.Notes
        HiddenResourceRepairViewModel.CostOfRepair = HiddenResourceRepair.CostOfRepair
        HiddenResourceRepairViewModel.ReturnedFromRepair = HiddenResourceRepair.ReturnedFromRepair

        ' Only cost and notes are copied to the lookup model. ReturnedFromRepair stays on the
        ' view model.
        HiddenResourceRepairViewModel.LKResourceRepairViewModel.LKResourceRepairModel.CostOfRepair = HiddenResourceRepair.CostOfRepair
        HiddenResourceRepairViewModel.LKResourceRepairViewModel.LKResourceRepairModel.Notes = HiddenResourceRepair.Notes

        Me.ResourceStatus = ResourceStatusEnum.Ready
        Me.LKResourceViewModel.LKResourceModel.ResourceStatus = Me.ResourceStatus

        Me.RaisePropertyChanged(NameOf(Me.IconColour))

        DisplayContainerViewModel.FlyinPanelShow = False

    End Sub
#Region "TeacherID"


    Private Sub SetTeacherID()

        ' Takes the ID of whichever teacher is currently selected in the lookup.
        Me.TeacherID = GetLKContactViewModelCollection("Teacher").CurrentLKModel.ID
        DisplayContainerViewModel.FlyinPanelShow = False
        Me.RaisePropertyChanged(NameOf(Me.TeacherID_DisplayName))
    End Sub

#End Region
    Private Sub SetSchoolID()
        ' Takes the ID of whichever school is currently selected in the lookup.
        Me.SchoolID = GetLKContactViewModelCollection("School").CurrentLKModel.ID
        Me.DisplayContainerViewModel.FlyinPanelShow = False
        Me.RaisePropertyChanged(NameOf(Me.SchoolID_DisplayName))
    End Sub
#Region "IPupilActivityServiceViewModel"


    Public Function GetPupilActivityViewModelCollection() As IEnumerable(Of IPupilActivityViewModel)
        Return Me.LKResourceHireViewModelCollection.VmList
    End Function

    Public Function GetPupilActivityViewModelCollectionSaveFilter() As IEnumerable(Of IPupilActivityViewModel)
        Dim XSource As IEnumerable(Of IPupilActivityViewModel) = Me.LKResourceHireViewModelCollection.VmList
        ' Hires flagged as deleted are left out when saving.
        Return XSource.Where(Function(x) Not x.IsDeleted)
    End Function


#End Region

    ''' <summary>
    ''' Returns ledger codes for the given resource category. For Repairer, it returns only
    ''' codes that have at least one live hourly rate. For ResourceCategory, it always returns
    ''' an empty list. Any other enum value falls past End Select and returns Nothing.
    ''' </summary>
    Function GetResourceLedgerCodeLookupCategories(ResourceCategoryID As Guid, VMListLookupType As ResourceViewModel.VMResourceListLookupEnum) As IEnumerable(Of ILKLedgerCodeViewModel)

        Dim ResourceLedgerCodeViewModelCollection As ResourceLedgerCodeViewModelCollection = Me.GetRecordCardItemViewModel(NameOf(ResourceLedgerCodeViewModelCollection))
        ' Matches category entries by ID. There can be none, which yields an empty result, or
        ' several.
        Dim ResourceCategoryLKLedgerCodeCollection As IEnumerable(Of LKResourceGroupLedgerCodeViewModel) = Me.ResourceCategoryViewModelCollection.VmList.Where(Function(x) x.ID = ResourceCategoryID)

        'SECE
        'Returns a single parent with N children LedgerCodes
        'OR Returns a N parents with 1 child ledgercode
        Dim vmListFinal As New List(Of ILKLedgerCodeViewModel)

        Select Case VMListLookupType
            Case VMResourceListLookupEnum.ResourceCategory
                Return vmListFinal

            Case VMResourceListLookupEnum.Repairer
                'Hourly Rate
                Dim xxxH As Func(Of ILKActivityRateViewModel, Boolean) = Function(x) x.Archive = False AndAlso x.ActivityRateType = "H"

                For Each item As LKResourceGroupLedgerCodeViewModel In ResourceCategoryLKLedgerCodeCollection

                    Dim vmLKLedgerCode As LKLedgerCodeViewModel = item.LKLedgerCodeViewModel
                    Dim vmList As List(Of LKLedgerActivityRateViewModel) = vmLKLedgerCode.LKLedgerActivityRateViewModelCollection.VmList
                    Dim vmListFiltered As IEnumerable(Of ILKActivityRateViewModel) = vmList.Where(xxxH)

                    If vmListFiltered.Any Then
                        ' A code is added once per matching category entry, so the same code
                        ' can appear more than once.
                        vmListFinal.Add(item.LKLedgerCodeViewModel)
                    End If

                Next item

                Return vmListFinal

        End Select

    End Function

End Class
