#Region " Imports "

Imports Tortenix.DataProxy
Imports Tortenix.Models

#End Region

Public Class VisionAssignment_Select_VisionAssignmentByModeratorViewModelCollection
    Inherits Core.ViewModels.ListBaseViewModelCollection(Of VisionAssignment_Select_VisionAssignmentByModeratorViewModel)

#Region " Constructors "

    ''' <summary>
    ''' Initializes a new instance of the <see cref="VisionAssignment_Select_VisionAssignmentByModeratorViewModelCollection" /> class.
    ''' </summary>
    Sub New()
    End Sub

    ''' <summary>
    ''' Initializes a new instance of the <see cref="VisionAssignment_Select_VisionAssignmentByModeratorViewModelCollection" /> class.
    ''' </summary>
    ''' <param name="ParentContainerViewModel">The parent container view model.</param>
    Sub New(ParentContainerViewModel As Core.ViewModels.IContainerViewModel)

        ' Standalone use: no record card or parent view model, so the list is tied only to its
        ' container.
        MyBase.ParentRecordCardViewModel = Nothing
        MyBase.ParentViewModel = Nothing

        MyBase.IsDependancyViewModel = False
        MyBase.ParentContainerViewModel = ParentContainerViewModel

    End Sub


    ''' <summary>
    ''' Initializes a new instance of the <see cref="VisionAssignment_Select_VisionAssignmentByModeratorViewModelCollection" /> class.
    ''' </summary>
    ''' <param name="ParentRecordCardViewModel">The parent card view model.</param>
    ''' <param name="ParentContainerViewModel">The parent container view model.</param>
    ''' <param name="ParentViewModel">The parent view model.</param>
    Sub New(ParentRecordCardViewModel As Core.ViewModels.IRecordCardBaseViewModel,
            ParentContainerViewModel As Core.ViewModels.IContainerViewModel,
            Optional ParentViewModel As Core.ViewModels.ICommonViewModel = Nothing)

        MyBase.ParentRecordCardViewModel = ParentRecordCardViewModel

        ' With no ParentViewModel given, the record card doubles as the parent, so
        ' ParentViewModel is Nothing only when the card is too.
        If ParentViewModel Is Nothing Then
            MyBase.ParentViewModel = ParentRecordCardViewModel
        Else
            MyBase.ParentViewModel = ParentViewModel
        End If

        MyBase.ParentContainerViewModel = ParentContainerViewModel

    End Sub

#End Region

    Private Sub LoadList(ServerReply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of VisionAssignment_Select_VisionAssignmentByModeratorModel))

        ' On a failed reply the current list is kept as it was, and the selection step below
        ' still runs against it.
        If ServerReply.Success Then

            ' Cleared first so a repeat fetch replaces the entries rather than appending to
            ' them.
            MyBase.vmList.Clear()

            For Each ItemModel In ServerReply.ModelList
                Dim ItemViewModel = New VisionAssignment_Select_VisionAssignmentByModeratorViewModel(Me, True) With {.ItemModel = ItemModel}
            Next

            ' Both names are raised so bindings to the full and the filtered list both
            ' refresh.
            RaisePropertyChanged("vmList")
            RaisePropertyChanged("vmFilteredList")

        End If

        'Default the first visible record to selected. This will fail to set Is_Selected if there are no records. ByRef, no harm.
        If MyBase.vmList.Count > 0 Then Me.SetSelected(-1, True)

    End Sub

#Region " Methods "

    '<summary>
    'Adds a new black item to vmList. Used strictly to enable bindings funcitonality.
    '</summary>
    Public Function Add(VisionAssignment_Select_VisionAssignmentByModeratorModel As VisionAssignment_Select_VisionAssignmentByModeratorModel) As VisionAssignment_Select_VisionAssignmentByModeratorViewModel

        Dim ItemViewModel = New VisionAssignment_Select_VisionAssignmentByModeratorViewModel(Me, True) With {.ItemModel = VisionAssignment_Select_VisionAssignmentByModeratorModel}
        Return ItemViewModel

    End Function

    Public Overrides Sub RefreshModifiedItem(ID As Guid)

    End Sub

#End Region

#Region " Design Time Data "

    Public Shared ReadOnly Property VisionAssignment_Select_VisionAssignmentByModeratorViewModelCollection_DesignMode As VisionAssignment_Select_VisionAssignmentByModeratorViewModelCollection
        Get
            ' Nothing is passed as the container, so the preview list has no parent and holds
            ' a single sample item.
            Dim ViewModel = New VisionAssignment_Select_VisionAssignmentByModeratorViewModelCollection(Nothing)

            ViewModel.vmList.Add(VisionAssignment_Select_VisionAssignmentByModeratorViewModel.VisionAssignment_Select_VisionAssignmentByModeratorViewModel_DesignMode)

            Return ViewModel
        End Get
    End Property

#End Region

#Region " REMOVAL AREA: Methods For And Below Here Must BeManually Evaluated and/or Updated "

#Region " Data Access "

    Async Function GetItems(Moderator As Guid, VisionPeriod As Guid) As Task(Of Tortenix.Xperios.Core.ServerModelListReplyContext(Of VisionAssignment_Select_VisionAssignmentByModeratorModel))

        Dim DP = New VisionAssignmentProxy
        Dim ServerReply = Await DP.Select_VisionAssignmentByModeratorAsync(Moderator, VisionPeriod, False)

        ' The list is loaded before returning, so it is already filled, or left unchanged on
        ' failure, when the awaited task completes. The raw reply is returned so callers can
        ' check Success themselves.
        LoadList(ServerReply)

        Return ServerReply

    End Function

#End Region

#Region " Lookups "

    ''' <summary>
    ''' There are no lookups to load, so this always reports success.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)

        'nothing at the moment

        Return Await Task.FromResult(True)

    End Function

#End Region

#End Region

End Class
