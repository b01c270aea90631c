Imports System.Collections.ObjectModel
Imports System.Linq
Imports Tortenix.Core
Imports Tortenix.Core.DataInterface
Imports Tortenix.Core.Shared
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

''' <summary>
'''     Classed to handle the collection of AuditionApplicant_SelectByContactViewModel object
'''     instances
''' </summary>
Public Class AuditionApplicant_SelectByContactViewModelCollection
    Inherits ListBaseViewModelCollection(Of AuditionApplicant_SelectByContactViewModel)

#Region "NEW "

    ''' <summary>
    '''     Constructor
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    '''     Constructor specifying no parents
    ''' </summary>
    ''' <param name="ParentContainerViewModel"></param>
    Public Sub New(ParentContainerViewModel As IContainerViewModel)
        ' This constructor leaves both parent view models empty and marks the collection as not a
        ' dependency.
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        Me.IsDependancyViewModel = False
        MyBase.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    ''' <summary>
    '''     Constructor specifying an updateable primary parent and an optional
    '''     ParentViewModel. If ParentUpdateableViewModel is not the primary parent, then
    '''     ParentViewModel specifies the immediate parent
    ''' </summary>
    ''' <param name="ParentUpdateableViewModel"></param>
    ''' <param name="ParentContainerViewModel"></param>
    ''' <param name="ParentViewModel"></param>
    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel,
                   ParentContainerViewModel As IContainerViewModel,
                   Optional ParentViewModel As IUpdateableViewModel = Nothing)
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' When no immediate parent is given, the updateable parent also serves as the immediate
        ' parent.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If

        MyBase.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    ''' <summary>
    '''     Add a new AuditionApplicant_SelectByContactViewModel item to the collection
    ''' </summary>
    ''' <param name="AuditionApplicant_SelectByContactModel">The model containing the data</param>
    ''' <returns>The view model</returns>
    Public Overloads Function Add(
        AuditionApplicant_SelectByContactModel As AuditionApplicant_SelectByContactModel) _
        As AuditionApplicant_SelectByContactViewModel
        ' The constructor runs InitialiseViewModel and adds the item to the list before the With
        ' block assigns ItemModel. Code in the constructor therefore runs with no model.
        Return New AuditionApplicant_SelectByContactViewModel(Me, True) With {.ItemModel = AuditionApplicant_SelectByContactModel}
    End Function

    ''' <summary>
    '''     Returns a AuditionApplicant_SelectByContactViewModel collection wrapper context containing
    '''     the ServerModel representing vmList
    ''' </summary>
    ''' <returns></returns>
    Public Overloads Async Function GetItemsAsync(SignedInContactID As Guid, Debtor As Guid) _
        As Task(Of ServerModelListReplyContext(Of AuditionApplicant_SelectByContactModel))

        Dim ServerReply As ServerModelListReplyContext(Of AuditionApplicant_SelectByContactModel) = Nothing

        ServerReply = Await New AuditionApplicantProxy(UseMaster, False) _
            .SelectByContactAsync(SignedInContactID, Debtor)

        Await LoadListAsync(ServerReply)

        ' The reply is returned even when it failed, so the caller can inspect Success.
        Return ServerReply

    End Function

    ''' <summary>
    '''     Loads AuditionApplicants into the collection
    ''' </summary>
    ''' <param name="ServerReply">Server response containing items</param>
    ''' <returns></returns>
    Private Async Function LoadListAsync(
        ServerReply As ServerModelListReplyContext(Of AuditionApplicant_SelectByContactModel)) _
        As Task

        ' On an unsuccessful reply, the existing items are kept unchanged.
        If (ServerReply.Success = True) Then
            ' Each new view model adds itself to vmList, so the list is cleared first. Otherwise
            ' reloading would append duplicates.
            vmList.Clear()

            For Each ItemModel As AuditionApplicant_SelectByContactModel In ServerReply.ModelList

                ' Items are created and initialised one at a time, in server order. Each
                ' initialisation is awaited before the next item is built.
                Await New AuditionApplicant_SelectByContactViewModel(Me, True) _
                    With {.ItemModel = ItemModel}.InitialiseDataloadAsync()

            Next

            ' A single notification is raised after all items are loaded, not one per item. An
            ' empty ModelList leaves an empty, notified list.
            MyBase.RaisePropertyChanged("vmList")

        End If

        ' Runs whether or not the reply succeeded, and moves the current record to the first item.
        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)

    End Function

#End Region

End Class
