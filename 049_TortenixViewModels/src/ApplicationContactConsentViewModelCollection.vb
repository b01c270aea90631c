' Holds the consent view models for one parent record card and fills them from
' ApplicationContactConsentProxy, by single ID, by application ID or by consent question. Fetched
' models pass through LoadList (or GetItem's own version of it), which rebuilds the list, selects
' an item so the row-selected path loads it, and raises change notices for vmList and
' vmFilteredList. IsDependancyViewModel decides where consent-question lookups come from: a
' dependent collection reads them by name from ParentViewModel, while a standalone one loads them
' once through LoadLookups. UpdateListAsync sends only added, modified or deleted models back and
' bumps the record card's progress counter.
Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Public Class ApplicationContactConsentViewModelCollection
    Inherits ListBaseViewModelCollection(Of ApplicationContactConsentViewModel)

    ''' <summary>
    ''' Backing store for the lookup list, read back only when the collection is standalone.
    ''' </summary>
    Private m_ConsentQuestionLK As List(Of LKConsentQuestionViewModel)

#Region "Constructors"
    ''' <summary>
    ''' Parameterless form used by the design-mode sample; it sets no parent references.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Creates a new instance of the viewmodel, providing references to its parent RecordCard viewmodel,
    ''' its parent container viewmodel and its parent viewmodel. 
    ''' </summary>
    ''' <param name="ParentRecordCardViewModel"></param>
    ''' <param name="ParentContainerViewModel"></param>
    ''' <param name="ParentViewModel"></param>
    Public Sub New(ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As ICommonViewModel = Nothing, Optional ByVal IsDependancyViewModel As Boolean = True)
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        ' With no separate parent given, the record card also serves as ParentViewModel, so
        ' dependent-mode GetValue lookups go to it.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If

        Me.IsDependancyViewModel = IsDependancyViewModel

        Me.ParentContainerViewModel = ParentContainerViewModel

    End Sub

#End Region

#Region "Model"
    Private Sub LoadList(ByVal ServerReply As ServerModelListReplyContext(Of ApplicationContactConsentModel))

        ' On a failed reply the existing items are left in place rather than cleared.
        If ServerReply.Success Then

            Me.vmList.Clear()
            For Each Item In ServerReply.ModelList
                ' Each view model is built with this collection as its owner and the dependency
                ' flag set, then given its model.
                Dim vm As New ApplicationContactConsentViewModel(Me, True)
                vm.ItemModelBase = Item
            Next
            Me.RaisePropertyChanged("vmList")
            Me.RaisePropertyChanged("vmFilteredList")
        End If

        'Select an item in the list if there actually is one, so that a RowSelected
        'event is triggered and the Item is loaded
        If Me.vmList.Count > 0 Then
            Me.SetSelected(-1, True)
        End If

    End Sub

    Public Sub LoadDependantList(ByVal ItemList As List(Of ApplicationContactConsentModel))
        ' Swaps in a new collection instead of clearing, so anything still holding the old
        ' instance keeps the old items; the vmList notice below makes bindings pick up the new
        ' one.
        Me.vmList = New ObjectModel.ObservableCollection(Of ApplicationContactConsentViewModel)

        For Each Item In ItemList
            Dim vm As New ApplicationContactConsentViewModel(Me, True) With {.ItemModel = Item}
        Next

        'Select an item in the list if there actually is one, so that a RowSelected
        'event is triggered and the Item is loaded
        If Me.vmList.Count > 0 Then
            ' Unlike LoadList, selection here runs before the list notices are raised.
            Me.SetSelected(-1, True)
        End If

        Me.RaisePropertyChanged("vmList")
        Me.RaisePropertyChanged("vmFilteredList")
    End Sub

    Public Function Add(ByVal ApplicationContactConsentModel As ApplicationContactConsentModel) As ApplicationContactConsentViewModel

        ' The ID comes from the model's ApplicationContactConsent key, which is what
        ' RefreshModifiedItem matches on.
        Dim vm As New ApplicationContactConsentViewModel(Me, True) With {.ID = ApplicationContactConsentModel.ApplicationContactConsent, .ItemModelBase = ApplicationContactConsentModel}

        Return vm
    End Function

