Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports System.Collections.ObjectModel

Public Class QnADocumentQuestionViewModelCollection
    Inherits ListBaseViewModelCollection(Of QnADocumentQuestionViewModel)

#Region "Constructors"
    ''' <summary>
    ''' Leaves all parent references unset.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' ParentViewModel falls back to the record card when omitted.
    ''' </summary>
    Public Sub New(ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel _
        , ByVal ParentContainerViewModel As IContainerViewModel _
        , Optional ByVal ParentViewModel As ICommonViewModel = Nothing _
        , Optional ByVal IsDependancyViewModel As Boolean = True)

        Me.ParentRecordCardViewModel = ParentRecordCardViewModel

        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = Me.ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If

        Me.IsDependancyViewModel = IsDependancyViewModel

        Me.ParentContainerViewModel = ParentContainerViewModel

    End Sub

#End Region


#Region "LoadList"
    ''' <summary>
    ''' A failed reply leaves the previous items in vmList, but the first item is still reselected
    ''' if any remain.
    ''' </summary>
    Private Sub LoadList(ByVal ServerReply As ServerModelListReplyContext(Of QnADocumentQuestionModel))

        'Perform a check on the server reply context before continuing.
        If ServerReply.Success Then

            'Clear the current view model list
            vmList.Clear()

            'Load new view models and set the 
            For Each QnADocumentQuestion In ServerReply.modelList
                Dim newItem = New QnADocumentQuestionViewModel(Me, True) With {.ItemModelBase = QnADocumentQuestion}
            Next

            'Send change notification
            RaisePropertyChanged("vmList")
            RaisePropertyChanged("vmFilteredList")

        End If

        'Set the first item in the list as the currently selected list item
        If vmList.Count > 0 Then SetSelected(-1, True)
    End Sub

    ''' <summary>
    ''' Unlike LoadList, this replaces the collection instance rather than clearing it, so vmList
    ''' and vmFilteredList are raised afterwards to rebind listeners to the new instance.
    ''' </summary>
    Public Sub LoadDependantList(ByVal ItemList As List(Of QnADocumentQuestionModel))

        'Clear the current view model list
        vmList = New ObservableCollection(Of QnADocumentQuestionViewModel)

        'Load new view models and set the 
        For Each QnADocumentQuestion In ItemList
            Dim newItem = New QnADocumentQuestionViewModel(Me, True) With {.ItemModel = QnADocumentQuestion}
        Next

        'Set the first item in the list as the currently selected list item
        If vmList.Count > 0 Then SetSelected(-1, True)

        'Send change notification
        RaisePropertyChanged("vmList")
        RaisePropertyChanged("vmFilteredList")
    End Sub

#End Region


#Region "Add"
    ''' <summary>
    ''' The view model's ID is taken from the model's QnADocumentQuestion value.
    ''' </summary>
    Public Function Add(ByVal QnADocumentQuestionModel As QnADocumentQuestionModel) As QnADocumentQuestionViewModel

        'Create new vm item
        Dim NewQnADocumentQuestionVM As New QnADocumentQuestionViewModel(Me, True) With {.ID = QnADocumentQuestionModel.QnADocumentQuestion, .ItemModelBase = QnADocumentQuestionModel}

        Return NewQnADocumentQuestionVM
    End Function
#End Region

#Region "Refresh Item"
    Public Overrides Sub RefreshModifiedItem(ByVal ID As Guid)
        ' The ID must be present in vmList; otherwise FirstOrDefault yields Nothing and the call
        ' throws a NullReferenceException.
        vmList.Where(Function(List) List.ID = ID).FirstOrDefault.RaisePropertyChanged("")
    End Sub

#End Region

