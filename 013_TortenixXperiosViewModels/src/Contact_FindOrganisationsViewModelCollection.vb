Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' Holds the result rows of an organisation search. Each item adds itself to VmList when
''' constructed with Attach set to True.
''' </summary>
Public Class Contact_FindOrganisationsViewModelCollection
    Inherits ListBaseViewModelCollection(Of Contact_FindOrganisationsViewModel)

    Public Sub New()
        MyBase.New()
    End Sub


#Region "Life Events"

    ''' <summary>
    ''' Can be used as a Container or Updateable View Model
    ''' </summary>
    ''' <param name="ParentContainerViewModel"></param>
    Public Sub New(ParentContainerViewModel As IContainerViewModel)
        MyBase.New()
        'When only a container assigned there are no parents
        Me.ParentUpdateableViewModel = Nothing
        ' With only a container there are no parents, so each item's ParentUpdateableViewModel
        ' returns Nothing.
        Me.ParentViewModel = Nothing
        Me.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    ''' <summary>
    ''' These have to be used as a CHILD View only and include the Parent Updateable and Container View
    ''' </summary>
    ''' <param name="ParentUpdateableViewModel"></param>
    ''' <param name="ParentContainerViewModel"></param>
    ''' <param name="ParentViewModel"></param>
    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)
        'Constructor used to specify a parent UpdateableBaseViewModel()
        MyBase.New()

        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' Without a separate ParentViewModel, the updateable parent also serves as the parent view
        ' model.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If

        Me.ParentContainerViewModel = ParentContainerViewModel

        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

#End Region 'Life Events

#Region "Methods"

    ''' <summary>
    ''' The Add() method uses the 'Attach' option to add the new ViewModel to the ViewModelCollection's VmList list.
    ''' </summary>
    ''' <param name="Contact_FindOrganisationsModel">The model to be added</param>
    ''' <returns>The ViewModel for that model</returns>
    Public Function Add(ByVal Contact_FindOrganisationsModel As Contact_FindOrganisationsModel) As Contact_FindOrganisationsViewModel
        'Create the new View Model (Item View Model)
        Dim vm As New Contact_FindOrganisationsViewModel(Me, True)
        ' The constructor has already attached vm to VmList, so only the model is set here.
        ' InitialiseDataloadAsync is not called, unlike for rows loaded from the server.
        vm.ItemModel = Contact_FindOrganisationsModel
        Return vm
    End Function


    Public Async Function GetItemsAsync(ContactName As String, Town As String, BusinessType As Guid, Longitude As Single, Latitude As Single, RadiusInKm As Single) As Task(Of ServerModelListReplyContext(Of Contact_FindOrganisationsModel))
        ' The reply is returned even when it failed, so the caller can check Success.
        Dim ServerReply = Await (New ContactProxy(UseMaster, False)).FindOrganisationsAsync(ContactName, Town, BusinessType, Longitude, Latitude, RadiusInKm)

        Await LoadListAsync(ServerReply)

        Return ServerReply
    End Function

    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of Contact_FindOrganisationsModel)) As Task
        Try
            'Only proceed is successful
            If ServerReply.Success Then
                ' The list is cleared only on success, so a failed search keeps the previous
                ' results.
                Me.VmList.Clear()
                For Each item In ServerReply.ModelList
                    ' The constructor attaches each item, so no Add call is needed. Items are
                    ' initialised one at a time, in server order.
                    Await (New Contact_FindOrganisationsViewModel(Me, True) With {.ItemModel = item}).InitialiseDataloadAsync()
                Next
                RaisePropertyChanged("vmList")
            End If
            ' The refresh runs whether or not the search succeeded.
            Me.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.SpecificRecord)
        Catch ex As Exception

            Throw
        End Try
    End Function

#End Region 'Methods

End Class
