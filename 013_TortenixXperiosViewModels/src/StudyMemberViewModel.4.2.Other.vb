Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class StudyMemberViewModel
    Public Sub New(ParentCollection As IStudyMemberViewModelCollection , Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = True) 
        m_UseAs = UseAsEnum.StudyMemberEntry
        MyBase.ParentListCollection = ParentCollection
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel

        ' The item joins the parent's list before InitialiseViewModel runs, so the list can
        ' already hold it while it is still being set up.
        If Attach Then Me.ParentCollection.VmList.Add(Me)
        ItemTypeDsc = "StudyMembers"

        ' Initialisation runs last, after the model, lookup, attach flag and complexity flag have
        ' all been assigned.
        InitialiseViewModel()

    End Sub

End Class