#End Region

    Public Overrides Sub RefreshModifiedItem(ByVal ID As System.Guid)
        ' An empty property name signals that all properties changed. The ID must be present,
        ' since FirstOrDefault otherwise yields Nothing and the call on it throws.
        Me.vmList.Where(Function(List) List.ID = ID).FirstOrDefault.RaisePropertyChanged("")
    End Sub

    ''' <summary>
    ''' Increments the parent record card's UpdateStages property if there are
    ''' any added or delete or modified entries in the underlying model list.  
    ''' This is a convenience method which allows a user, for instance, to immediately 
    ''' increment the parent record card's progress bar during, say, a SPCB batch update
    ''' after a user modifies a value in a collection's list (say, in a grid).
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub IncrementUpdateStages()
        If Not Me.ParentRecordCardViewModel Is Nothing Then
            ' Adds once per call, not per row: three modified rows and one deleted row still add
            ' 1. Rows with no model are ignored.
            If (From x In vmList Where Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
                Me.ParentRecordCardViewModel.UpdateStages += 1
            End If
        End If

    End Sub

#Region "Non-Model Variables and Controls"

    Public Property ConsentQuestionLK As List(Of LKConsentQuestionViewModel)
        Get
            If Me.IsDependancyViewModel Then
                ' Dependent mode reads the parent's ConsentQuestionLK by name, so a value set
                ' through the setter is stored but not returned here.
                Return Me.ParentViewModel.GetValue(Of List(Of LKConsentQuestionViewModel))("ConsentQuestionLK")
            Else
                Return m_ConsentQuestionLK
            End If
        End Get
        Set(ByVal value As List(Of LKConsentQuestionViewModel))
            m_ConsentQuestionLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableConsentQuestionLK As List(Of LKConsentQuestionViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKConsentQuestionViewModel))("AvailableConsentQuestionLK")
            Else
                ' Gives an empty list rather than Nothing before lookups have loaded.
                If Me.ConsentQuestionLK Is Nothing Then
                    Return New List(Of LKConsentQuestionViewModel)
                End If
                ' Archived questions are dropped: of A (Archive False) and B (Archive True), only
                ' A is offered.
                Return (From x In Me.ConsentQuestionLK Where x.Archive = False).ToList
            End If
        End Get
    End Property

#End Region

#Region "Design Mode"

    Public Shared ReadOnly Property ApplicationContactConsentViewModelCollection_DesignMode As ApplicationContactConsentViewModelCollection
        Get
            ' Sample collection with one design-time item for the designer.
            Dim vm As New ApplicationContactConsentViewModelCollection
            vm.vmList.Add(ApplicationContactConsentViewModel.ApplicationContactConsentViewModel_DesignMode)
            Return vm
        End Get
    End Property

#End Region

