' Builds a tuition-applicant view model around a data model, wiring it to its parent collection
' and lookup view model before initialisation runs.
Imports Tortenix.Core
Imports Tortenix.Core.ServerClientCommon
Imports Tortenix.Core.UserMessages
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class TuitionApplicantViewModel


    Public Sub New(ParentCollection As TuitionApplicantsCollection, Attach As Boolean, ItemModel As IBaseModel,
                Optional LKViewModel As ILKBaseViewModel = Nothing,
                Optional ComplexViewModel As Boolean = True)
        MyBase.New()
        MyBase.ParentListCollection = ParentCollection
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel

        ' Only attached instances join the parent's VmList. Attachment also decides whether later
        ' lookup edits flag the collection or this item as modified.
        If Attach Then Me.ParentCollection.VmList.Add(Me)
        Me.ItemTypeDsc = "TuitionApplicants"

        ' Runs last, so initialisation sees the model, collection, lookup and ItemTypeDsc already
        ' set.
        InitialiseViewModel()
    End Sub







End Class
