' Loads invoice breakdown models into this collection as view models. Each constructor records the
' parent links and then calls InitialiseViewModel. LoadListAsync empties VmList, initialises one
' view model per model in order, then signals the change and moves to the first record.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels

''' <summary>
''' A collection of DLInvoice_SelectInvoiceBreakdownByTransID_TransTypeViewModels.
''' </summary>
Public Class DLInvoice_SelectInvoiceBreakdownByTransID_TransTypeViewModelCollection
    Inherits ListBaseViewModelCollection(Of DLInvoice_SelectInvoiceBreakdownByTransID_TransTypeViewModel)
#Region "Constructors"
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Used when only a container is known, so the updateable and parent links are cleared and the
    ''' collection is not marked as a dependency.
    ''' </summary>
    Public Sub New(ParentContainerViewModel As IContainerViewModel)
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        Me.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
    End Sub

    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing)
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' ParentViewModel falls back to ParentUpdateableViewModel when omitted, so passing only A
        ' and a container gives ParentViewModel = A.
        Me.ParentViewModel = If(ParentViewModel Is Nothing, ParentUpdateableViewModel, ParentViewModel)
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
    End Sub

#End Region
#Region "Methods: Protected Internal"
    Protected Friend Async Function LoadListAsync(ModelList As List(Of Tortenix.Xperios.Models.DLInvoice_SelectInvoiceBreakdownByTransID_TransTypeModel)) As Task
        ' Clearing first means a reload starts from empty; an empty ModelList still reaches the
        ' notification and refresh below.
        VmList.Clear()

        For Each model In ModelList
            ' Each initialisation is awaited before the next starts, so items load one at a time
            ' in list order.
            Await (New DLInvoice_SelectInvoiceBreakdownByTransID_TransTypeViewModel(Me, True) With {.ItemModel = model}).InitialiseDataloadAsync()
        Next

        ' Raised once after the loop, not once per item.
        RaisePropertyChanged("VmList")
        RefreshCollectionList(SetCurrentRecordEnum.SetToFirstRecord)
    End Function
#End Region
End Class 'DLInvoice_SelectInvoiceBreakdownByTransID_TransTypeViewModelCollection
