Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Public Class ConsultationEventSession_SelectSummaryByDebtorViewModelCollection
    Inherits ListBaseViewModelCollection(Of ConsultationEventSession_SelectSummaryByDebtorViewModel)

    ''' <summary> Parameterless constructor for runtime instantiation. </summary>
    Public Sub New()
    End Sub

    ''' <summary> 
    ''' Creates a new instance of the <see cref="ConsultationEventSession_SelectSummaryByDebtorViewModelCollection"/> class.
    ''' </summary>
    Public Sub New(ParentContainerViewModel As IContainerViewModel)
        ' No ancestor view models are set here, so lookups can only go through the container
        ' parent.
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        Me.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    ''' <summary> 
    ''' Creates a new instance of the <see cref="ConsultationEventSession_SelectSummaryByDebtorViewModelCollection"/> class.
    ''' </summary>
    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing)
        ' Store any supplied parent view models in the Parent members of the base class.The parent members are used a traverse-ancestors when
        ' searching for data tables in the ReferenceBuffer object. This helps to locate reference data from the view hierarchy in the shortest
        ' possible time.
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' When no separate parent is supplied, the updateable parent also serves as the ancestor
        ' used for lookups.
        If ParentViewModel Is Nothing Then Me.ParentViewModel = ParentUpdateableViewModel Else Me.ParentViewModel = ParentViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

#Region " Methods "

    Public Function Add(ConsultationEventSession_SelectSummaryByDebtorModel As ConsultationEventSession_SelectSummaryByDebtorModel) As ConsultationEventSession_SelectSummaryByDebtorViewModel

        ' Unlike the load path, this does not call InitialiseDataloadAsync, so the caller must
        ' prepare the item's data if it needs it.
        Return New ConsultationEventSession_SelectSummaryByDebtorViewModel(Me, True) _
        With {
            .ItemModel = ConsultationEventSession_SelectSummaryByDebtorModel
        }

    End Function

    ''' <summary>
    ''' This does nothing, so a single modified item is not refreshed; only a full reload updates
    ''' the list.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
    End Sub

#End Region

#Region " Class-Specific Loading "

    ''' <summary>
    ''' Retrieves a List of <see cref="ConsultationEventSession_SelectSummaryByDebtorModel"/> objects from the database.
    ''' </summary>
    Public Async Function GetItemsAsync(Debtor As Guid) As Task(Of ServerModelListReplyContext(Of ConsultationEventSession_SelectSummaryByDebtorModel))

        ' Retrieve list of ConsultationEventSession_SelectSummaryByDebtor.
        Dim ServerReply As ServerModelListReplyContext(Of ConsultationEventSession_SelectSummaryByDebtorModel) = Await New ConsultationEventSessionProxy(UseMaster, False).SelectSummaryByDebtorAsync(Debtor)

        ' If the load of the data was successful, then initialise the LookupList with the new ColumnData.
        Await LoadListAsync(ServerReply)

        ' Return ClientReply to caller for further processing.
        Return ServerReply

    End Function

    ''' <summary>
    ''' Automates the loading of a collection view model from the specified List of model
    ''' objects.
    ''' </summary>
    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of ConsultationEventSession_SelectSummaryByDebtorModel)) As Task

        ' Check for errors that would prevent further processing.
        If ServerReply.Success Then

            ' Ensure existing view model list is empty.
            Me.VmList.Clear()

            ' Iterate through the List, setting up new dependency view models as necessary. We need 
            ' to load each dependency view model collection separately.
            For Each CollectionModel As ConsultationEventSession_SelectSummaryByDebtorModel In ServerReply.ModelList

                ' Items are initialised one after another, each awaited before the next starts, so
                ' a slow item delays the rest. The new view model is not kept here.
                Await New ConsultationEventSession_SelectSummaryByDebtorViewModel(Me, True) _
                With {
                    .ItemModel = CollectionModel
                }.InitialiseDataloadAsync()

            Next

            ' Notify any changes.
            RaisePropertyChanged(NameOf(vmList))

        End If

        ' This runs even when the reply failed, so on failure the displayed list is refreshed from
        ' the items already held, which were not cleared.
        RefreshCollectionList()

    End Function

#End Region

End Class