#Region "Update stages"
    ''' <summary>
    ''' The update stages should be incremented if any viewmodels within the collection are flagged for add/amend/delete action
    ''' </summary>
    Public Sub IncrementUpdateStages()
        'Should only get called by the parent record card view model
        If Not ParentRecordCardViewModel Is Nothing Then

            'Test if any field viewmodel needs to be updated before incrementing the update stages
            If vmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then ParentRecordCardViewModel.UpdateStages += 1
        End If

    End Sub
#End Region

#Region "Design mode"
    'The design mode viewmodel
    Public Shared ReadOnly Property QnADocumentQuestionViewModelCollection_DesignMode As QnADocumentQuestionViewModelCollection
        Get
            ' The parameterless constructor leaves ParentRecordCardViewModel unset, so
            ' update-stage and progress counting do nothing for this collection.
            Dim NewDMViewModelCollection As QnADocumentQuestionViewModelCollection = New QnADocumentQuestionViewModelCollection()

            'Add the design mode view model
            NewDMViewModelCollection.vmList.Add(QnADocumentQuestionViewModel.QnADocumentQuestionViewModel_DesignMode)

            'Return the new collection
            Return NewDMViewModelCollection
        End Get
    End Property

#End Region

#Region "Get"
    Public Async Function GetItem(ByVal ID As Guid) As Task(Of ServerReplyContext)

        'Initialise a new instance of the data proxy class
        Dim vmProxy As New QnADocumentQuestionProxy()

        'Perform the proxy request
        Dim modelreply = Await vmProxy.GetQnADocumentQuestionAsync(ID, False)

        'Perform a check on the server reply context before continuing.
        If modelreply.Success Then

            ' A successful reply with no model leaves the current list and selection untouched.
            If Not modelreply.Model Is Nothing Then

                'Clear the current view model list
                vmList.Clear()

                'Load new view models
                Dim newItem = New QnADocumentQuestionViewModel(Me, True) With {.ItemModelBase = modelreply.Model}

                ' Lookups are loaded before selecting, so the selected item sees LookupsLoaded
                ' already set.
                If Not Me.IsDependancyViewModel Then
                    Me.LookupsLoaded = Await Me.LoadLookups
                End If

                'Set the first item in the list as the currently selected list item
                SetSelected(-1, True)

                'Send change notification
                RaisePropertyChanged("vmList")
                RaisePropertyChanged("vmFilteredList")

            End If

        End If

        Return modelreply
    End Function

    ''' <summary>
    ''' The reply is returned even when unsuccessful, so callers must check Success themselves.
    ''' </summary>
    Public Async Function GetItemsByQnADocumentAnswer(ByVal QnADocumentAnswer as Guid) As Task(Of ServerModelListReplyContext(Of QnADocumentQuestionModel))

        'Initialise a new instance of the data proxy class
        Dim vmProxy As New QnADocumentQuestionProxy()

        'Perform the proxy request
        Dim ServerReply = Await vmProxy.GetQnADocumentQuestionByQnADocumentAnswerAsync(QnADocumentAnswer, False)

        'Load the view model collection based on the value returned by the server 
        LoadList(ServerReply)
        
        'Set and load any lookups associated with this view model
        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await Me.LoadLookups
        End If
        
        Return ServerReply

    End Function

#End Region

#Region "Update List"
    Public Async Function UpdateListAsync() As Task(Of ServerReplyContext)

        'Initialise a new instance of the server reply context object.
        Dim ServerReply As New ServerReplyContext

        'Initialise a new instance of the data proxy class
        Dim vmProxy As New QnADocumentQuestionProxy()

        'Create a collection of modified items for update
        Dim vmListMods = (From vmItems In vmList Where Not vmItems.ItemModelBase Is Nothing AndAlso vmItems.ItemModelBase.IsAddedOrModifiedOrDeleted Select vmItems.ItemModel).ToList

        ' With nothing flagged, no request is made and the new, unsent ServerReplyContext is
        ' returned. UpdateProgress is raised once per batch, whatever the reply's Success,
        ' matching the single stage counted in IncrementUpdateStages.
        If vmListMods.Count > 0 Then

            'Perform the proxy request
            ServerReply = Await vmProxy.UpdateQnADocumentQuestionListAsync(vmListMods, False)

            'Increment the parent update stages
            If Not ParentRecordCardViewModel Is Nothing Then ParentRecordCardViewModel.UpdateProgress += 1

        End If

        Return ServerReply
    End Function

#End Region

#Region "Lookups"
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)

        ' There are no lookups for this collection, so this always reports True.
        Return Await Task.FromResult(True)

    End Function

#End Region
End Class
