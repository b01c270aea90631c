Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels

' Lines of another version moved out of HireViewModel.9.3.vb (out of the build, see the vbproj)
Partial Public Class HireViewModel

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim HireProxy As New HireProxy
        ' ItemModel is passed to the proxy as IHireModel.
        Dim EditModel As IHireModel = ItemModel
        Return Await HireProxy.SaveHireAsync(EditModel)
    End Function

    ''' <summary>
    ''' The caller supplies the proxy, so several lookup updates can share one HireProxy.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(HireProxy As HireProxy) As Task
        Dim EditModel As IHireModel = ItemModel
        Await HireProxy.UpdateHireLK(EditModel)
    End Function

    Public Sub New(ParentCollection As HireViewModelCollection,
                                  Attach As Boolean,
                                  ItemModel As IBaseModel,
                                  Optional LKViewModel As ILKBaseViewModel = Nothing,
                                  Optional ComplexViewModel As Boolean = True)
        MyBase.New()
        ' ParentListCollection must be set before the Attach branch below, which adds this
        ' item to ParentCollection.VmList.
        Me.ParentListCollection = ParentCollection

        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        If Attach = True Then
            ' Once attached, property setters also flag ParentCollection.Modified.
            Me.ParentCollection.VmList.Add(Me)
        End If
        ItemTypeDsc = "Hires"
        ' The assignment collection is created before InitialiseViewModel runs, so it exists
        ' by then.
        HireAssignmentViewModelCollection = New HireAssignmentViewModelCollection(ParentUpdateableViewModel, ParentContainerViewModel, Me, True)
        InitialiseViewModel()
    End Sub

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' The collection is created here only if it was cleared after construction.
        If HireAssignmentViewModelCollection Is Nothing Then
            HireAssignmentViewModelCollection = New HireAssignmentViewModelCollection(Me.ParentUpdateableViewModel, ParentContainerViewModel, Me)
        End If
        ' An empty ServerReplyContext is returned when the assignments are already loaded.
        Dim ReplyContext = New ServerReplyContext
        If M_HireAssignmentCollectionLoaded = False Then
            ' ItemModel must be loaded at this point, because its HireAssignmentCollection is
            ' read.
            ReplyContext = Await HireAssignmentViewModelCollection.LoadDataAsync(ItemModel.HireAssignmentCollection)
        End If
        Return ReplyContext
    End Function

End Class
