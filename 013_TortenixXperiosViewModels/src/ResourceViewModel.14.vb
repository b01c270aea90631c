' Handles the toolbar commands of a resource record card and applies the results of its fly-in
' dialogs. Dispose, repair and location commands each build a ResourceManagerViewModel in the
' matching action mode. They wrap it with its dialog view in a DisplayPanelViewModel and show it
' as the container's fly-in, and OnSaveDialog later reads that same manager back from the fly-in
' to copy its values onto this record. Restock, and a return from repair with no matching repair
' entry, change the status at once without a dialog. After a status change the lookup model's
' status and the IconColour notification are updated, so the displayed icon follows. Commands not
' handled here go to the current tab's lists and then to the record card base.
Imports System.Net.Mail
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports SkiaSharp

Partial Public Class ResourceViewModel
    Implements IActivityServiceViewModel

    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)

        Select Case CStr(Param)
            Case "ResourceDispose"
                ' The disposal dialog opens prefilled with today's date (no time part) and reason
                ' code "W"; these values reach this record only if the dialog is saved.
                Dim vmmod As New ResourceManagerViewModel(Me, "Dispose Resource", ResourceManagerViewModel.ActionModeEnum.ResourceDispose) With {
                    .DisposedOfDate = Date.Now.Date, .DisposedOfReason = "W"
                }
                ' The view loader is resolved from the container on each command, and the view
                ' name picks the dialog control that is bound to the manager.
                Dim ctl = DirectCast(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).GetDialogView("ucResourceDisposal", vmmod)
                Dim dvm As New DisplayPanelViewModel() With {
                    .View = ctl, .ViewModel = vmmod
                }
                ' The dialog reports back through this record's OnCloseDialog and OnSaveDialog.
                vmmod.CloseAction = AddressOf OnCloseDialog
                vmmod.SaveAction = AddressOf OnSaveDialog

                ' The panel is set before it is shown, and OnSaveDialog finds the manager through
                ' FlyinPanel, so whichever panel is current at save time decides what gets saved.
                DisplayContainerViewModel.FlyinPanel = dvm
                DisplayContainerViewModel.FlyinPanelShow = True
                vmmod.ToolbarCoordinator.RefreshToolbarOnce()

                Return New CommandReplyContext(True)

            Case "ResourceReStock"
                ' Restock applies immediately with no dialog: the disposal date is cleared, the
                ' reason is set to code "U" and the status goes back to available.
                DisposedOfDate = Nothing
                DisposedOfReason = "U"
                ResourceStatus = ResourceStatusEnum.Available

                ' The lookup model holds the status as the enum's integer value; updating it and
                ' raising IconColour keeps the shown icon in step with the new status.
                LKResourceViewModel.LKResourceModel.ResourceStatus = CInt(ResourceStatus)
                RaisePropertyChanged("IconColour")

                Return New CommandReplyContext(True)

            Case "ResourceToRepair"
                ' Repairs are loaded lazily, the first time a repair command needs the collection.
                If ResourceRepairViewModelCollection Is Nothing Then
                    Await LoadRepairsAsync()
                End If
                ' The new repair record gets a fresh ID, this resource's ID and today's date as
                ' its sent date; OnSaveDialog adds it to VmList, and cancelling never reaches that
                ' step.
                Dim vmmod As New ResourceRepairViewModel(ResourceRepairViewModelCollection, False, New ResourceRepairModel() With {
       .ResourceID = ResourceID, .SentToRepair = Date.Now.Date, .ResourceRepairID = Guid.NewGuid
       }, Nothing, False)
                ' Lookups are awaited before the manager and view are built, so they are in place
                ' when the dialog binds.
                Await vmmod.LoadLookupsAsync()

                Dim lvmod As New ResourceManagerViewModel(Me, "Allocate Resource to Repair", ResourceManagerViewModel.ActionModeEnum.ResourceToRepair) With {
                    .ResourceRepairViewModel = vmmod, .Modified = True
                }
                Dim ctl = DirectCast(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).GetDialogView("ucResourceToRepair", lvmod)
                Dim dvm As New DisplayPanelViewModel() With {
                    .View = ctl, .ViewModel = lvmod
                }
                lvmod.CloseAction = AddressOf OnCloseDialog
                lvmod.SaveAction = AddressOf OnSaveDialog

                DisplayContainerViewModel.FlyinPanel = dvm
                DisplayContainerViewModel.FlyinPanelShow = True
                lvmod.ToolbarCoordinator.RefreshToolbarOnce()

                Return New CommandReplyContext(True)

            Case "ResourceFromRepair"
                If ResourceRepairViewModelCollection Is Nothing Then
                    Await LoadRepairsAsync()
                End If

                ' The first repair entry whose ItemModel is Nothing is the one being returned; if
                ' there is none, the Else branch runs instead and no dialog opens.
                Dim myrvm = ResourceRepairViewModelCollection.VmList.Where(Function(e) e.ItemModel Is Nothing).FirstOrDefault()
                If myrvm IsNot Nothing Then
                    If myrvm.ItemModel Is Nothing Then
                        Dim scr = Await myrvm.GetItemAsync(0)
                    End If
                    ' The manager starts with that repair's notes; on save the return date, cost
                    ' and notes are copied back onto the same repair entry.
                    Dim lvmod As New ResourceManagerViewModel(Me, "Return Resource from Repair", ResourceManagerViewModel.ActionModeEnum.ResourceFromRepair) With {
                    .Notes = myrvm.Notes, .ResourceRepairViewModel = myrvm
                }
                    Dim ctl = DirectCast(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).GetDialogView("ucResourceFromRepair", lvmod)
                    Dim dvm As New DisplayPanelViewModel() With {
                        .View = ctl, .ViewModel = lvmod
                    }
                    lvmod.CloseAction = AddressOf OnCloseDialog
                    lvmod.SaveAction = AddressOf OnSaveDialog

                    DisplayContainerViewModel.FlyinPanel = dvm
                    DisplayContainerViewModel.FlyinPanelShow = True
                    lvmod.ToolbarCoordinator.RefreshToolbarOnce()

                Else
                    ' With no open repair entry, the status goes straight to available, with the
                    ' same lookup and icon update as restock.
                    ResourceStatus = ResourceStatusEnum.Available
                    LKResourceViewModel.LKResourceModel.ResourceStatus = CInt(ResourceStatus)
                    RaisePropertyChanged("IconColour")
                End If

                Return New CommandReplyContext(True)

            Case "AddRecord"
                ' RefreshVisibilities runs after the base has replied, whatever the result, and
                ' that reply is returned unchanged.
                Dim scr = Await CreateObjectDialogAsync(Param)
                RefreshVisibilities()
                Return scr

            Case "TeacherLocation"
                ' Teacher and school location share the ucResourceSetLocation view; only the
                ' action mode differs, and OnSaveDialog uses it to choose between TeacherID and
                ' SchoolID.
                Dim lvmod As New ResourceManagerViewModel(Me, "Set Resource Location", ResourceManagerViewModel.ActionModeEnum.ResourceSetTeacherLocation)
                Dim ctl = DirectCast(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).GetDialogView("ucResourceSetLocation", lvmod)
                Dim dvm As New DisplayPanelViewModel() With {
                    .View = ctl, .ViewModel = lvmod
                }
                lvmod.CloseAction = AddressOf OnCloseDialog
                lvmod.SaveAction = AddressOf OnSaveDialog

                DisplayContainerViewModel.FlyinPanel = dvm
                DisplayContainerViewModel.FlyinPanelShow = True
                lvmod.ToolbarCoordinator.RefreshToolbarOnce()

                Return New CommandReplyContext(True)

            Case "SchoolLocation"
                Dim lvmod As New ResourceManagerViewModel(Me, "Set Resource Location", ResourceManagerViewModel.ActionModeEnum.ResourceSetSchoolLocation)
                Dim ctl = DirectCast(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).GetDialogView("ucResourceSetLocation", lvmod)
                Dim dvm As New DisplayPanelViewModel() With {
                    .View = ctl, .ViewModel = lvmod
                }
                lvmod.CloseAction = AddressOf OnCloseDialog
                lvmod.SaveAction = AddressOf OnSaveDialog

                DisplayContainerViewModel.FlyinPanel = dvm
                DisplayContainerViewModel.FlyinPanelShow = True
                lvmod.ToolbarCoordinator.RefreshToolbarOnce()

                Return New CommandReplyContext(True)

            Case "GridView"
                ' Flips the assignments between grid and list display; nothing else changes and no
                ' dialog opens.
                ResourceAssignmentViewModelCollection.ListAssignmentInGrid = Not (ResourceAssignmentViewModelCollection.ListAssignmentInGrid)
                Return New CommandReplyContext(True)

            Case Else
                ' On tabs 1 and 2, a command not handled above goes first to the activity list
                ' and then to the ledger list. The reply of the list that handled the command is
                ' returned.
                Select Case SelectedTabIndex
                    Case 1, 2
                        Dim scr = Await PupilActivityViewModelCollection.ProcessCommandAsync(Param)
                        If Not scr.CommandProcessed Then
                            scr = Await ContactLedgerViewModelCollection.ProcessCommandAsync(Param)
                            If scr.CommandProcessed Then
                                Return scr
                            End If
                        Else
                            Return scr
                        End If

                End Select
                ' This is reached on any tab other than 1 and 2, or on those tabs when neither
                ' list processed the command; Case Else takes every value, so the base always gets
                ' the command here.
                Select Case Param
                    Case Else
                        Dim scr = Await CreateObjectDialogAsync(Param)

                        Return scr
                End Select

        End Select

    End Function

    ''' <summary>
    ''' Cancel of a ResourceManagerViewModel dialog: the fly-in closes and the resource is unchanged.
    ''' </summary>
    Private Sub OnCloseDialog()
        ' Only hides the fly-in: this method leaves FlyinPanel as it was and copies nothing back
        ' to the record.
        DisplayContainerViewModel.FlyinPanelShow = False
    End Sub

    ''' <summary>
    ''' Save of the ResourceManagerViewModel shown in the fly-in, by its mode. Status 2 is disposed,
    ''' 1 at repair and 0 in stock (the statuses ShowToolBarTool offers the commands for).
    ''' </summary>
    Private Sub OnSaveDialog()
        ' The manager is read back from the current fly-in panel; if the panel holds another view
        ' model, TryCast gives Nothing and the method returns with the fly-in still open.
        Dim Manager = TryCast(DisplayContainerViewModel.FlyinPanel?.ViewModel, ResourceManagerViewModel)
        If Manager Is Nothing Then Return
        Select Case Manager.ActionMode
            Case ResourceManagerViewModel.ActionModeEnum.ResourceDispose
                DisposedOfDate = Manager.DisposedOfDate
                DisposedOfReason = Manager.DisposedOfReason
                ResourceStatus = ResourceStatusEnum.Disposed
            Case ResourceManagerViewModel.ActionModeEnum.ResourceToRepair
                ' This adds the repair created by the ResourceToRepair command; that command
                ' loaded ResourceRepairViewModelCollection first, so the collection is not Nothing
                ' here.
                ResourceRepairViewModelCollection.VmList.Add(Manager.ResourceRepairViewModel)
                ResourceStatus = ResourceStatusEnum.InRepair
            Case ResourceManagerViewModel.ActionModeEnum.ResourceFromRepair
                Manager.ResourceRepairViewModel.ReturnedFromRepair = Manager.ReturnedFromRepair
                Manager.ResourceRepairViewModel.CostOfRepair = Manager.CostOfRepair
                Manager.ResourceRepairViewModel.Notes = Manager.Notes
                ResourceStatus = ResourceStatusEnum.Available
            Case ResourceManagerViewModel.ActionModeEnum.ResourceSetTeacherLocation
                ' With no contact selected, the ?. operator yields Nothing, so TeacherID receives
                ' Nothing.
                TeacherID = Manager.LKContactViewModelCollection.CurrentLKModel?.ID
                SetResourceLocationType()
            Case ResourceManagerViewModel.ActionModeEnum.ResourceSetSchoolLocation
                SchoolID = Manager.LKContactViewModelCollection.CurrentLKModel?.ID
                SetResourceLocationType()
        End Select
        ' This runs for every mode, including the two location modes, which leave ResourceStatus
        ' as it was; the lookup update and the icon refresh then just repeat the current status.
        LKResourceViewModel.LKResourceModel.ResourceStatus = CInt(ResourceStatus)
        RaisePropertyChanged("IconColour")
        RefreshVisibilities()
        ' The fly-in is hidden last, after the record and its visibilities have been updated.
        DisplayContainerViewModel.FlyinPanelShow = False
    End Sub

    ''' <summary>
    ''' A command that no case or tab of this card took goes on to the record card base, whose
    ''' reply tells the toolbar whether it was processed.
    ''' </summary>
    Private Async Function CreateObjectDialogAsync(Param As Object) As Task(Of CommandReplyContext)
        Return Await MyBase.ProcessCommandAsync(CStr(Param))
    End Function

End Class
