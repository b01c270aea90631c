' Holds the list of SelectJobManifest view models and loads it from the server. GetItemsAsync asks
' the ConfigurationProxy for the job manifest selection, and LoadListAsync rebuilds VmList from a
' successful reply before moving to the first record. Each item's constructor adds the item to
' VmList. RefreshModifiedItem is overridden with an empty body, so a refresh request for a single
' ID does nothing in this collection.
Imports Tortenix.Core
Imports Tortenix.Core.DataModel
Imports Tortenix.Core.DataProxy
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models

Public Class Configuration_SelectJobManifestViewModelCollection
    Inherits ListBaseViewModelCollection(Of Configuration_SelectJobManifestViewModel)
    Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ParentContainerViewModel As IContainerViewModel)
        MyBase.New()

    
        ' Container-only form clears the updateable and parent view models and marks this as not a
        ' dependency view model.
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        Me.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel


        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub
    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing)
        MyBase.New()
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
    
        ' An omitted ParentViewModel falls back to the updateable parent.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel


        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub


    Public Overloads Function Add(Configuration_SelectJobManifestModel As Configuration_SelectJobManifestModel) As Configuration_SelectJobManifestViewModel
        ' Construction with Attach True already places the item in VmList; the model is attached
        ' afterwards.
        Dim model As New Configuration_SelectJobManifestViewModel(Me, True)
        model.ItemModel = Configuration_SelectJobManifestModel
        Return model
    End Function

    ''' <summary>
    ''' Deliberately empty, so no single item is reloaded when its ID is reported as modified.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
    End Sub

    Public Async Function GetItemsAsync() As Task(Of ServerModelListReplyContext(Of Configuration_SelectJobManifestModel))
        Dim dataProxy As New Tortenix.Xperios.DataProxy.ConfigurationProxy(UseMaster, False)
        Dim reply = Await dataProxy.SelectJobManifestAsync
        Await LoadListAsync(reply)

        ' Returned so the caller can inspect Success or ModelList after the list has been loaded.
        Return reply
    End Function

    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of Configuration_SelectJobManifestModel)) As Task
        If ServerReply.Success Then
            ' Cleared only when the server call succeeded; each constructed item re-adds itself,
            ' and InitialiseDataloadAsync runs after its model is set.
            VmList.Clear()
            For Each item In ServerReply.ModelList
                Dim model As New Configuration_SelectJobManifestViewModel(Me, True) With {.ItemModel = item}
                Await model.InitialiseDataloadAsync()
            Next
            RaisePropertyChanged("vmList")
        End If
        ' Always executed, even after a failed reply, selecting the first record of whatever list
        ' remains.
        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)
    End Function
End Class
