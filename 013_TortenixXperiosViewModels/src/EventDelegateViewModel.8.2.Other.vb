Imports System.Net.Http.Json
Imports System
Imports System.Threading.Tasks
Imports Newtonsoft.Json
Imports System.Net.Http
Imports System.ComponentModel
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class EventDelegateViewModel
    ''' <summary>
    ''' All state is assigned before the attach and before InitialiseViewModel, so both see the
    ''' item model, lookup and attach flag.
    ''' </summary>
    Sub New(ParentCollection As EventDelegateViewModelList, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = True)
        Me.ParentListCollection = ParentCollection
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        ' Attaching registers this item in the parent collection's list. Later edits then flag
        ' that collection as modified.
        If Attach Then Me.ParentCollection.VmList.Add(Me)
        Me.ItemTypeDsc = "EventDelegates"
        InitialiseViewModel()
    End Sub

End Class
