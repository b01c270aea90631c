' Holds the view models for vision assignments selected by partner and vision period. GetItems
' asks the data proxy for the records and passes the reply to LoadList. On success, LoadList
' clears vmList, raises change notifications for the full and filtered lists, and then calls
' SetSelected if the list has items. The constructors only set the parent links, and a shared
' design-mode property builds a sample collection.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.Models


Public Class VisionAssignment_Select_VisionAssignmentByPartnerViewModelCollection
    Inherits ListBaseViewModelCollection(Of VisionAssignment_Select_VisionAssignmentByPartnerViewModel)

#Region "Construction"

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Used without a record card: the parent record card and parent view model are cleared, and
    ''' the collection is marked as not a dependency.
    ''' </summary>
    Public Sub New(ParentContainerViewModel As IContainerViewModel)
        MyBase.New()
        Me.ParentRecordCardViewModel = Nothing
        Me.ParentViewModel = Nothing
        Me.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
    End Sub

    ''' <summary>
    ''' When ParentViewModel is omitted it falls back to the record card, so both parent links then
    ''' point to the same object.
    ''' </summary>
    Public Sub New(ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel,
              ParentContainerViewModel As IContainerViewModel,
              Optional ParentViewModel As ICommonViewModel = Nothing)
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel
    End Sub

    Private Sub LoadList(ByVal ServerReply As ServerModelListReplyContext(Of VisionAssignment_Select_VisionAssignmentByPartnerModel))

        ' A failed reply leaves vmList untouched, but the selection check below still runs on
        ' whatever the list already holds.
        If ServerReply.Success Then
            vmList.Clear()

            For Each cvmodel As VisionAssignment_Select_VisionAssignmentByPartnerModel In ServerReply.ModelList

                Dim cviewmodel As New VisionAssignment_Select_VisionAssignmentByPartnerViewModel(Me, True) With {.ItemModel = cvmodel}
            Next

            ' Both names are raised so that bindings to the full list and to the filtered list
            ' refresh together.
            RaisePropertyChanged("vmList")
            RaisePropertyChanged("vmFilteredList")

        End If

        If vmList.Count > 0 Then
            Me.SetSelected(-1, True)
        End If
    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' Wraps the given model in a view model whose parent is this collection and returns it.
    ''' </summary>
    Public Function Add(VisionAssignment_Select_VisionAssignmentByPartnerModel As VisionAssignment_Select_VisionAssignmentByPartnerModel) As VisionAssignment_Select_VisionAssignmentByPartnerViewModel
        Dim _vmodel As New VisionAssignment_Select_VisionAssignmentByPartnerViewModel(Me, True) With {.ItemModel = VisionAssignment_Select_VisionAssignmentByPartnerModel}
        Return _vmodel
    End Function

#End Region

    Public Overrides Sub RefreshModifiedItem(ID As Guid)

    End Sub

    ''' <summary>
    ''' Each access builds a new collection with no container, holding the single design-mode item.
    ''' </summary>
    Public Shared ReadOnly Property VisionAssignment_Select_VisionAssignmentByPartnerViewModelCollection_DesignMode As VisionAssignment_Select_VisionAssignmentByPartnerViewModelCollection
        Get
            Dim newCollection = New VisionAssignment_Select_VisionAssignmentByPartnerViewModelCollection(CType(Nothing, IContainerViewModel))
            newCollection.vmList.Add(VisionAssignment_Select_VisionAssignmentByPartnerViewModel.VisionAssignment_Select_VisionAssignmentByPartnerViewModel_DesignMode)
            Return newCollection
        End Get
    End Property

#Region "Data Retrieval Methods"

    ''' <summary>
    ''' Awaits the proxy with both ids and False, loads the reply, then returns it so callers can
    ''' check Success.
    ''' </summary>
    Public Async Function GetItems(Partner As Guid, VisionPeriod As Guid) As Task(Of ServerModelListReplyContext(Of VisionAssignment_Select_VisionAssignmentByPartnerModel))
        Dim ServerReply As ServerModelListReplyContext(Of VisionAssignment_Select_VisionAssignmentByPartnerModel)

        Dim _proxy As New Tortenix.DataProxy.VisionAssignmentProxy
        ServerReply = Await _proxy.Select_VisionAssignmentByPartnerAsync(Partner, VisionPeriod, False)

        LoadList(ServerReply)

        Return ServerReply

    End Function

    ''' <summary>
    ''' There are no lookups to load, so this completes at once with True.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        Return Await Task.FromResult(True)
    End Function
#End Region

End Class
