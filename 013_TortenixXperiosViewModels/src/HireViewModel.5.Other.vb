Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports System.ComponentModel
Imports System.Threading
Imports Tortenix.Xperios.Core

' Lines of another version moved out of HireViewModel.5.vb (out of the build, see the vbproj)
Partial Public Class HireViewModel

    ''' <summary>
    ''' ParentCollection?. leaves ParentViewModel as Nothing when no collection is passed.
    ''' InitialiseViewModel runs last, after the parent, item model, lookup and attach state are
    ''' all assigned.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As HireListViewModelCollection, ByVal Attach As Boolean, ByVal ItemModel As IBaseModel, ByVal Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)
        MyBase.New()
        Me.ParentListCollection = ParentCollection
        Me.ParentViewModel = ParentCollection?.ParentViewModel
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        ' Attaching adds this view model to the collection's list. Only attached view models
        ' flag the collection as modified when a property is set.
        If Attach Then
            Me.ParentCollection.VmList.Add(Me)
        End If
        ItemTypeDsc = "Hires"

        InitialiseViewModel()
    End Sub

End Class
