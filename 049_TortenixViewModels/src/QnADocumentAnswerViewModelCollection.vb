' Wraps the answer records of a question-and-answer document as a list of view models and syncs
' them with the server through QnADocumentAnswerProxy. Server replies or dependent model lists are
' turned into item view models, the first item is selected, and list-change notifications go out
' so bound views refresh. Saving collects only added, modified or deleted models into one bulk
' call. IncrementUpdateStages and UpdateListAsync use the same change test, so a collection that
' counts an update stage also reports one unit of progress when it saves.
Imports System.Collections.ObjectModel
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
'''<Summary>
''' QnADocumentAnswer ViewModel Collection
'''</Summary>
Public Class QnADocumentAnswerViewModelCollection
    Inherits ListBaseViewModelCollection(Of QnADocumentAnswerViewModel)

	#Region "Constructors"
    ''' <summary>
    ''' Used by the design-mode property below, which fills the list itself without any parent view
    ''' models.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' When no ParentViewModel is given, the record card serves as the parent.
    ''' IsDependancyViewModel defaults to True, which makes GetItem and GetItemsByQnADocument skip
    ''' LoadLookups.
    ''' </summary>
    Public Sub New(ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As ICommonViewModel = Nothing, Optional ByVal IsDependancyViewModel As Boolean = True)
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel

        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If

        Me.IsDependancyViewModel = IsDependancyViewModel

        Me.ParentContainerViewModel = ParentContainerViewModel
    End Sub
	
	
	#Region "LoadList"
    Private Sub LoadList(ByVal ServerReply As ServerModelListReplyContext(Of QnADocumentAnswerModel))
        ' On a failed reply the current items are kept rather than cleared, but the selection step
        ' below still runs if items remain.
        If ServerReply.Success Then
            vmList.Clear()

            For Each dto In ServerReply.ModelList
                Dim vm As New QnADocumentAnswerViewModel(Me, True) With {.ItemModelBase = dto}
            Next

            RaisePropertyChanged("vmList")
            RaisePropertyChanged("vmFilteredList") 'This is on its own so that the GroupBy calc is made to see if it can hide headers. Otherwise we'd be recalculating the filter on every record property change.

        End If

        If vmList.Count > 0 Then
            SetSelected(-1, True)
        End If
    End Sub

#End Region

    Public Sub LoadDependantList(ByVal ItemList As List(Of QnADocumentAnswerModel))
        ' A new collection replaces the old one instead of being cleared, so views bound to the
        ' old instance only pick up the change through the "vmList" notification below.
        vmList = New ObservableCollection(Of QnADocumentAnswerViewModel)

        For Each dto In ItemList
            Dim deQnADocumentAnswer As New QnADocumentAnswerViewModel(Me, True) With {.ItemModel = dto}
        Next

        ' Unlike LoadList, selection happens before the change notifications are raised.
        If vmList.Count > 0 Then
            SetSelected(-1, True)
        End If

        RaisePropertyChanged("vmList")
        RaisePropertyChanged("vmFilteredList") 'This is on its own so that the GroupBy calc is made to see if it can hide headers. Otherwise we'd be recalculating the filter on every record property change.
    End Sub

    Public Function Add(ByVal QnADocumentAnswerModel As QnADocumentAnswerModel) As QnADocumentAnswerViewModel
        ' The view model's ID is copied from the model's QnADocumentAnswer key, which
        ' RefreshModifiedItem matches against.
        Dim oQnADocumentAnswerViewModel = New QnADocumentAnswerViewModel(Me, True) With {.ID = QnADocumentAnswerModel.QnADocumentAnswer}
        oQnADocumentAnswerViewModel.ItemModelBase = QnADocumentAnswerModel
        Return oQnADocumentAnswerViewModel
    End Function

    Public Overrides Sub RefreshModifiedItem(ByVal ID As System.Guid)
        ' An empty property name tells bindings that every property of the matching item has
        ' changed.
        vmList.Where(Function(List) List.ID = ID).FirstOrDefault().RaisePropertyChanged("")
    End Sub
	#End Region

	#Region "IUpdateableViewModel"
    Public Overloads Sub IncrementUpdateStages()
        If ParentRecordCardViewModel IsNot Nothing Then
            ' The count is used directly as the condition, so any nonzero count adds exactly one
            ' stage. For example, three changed items add 1 and zero changed items add nothing.
            If vmList.Where(Function(x As QnADocumentAnswerViewModel) (x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted())).Count() Then ParentRecordCardViewModel.UpdateStages += 1
        End If
    End Sub
	#End Region
	
	#Region "Design Mode Instance Functions"
    Public Shared ReadOnly Property QnADocumentAnswerViewModelCollection_DesignMode As QnADocumentAnswerViewModelCollection
        Get
            'Used for Design Mode
            Dim oQnADocumentAnswerViewModelCollection As New QnADocumentAnswerViewModelCollection
            ' Design-time instances hold a single sample item.
            oQnADocumentAnswerViewModelCollection.vmList.Add(QnADocumentAnswerViewModel.QnADocumentAnswerViewModel_DesignMode)
            Return oQnADocumentAnswerViewModelCollection
        End Get
        End Property
	#End Region
	
	#Region "Server Methods"

    #Region "Get Item"
    ''' <summary>
    ''' The reply is returned whether or not it succeeded. The list is left untouched when the call
    ''' fails or returns no model.
    ''' </summary>
    Public Async Function GetItem(ByVal ID As Guid, QnADocumentAnswerDependantsFlag As QnADocumentAnswerDependantEnum) As Task(Of ServerReplyContext)
        Dim oDAO As New QnADocumentAnswerProxy
        Dim oMVS As ServerModelReplyContext(Of QnADocumentAnswerModel)
        oMVS = Await oDAO.GetQnADocumentAnswerAsync(ID, QnADocumentAnswerDependantsFlag, False)

        If oMVS.Success Then
            If oMVS.Model IsNot Nothing Then
                vmList.Clear()

                Dim vm As New QnADocumentAnswerViewModel(Me, True) With {.ItemModelBase = oMVS.Model}

                ' A bitwise test on the flag. Dependent questions are loaded only when the
                ' QnADocumentQuestionModels bit is set, whatever other bits are present.
                If (QnADocumentAnswerDependantsFlag And QnADocumentAnswerDependantEnum.QnADocumentQuestionModels) = QnADocumentAnswerDependantEnum.QnADocumentQuestionModels Then vm.QnADocumentQuestionViewModelCollection.LoadDependantList(oMVS.Model.QnADocumentQuestionModels)

                If Not IsDependancyViewModel Then
                    LookupsLoaded = Await LoadLookups()
                End If

                SetSelected(-1, True)
                RaisePropertyChanged("vmList")
                RaisePropertyChanged("vmFilteredList")
            End If
        End If
        Return oMVS
    End Function
    #End Region

    #Region "Get Items by QnADocument"
    ''' <summary>
    ''' The mask is passed straight to the proxy. LoadList fills the list before any lookups load.
    ''' </summary>
    Public Async Function GetItemsByQnADocument(QnADocument As System.Guid, ByVal IncludeQnADocumentAnswerDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of QnADocumentAnswerModel))

        Dim oDAO As New QnADocumentAnswerProxy
        Dim oMVLS As ServerModelListReplyContext(Of QnADocumentAnswerModel)

        oMVLS = Await oDAO.GetQnADocumentAnswerByQnADocumentAsync(QnADocument, IncludeQnADocumentAnswerDependantsMask, False)
        LoadList(oMVLS)

        If Not Me.IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookups()
        End If

        Return oMVLS
    End Function
    #End Region

    #Region "Update List (Bulk) Async Update "
    <DebuggerStepThrough> _
    Public Async Function UpdateListAsync() As Task(Of ServerReplyContext)
		
        Dim oMVLS As New ServerReplyContext
		
        Dim oDAO As New QnADocumentAnswerProxy
        ' The filter checks ItemModelBase, but the values sent are taken from ItemModel.
        Dim QnADocumentAnswerModels = vmList.Where(Function(QnADocumentAnswerViewModel) (QnADocumentAnswerViewModel.ItemModelBase IsNot Nothing AndAlso QnADocumentAnswerViewModel.ItemModelBase.IsAddedOrModifiedOrDeleted)).Select(Function(QnADocumentAnswerViewModel) QnADocumentAnswerViewModel.ItemModel).ToList

        If QnADocumentAnswerModels.Count > 0 Then
            ' All changed models go to the server in one call. With none, the server is not called
            ' and a fresh empty ServerReplyContext is returned.
            oMVLS = Await oDAO.UpdateQnADocumentAnswerListAsync(QnADocumentAnswerModels, False)

            If Me.ParentRecordCardViewModel IsNot Nothing Then
                ' Progress goes up by one per bulk save once the call returns, whether or not the
                ' reply succeeded.
                ParentRecordCardViewModel.UpdateProgress += 1
            End If
        Else
            'No Updates
        End If

        Return oMVLS

    End Function

    #End Region

    #Region "LoadLookups"
    <DebuggerStepThrough> _
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)

		#Region "Manually added lookups"

		#End Region

		#Region "Auto-generated lookups"

		#End Region

        ' No lookups are defined, so this always reports True and LookupsLoaded is set to True.
        Return Await Task.FromResult(True)
    End Function
	#End Region

	#End Region

End Class
