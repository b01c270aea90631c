' Sets up a resource-type item view model. When asked, it registers the item in its parent
' collection's list. It also supplies an empty lookup view model that the property getters fall
' back on when no item model is loaded.
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class ResourceTypeViewModel
    Inherits ListModifyItemBaseViewModel

    Public Sub New(ParentCollection As ResourceTypeViewModelCollection, Attach As Boolean)
        MyBase.New()
        Me.ParentCollection = ParentCollection
        Me.Attached = Attach
        ' ParentCollection must already be assigned here because attaching dereferences it.
        If Attach Then Me.ParentCollection.vmList.Add(Me)
        ViewModelInitialisation()
    End Sub

    Private Sub ViewModelInitialisation()
        Me.SelectedTabIndex = 0
        ItemTypeDsc = "ResourceTypes"
        If Bootstrapper.isDesignMode = False Then DefineMenuToolBar()
    End Sub

    Protected Overrides Sub LoadLinkedTables()
    End Sub

    Protected Overrides Sub InitLookupViewModel()
        Dim mdl = New LKResourceTypeViewModel With {.LKResourceTypeModel = New Tortenix.Models.LKResourceTypeModel}
        LKViewModel = mdl
    End Sub

End Class