#Region "Model Loader"

    Public Async Function GetItem(ByVal ID As Guid) As Task(Of ServerReplyContext)
        Dim ApplicationContactConsentProxy As New ApplicationContactConsentProxy
        Dim ServerReply As ServerModelReplyContext(Of ApplicationContactConsentModel) = Await ApplicationContactConsentProxy.GetApplicationContactConsentAsync(ID, False)
        ' Failed or empty replies leave the list untouched but are still returned, so the caller
        ' can check Success.
        If ServerReply.Success Then
            If Not ServerReply.Model Is Nothing Then
                Me.vmList.Clear()

                Dim item = New ApplicationContactConsentViewModel(Me, True) With {.ItemModelBase = ServerReply.Model}

                ' Standalone collections load their own lookups; LoadLookups returns True, so
                ' LookupsLoaded ends up True.
                If Not Me.IsDependancyViewModel Then
                    Me.LookupsLoaded = Await Me.LoadLookups
                End If

                'Select an item in the list if there actually is one, so that a RowSelected
                'event is triggered and the Item is loaded
                Me.SetSelected(-1, True)

                Me.RaisePropertyChanged("vmList")
                Me.RaisePropertyChanged("vmFilteredList")

            End If
        End If

        Return ServerReply
    End Function

    Public Async Function GetItemsByApplicationID(ByVal ApplicationID As Guid) As Task(Of ServerModelListReplyContext(Of ApplicationContactConsentModel))
        Dim ApplicationContactConsentProxy As New ApplicationContactConsentProxy
        Dim ServerReply As ServerModelListReplyContext(Of ApplicationContactConsentModel) = Await ApplicationContactConsentProxy.GetApplicationContactConsentByApplicationIDAsync(ApplicationID, False)
        ' The list is rebuilt before lookups load, so in standalone mode rows can appear while
        ' ConsentQuestionLK is still unset.
        Me.LoadList(ServerReply)

        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await Me.LoadLookups
        End If

        Return ServerReply
    End Function

    Public Async Function GetItemsByConsentQuestion(ByVal ConsentQuestion As Guid) As Task(Of ServerModelListReplyContext(Of ApplicationContactConsentModel))
        Dim ApplicationContactConsentProxy As New ApplicationContactConsentProxy
        Dim ServerReply As ServerModelListReplyContext(Of ApplicationContactConsentModel) = Await ApplicationContactConsentProxy.GetApplicationContactConsentByConsentQuestionAsync(ConsentQuestion, False)
        Me.LoadList(ServerReply)

        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await Me.LoadLookups
        End If

        Return ServerReply
    End Function

#End Region

#Region "Update"

    Public Async Function UpdateListAsync() As Task(Of ServerReplyContext)
        Dim ListServerReply As New ServerReplyContext
        Dim ApplicationContactConsentProxy As New ApplicationContactConsentProxy
        ' Filters on ItemModelBase but sends ItemModel; unchanged rows and rows without a model
        ' are skipped.
        Dim ModelList As List(Of ApplicationContactConsentModel) = (From x In vmList Where Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Select(Function(ApplicationContactConsentViewModel) ApplicationContactConsentViewModel.ItemModel).ToList()

        ' With no changes no server call is made and a new ServerReplyContext is returned;
        ' UpdateProgress only rises when a list is sent.
        If ModelList.Count > 0 Then
            ListServerReply = Await ApplicationContactConsentProxy.UpdateApplicationContactConsentListAsync(ModelList, False)
            If Not Me.ParentRecordCardViewModel Is Nothing Then
                Me.ParentRecordCardViewModel.UpdateProgress += 1
            End If
        End If

        Return ListServerReply
    End Function

#End Region

#Region "Lookups"

    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        If Not Me.LookupsLoaded Then
            ' Set before the first Await, so a second call arriving while the lookup request is
            ' pending returns at once instead of loading twice.
            Me.LookupsLoaded = True

            'Load the lookups if this is a StandAlone viewmodel
            If Not Me.IsDependancyViewModel Then
                'LoadLookups
                Dim ConsentQuestionProxy As New ConsentQuestionProxy
                Dim LKReply = Await ConsentQuestionProxy.ConsentQuestionLookupAsync("", False)

                Dim LKList As New List(Of LKConsentQuestionViewModel)
                If LKReply.Success Then
                    For Each Item In LKReply.ModelList
                        Dim vm As New LKConsentQuestionViewModel

                        vm.LKConsentQuestionModel = Item
                        LKList.Add(vm)
                    Next
                    Me.ConsentQuestionLK = LKList
                Else
                    ' A failed lookup still leaves an empty list, so ConsentQuestionLK is not
                    ' Nothing afterwards.
                    Me.ConsentQuestionLK = New List(Of LKConsentQuestionViewModel)
                End If

                ' Tells bindings on the filtered list and the display name to re-read now that the
                ' lookups exist.
                Me.RaisePropertyChanged("AvailableConsentQuestionLK")

                Me.RaisePropertyChanged("ConsentQuestion_DisplayName")
                Me.RaisePropertyChanged("ConsentQuestion_DisplayName")

            End If
        End If

        ' Returns True even when the lookup failed; callers store this in LookupsLoaded.
        Return True

    End Function

#End Region

End Class
