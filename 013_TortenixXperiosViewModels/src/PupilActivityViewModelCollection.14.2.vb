' Opens fly-in dialogs for processing a group member, a tuition applicant or a hire from this
' pupil activity collection. Each method follows the same steps. It loads the item and builds a
' process view model for it. It then calls that view model's Define method for the requested mode.
' Only when Define returns True does it resolve a named dialog view, pair the view with the view
' model in a DisplayPanelViewModel and show it in the container's fly-in panel. Close is bound to
' the item's RejectChanges and Save to one of this collection's Accept methods, so the dialog's
' outcome comes back here.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.ViewModels.TortenixCoreEnums

Partial Public Class PupilActivityViewModelCollection
    Inherits ListBaseViewModelCollection(Of IPupilActivityViewModel)
    Implements IPupilActivityViewModelCollection
    Implements IActivityClientViewModel
    Implements IExcelViewModel

#Region "Methods"
    ''' <summary>
    ''' Opens the group member dialog for Offer, CreateInvoice or Create. Any other mode leaves Defined
    ''' False and shows nothing, yet the result is always True.
    ''' </summary>
    Public Async Function ProcessGroupMemberAsync(GroupMemberViewModel As GroupMemberViewModel, ProcessAs As ProcessPupilActivityViewModel.ProcessAsEnum) As Task(Of Boolean)
        ' The toolbar scope stays open across every await in this method and is disposed only
        ' after the panel is shown.
        Using TABScope = Me.ToolbarCoordinator.BeginScope
            Dim ViewModel As New ProcessGroupMemberViewModel(Me.RootViewModel, Me.ParentViewModel)
            Dim Defined As Boolean
            Dim View As Object = Nothing
            If ProcessAs = ProcessPupilActivityViewModel.ProcessAsEnum.Offer Then
                ' The member is loaded before Define so the dialog view model works from complete
                ' data; the server reply is not inspected.
                Dim ServerReply = Await GroupMemberViewModel.EnsureItemLoadedAsync

                Defined = Await ViewModel.DefineForGroupAcceptanceOrOfferAsync(GroupMemberViewModel)
                View = Bootstrapper.Resolve(Of IViewLoader).GetDialogView("ucAcceptGroupMember", ViewModel)
            ElseIf ProcessAs = ProcessPupilActivityViewModel.ProcessAsEnum.CreateInvoice Then
                Dim ServerReply = Await GroupMemberViewModel.EnsureItemLoadedAsync

                Defined = Await ViewModel.DefineForCreateInvoiceAsync(GroupMemberViewModel)

                View = Bootstrapper.Resolve(Of IViewLoader).GetDialogView("ucAcceptGroupMember", ViewModel)
            ElseIf ProcessAs = ProcessPupilActivityViewModel.ProcessAsEnum.Create Then
                Dim GroupViewModel As GroupViewModel = Nothing
                Dim GroupID As Guid? = Nothing
                Dim PupilID As Guid? = Nothing
                ' Only the first matching parent kind supplies context and the other two values
                ' stay Nothing. If no kind matches, all three reach DefineForAddGroupMemberAsync
                ' as Nothing.
                If Me.ParentViewModelIsGroup = True Then
                    GroupViewModel = CType(Me.RootViewModel, GroupViewModel)
                ElseIf Me.ParentViewModelIsDebtor = True Then
                    ' For a debtor parent, the debtor view model's Debtor value is what gets
                    ' passed in the GroupID argument.
                    GroupID = CType(Me.RootViewModel, DebtorViewModel).Debtor
                ElseIf Me.ParentViewModelIsPupil = True Then
                    PupilID = CType(Me.RootViewModel, PupilViewModel).PupilID
                End If

                Defined = Await ViewModel.DefineForAddGroupMemberAsync(Me, GroupID, PupilID, GroupViewModel)

                View = Bootstrapper.Resolve(Of IViewLoader).GetDialogView("ucGroupMemberAdd", ViewModel)
                ' In Create mode the argument is replaced by the member the dialog view model
                ' produced. The close action, modes and Modified flag below therefore apply to
                ' that new member.
                GroupMemberViewModel = ViewModel.GroupMemberViewModel
            End If

            If Defined = True Then
                Dim DialogViewModel As New DisplayPanelViewModel With {
                .View = View,
                .ViewModel = ViewModel
                }

                ' Close discards pending edits on the member, and Save goes to
                ' AcceptNewGroupMember on this collection. Both are bound before the panel is made
                ' visible.
                ViewModel.CloseAction = AddressOf GroupMemberViewModel.RejectChanges
                ViewModel.SaveAction = AddressOf AcceptNewGroupMember
                ' The method does not wait for the dialog to close, so the returned True does not
                ' reflect whether the user later saves or cancels.
                Me.DisplayContainerViewModel.FlyinPanel = DialogViewModel
                Me.DisplayContainerViewModel.FlyinPanelShow = True

                GroupMemberViewModel.ViewMode = ViewModeEnum.EditMode
                GroupMemberViewModel.DisplayMode = IPupilActivityViewModel.DisplayModeEnum.OfferMode
                GroupMemberViewModel.Modified = True

                ' An empty property name signals that every property changed, so bindings re-read
                ' all values after the mode changes.
                GroupMemberViewModel.RaisePropertyChanged("")

                ' The toolbar is refreshed last so it sees the edit mode and Modified state set
                ' above.
                ViewModel.ToolbarCoordinator.RefreshToolbarInline()

            End If
        End Using
        Return True
    End Function

    ''' <summary>
    ''' Only CreateInvoice is handled; other modes leave Defined False, show no dialog and still return
    ''' True.
    ''' </summary>
    Public Async Function ProcessTuitionApplicantAsync(TuitionApplicantViewModel As TuitionApplicantViewModel, ProcessAs As ProcessPupilActivityViewModel.ProcessAsEnum) As Task(Of Boolean)
        Dim ServerReply = Await TuitionApplicantViewModel.EnsureItemLoadedAsync
        Dim ViewModel As New ProcessPupilTuitionActivityViewModel(Me.RootViewModel, Me.ParentViewModel)
        Dim Defined As Boolean
        If ProcessAs = ProcessPupilActivityViewModel.ProcessAsEnum.CreateInvoice Then
            ServerReply = Await TuitionApplicantViewModel.EnsureItemLoadedAsync
            Dim VenueContactID_ContactName As String

            ' The venue contact name depends on the activity plan lookup, so the lookup is loaded
            ' before the property is read and passed to Define.
            Await TuitionApplicantViewModel.EnsureActivityPlan_ActivityPlanLKLoadedAsync
            VenueContactID_ContactName = TuitionApplicantViewModel.VenueContactID_ContactName
            Defined = Await ViewModel.DefineForCreateInvoiceAsync(VenueContactID_ContactName, TuitionApplicantViewModel)
        End If

        ' Defined can only be True here if CreateInvoice was requested and its Define call
        ' succeeded.
        If Defined = True Then
            Dim View = Bootstrapper.Resolve(Of IViewLoader).GetDialogView("ucProcessTuitionApplicant", ViewModel)
            Dim DialogViewModel As New DisplayPanelViewModel With {
            .View = View,
            .ViewModel = ViewModel
            }

            ViewModel.CloseAction = AddressOf TuitionApplicantViewModel.RejectChanges
            ViewModel.SaveAction = AddressOf AcceptNewTuitionActivity
            Me.DisplayContainerViewModel.FlyinPanel = DialogViewModel
            Me.DisplayContainerViewModel.FlyinPanelShow = True

            TuitionApplicantViewModel.ViewMode = ViewModeEnum.EditMode
            TuitionApplicantViewModel.DisplayMode = IPupilActivityViewModel.DisplayModeEnum.OfferMode
            TuitionApplicantViewModel.Modified = True

            ViewModel.ToolbarCoordinator.RefreshToolbarInline()

        End If

        Return True

    End Function

    Public Async Function ProcessHireAsync(HireViewModel As HireViewModel, ProcessAs As ProcessPupilActivityViewModel.ProcessAsEnum, Optional TuitionApplicantViewModel As TuitionApplicantViewModel = Nothing) As Task(Of Boolean)
        ' This guard runs before any server call. With zero available rates the user gets a
        ' message and False comes back without loading anything.
        If HireViewModel.AvailableActivityRateLK.Count < 1 Then
            BaseViewModel.DisplayMessage("Process Hire", "You require at least one valid Activity Rate defined in order to process a Hire")
            Return False
        End If

        Dim ServerReply = Await HireViewModel.EnsureItemLoadedAsync
        ServerReply = Await HireViewModel.LoadAssignmentsAsync
        Dim ViewModel As New ProcessHireActivityViewModel(Me.RootViewModel, Me.ParentViewModel)
        Dim [Continue] As Boolean
        If ProcessAs = ProcessPupilActivityViewModel.ProcessAsEnum.Create Then
            ' DirectCast throws InvalidCastException if the root view model is not a
            ' ContactViewModel; the contact category steers how the new hire is defined.
            [Continue] = Await ViewModel.DefineForAddHireAsync(HireViewModel, Me, DirectCast(Me.RootViewModel, ContactViewModel).ContactCategory.Value)
        ElseIf ProcessAs = ProcessPupilActivityViewModel.ProcessAsEnum.Offer Then
            Dim AssociateServerReply As ServerReplyContext
            ServerReply = Await HireViewModel.EnsureItemLoadedAsync
            AssociateServerReply = ServerReply
            ' In Offer mode a failed reload shows the error context and returns False before any
            ' dialog is defined.
            If AssociateServerReply.Success = False Then
                BaseViewModel.DisplayErrorMessage("LoadAsync Hire", AssociateServerReply.ErrorContext)
                Return False
            End If

            ServerReply = Await HireViewModel.LoadAssignmentsAsync

            [Continue] = Await ViewModel.DefineForOfferAsync(HireViewModel, Me)

        ElseIf ProcessAs = ProcessPupilActivityViewModel.ProcessAsEnum.CreateInvoice Then
            ' CreateInvoice relies on the load and assignment calls already made at the top of the
            ' method.
            [Continue] = Await ViewModel.DefineForCreateInvoiceAsync(HireViewModel)

        End If

        ' If the mode is none of the three handled ones, Continue stays False, no dialog appears,
        ' and True is still returned.
        If [Continue] = True Then
            Dim View As Object

            ' Create gets the add view, while Offer and CreateInvoice share the amend view over
            ' the same view model.
            If ProcessAs = ProcessPupilActivityViewModel.ProcessAsEnum.Create Then
                View = Bootstrapper.Resolve(Of IViewLoader).GetDialogView("ucHireAdd", ViewModel)
            Else
                View = Bootstrapper.Resolve(Of IViewLoader).GetDialogView("ucHireAmend", ViewModel)
            End If
            Dim DialogViewModel As New DisplayPanelViewModel With {
            .View = View,
            .ViewModel = ViewModel
            }

            ViewModel.CloseAction = AddressOf HireViewModel.RejectChanges
            ' Saving goes through AcceptNewFromHire on this collection, and closing rolls back the
            ' hire's pending changes.
            ViewModel.SaveAction = AddressOf AcceptNewFromHire
            Me.DisplayContainerViewModel.FlyinPanel = DialogViewModel
            Me.DisplayContainerViewModel.FlyinPanelShow = True

            HireViewModel.ViewMode = ViewModeEnum.EditMode
            HireViewModel.DisplayMode = IPupilActivityViewModel.DisplayModeEnum.OfferMode
            HireViewModel.Modified = True

            ViewModel.ToolbarCoordinator.RefreshToolbarInline()

        End If

        Return True
    End Function
#End Region

End Class
