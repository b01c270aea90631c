' Opens a contact activity as a new, selected panel: the given item is wrapped in a fresh
' ContactActivityItemViewModel, the resolved IViewLoader supplies the "ucContactActivity" view
' bound to it, and the view and view model are added together as one panel. The close action is
' set before the toolbar is defined, and it selects the first panel and then removes this one.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Public Class ContactActivityManager
    Public Sub DisplayActivityInPanel(DisplayPanelCollectionViewModel As Tortenix.Core.ViewModels.DisplayPanelCollectionViewModel, LKContactActivityItemViewModel As LKContactActivityItemViewModel)
        Dim mContactActivityViewModel = New ContactActivityItemViewModel(Nothing, False)
        mContactActivityViewModel.LKViewModel = LKContactActivityItemViewModel

        Dim mContactActivityView As Object = CType(Tortenix.Core.ViewModels.Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).GetDialogView("ucContactActivity", mContactActivityViewModel)
        Dim mContactActivityPanel As New Tortenix.Core.ViewModels.DisplayPanelViewModel() With {.View = mContactActivityView, .ViewModel = mContactActivityViewModel}

        mContactActivityViewModel.CloseAction = Sub()
                                                    DisplayPanelCollectionViewModel.SelectedPanel = 0
                                                    DisplayPanelCollectionViewModel.DisplayPanels.Remove(mContactActivityPanel)
                                                End Sub
        mContactActivityViewModel.DefineMenuToolBar()

        DisplayPanelCollectionViewModel.DisplayPanels.Add(mContactActivityPanel)
        ' Count − 1 is the index of the panel just added, so with two panels already open the new
        ' one at index 2 is selected.
        DisplayPanelCollectionViewModel.SelectedPanel = DisplayPanelCollectionViewModel.DisplayPanels.Count - 1
    End Sub

End Class
