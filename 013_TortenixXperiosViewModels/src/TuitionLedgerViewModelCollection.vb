' Opens a change-venue dialog for the selected list item in the display container's fly-in panel,
' exposes a task view model with change notification, and flips the sign of eleven amount fields
' on an adjustment view model. Showing and hiding the dialog both go through the same
' DisplayContainerViewModel: the dialog's close action clears the flag that ChangeVenue sets.
Imports Tortenix.Xperios.ClassLibrary
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Utilities

Partial Public Class PupilActivityViewModelCollection
    Inherits ListBaseViewModelCollection(Of IPupilActivityViewModel)
    Implements IPupilActivityViewModelCollection
    Implements IActivityClientViewModel
    Implements IExcelViewModel



    Private Sub ChangeVenue()


        ' CType throws if the current item is another type, and passes Nothing through as Nothing.
        Dim l_ChangeVenuePanelVM As New ChangeVenueViewModel(Me.RootViewModel, Me.ParentViewModel) With {
  .DialogName = "Change Venue",
  .TuitionApplicantViewModel = CType(Me.CurrentListViewModel, TuitionApplicantViewModel)
}


        Dim l_View As Object

        l_View = CType(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).GetDialogView("ucChangeVenue", l_ChangeVenuePanelVM)

        Dim l_AddParticipantButtonPanel As New DisplayPanelViewModel With {
                .View = l_View,
                .ViewModel = l_ChangeVenuePanelVM
      }

        ' Closing only hides the fly-in; the panel stays assigned until something replaces it.
        l_ChangeVenuePanelVM.CloseAction = Sub()
                                               Me.DisplayContainerViewModel.FlyinPanelShow = False
                                           End Sub

        ' The panel is assigned before the show flag is set, so the fly-in opens on this dialog
        ' rather than on the previous one.
        Me.DisplayContainerViewModel.FlyinPanel = l_AddParticipantButtonPanel

        Me.DisplayContainerViewModel.FlyinPanelShow = True

        l_ChangeVenuePanelVM.ToolbarCoordinator.RefreshToolbarInline()


    End Sub


    Public Property CommonTaskViewModel As TaskViewModel
        Get
            Return m_CommonTaskViewModel
        End Get
        Set(value As TaskViewModel)
            ' The notification is raised only when ChangePropertyValue returns True.
            If ChangePropertyValue(m_CommonTaskViewModel, value, "") Then
                RaisePropertyChanged("CommonTaskViewModel")
            End If
        End Set
    End Property


    Protected Friend Sub NegateValues(DLAdjustmentViewModel As DLAdjustmentViewModel)

        ' Each amount is negated in place, so 120.50 becomes -120.50 and zero stays zero; calling
        ' this twice restores the original values.
        DLAdjustmentViewModel.Cost = Decimal.Negate(DLAdjustmentViewModel.Cost)
        DLAdjustmentViewModel.SubsidyAmt = Decimal.Negate(DLAdjustmentViewModel.SubsidyAmt)
        DLAdjustmentViewModel.Bursary1Amt = Decimal.Negate(DLAdjustmentViewModel.Bursary1Amt)
        DLAdjustmentViewModel.Bursary2Amt = Decimal.Negate(DLAdjustmentViewModel.Bursary2Amt)
        DLAdjustmentViewModel.RemissionAmt = Decimal.Negate(DLAdjustmentViewModel.RemissionAmt)
        DLAdjustmentViewModel.DiscountCodeAmt = Decimal.Negate(DLAdjustmentViewModel.DiscountCodeAmt)
        DLAdjustmentViewModel.SiblingDiscount = Decimal.Negate(DLAdjustmentViewModel.SiblingDiscount)
        DLAdjustmentViewModel.MultiDiscount = Decimal.Negate(DLAdjustmentViewModel.MultiDiscount)
        DLAdjustmentViewModel.Discount = Decimal.Negate(DLAdjustmentViewModel.Discount)
        DLAdjustmentViewModel.GoodsValue = Decimal.Negate(DLAdjustmentViewModel.GoodsValue)
        DLAdjustmentViewModel.VATValue = Decimal.Negate(DLAdjustmentViewModel.VATValue)

    End Sub


End Class
