' Wraps consent records for a contact as a bindable list of ContactConsentViewModel items, loading
' them through ContactConsentProxy and writing pending changes back. Rows arrive either from
' server queries (GetItem, GetItemsByConsentQuestion, GetItemsByContactID,
' LoadContactConsentLookupsForContactAsync) or from a parent-supplied model list
' (LoadDependantList), and each load finishes by resetting the selection and raising change
' notifications. In dependency mode the consent-question lookups are read from ParentViewModel by
' property name; otherwise LoadLookups fetches them once and caches them here. UpdateListAsync
' pushes added, modified and deleted rows in stages and stops at the first failed stage.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Public Class ContactConsentViewModelCollection
    Inherits ListBaseViewModelCollection(Of ContactConsentViewModel)
#Region "ViewModel Print Variables"

    ''' <summary>
    ''' Local cache of consent-question lookups, used only when the collection is not a dependency;
    ''' filled by LoadLookups.
    ''' </summary>
    Private m_ConsentQuestionLK As List(Of LKConsentQuestionViewModel)
#End Region
#Region "Constructors"
#Region "Default Constructor"
    Public Sub New()
        MyBase.New()

    End Sub
#End Region

#Region "Parent Constructor"
    ''' <summary>
    ''' Explicit constructor specifying parent viewmodel
    ''' </summary>
    ''' <param name="ParentRecordCardViewModel">This collection's parent viewmodel</param>
    Public Sub New(ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As ICommonViewModel = Nothing, Optional ByVal IsDependancyViewModel As Boolean = True)

        ' When no separate ParentViewModel is given, the record card also serves as the parent, so
        ' dependency-mode lookups resolve against it.
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.IsDependancyViewModel = IsDependancyViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel

    End Sub
#End Region
#End Region

#Region "Public Methods"
    ''' <summary>
    ''' load the collection returned from the server
    ''' </summary>
    ''' <param name="ServerReply"></param>
    ''' <remarks></remarks>
    Private Sub LoadList(ByVal ServerReply As ServerModelListReplyContext(Of ContactConsentModel))
        ' A failed reply leaves the current vmList untouched, though the selection reset below
        ' still runs against whatever rows are already there.
        If ServerReply.Success Then
            Me.vmList.Clear()
            For Each MyModelListItem In ServerReply.ModelList
                ' No explicit Add happens in this loop, so vmList only grows if the constructor,
                ' given Me, attaches the item to this collection.
                Dim MyViewModelListItem As New ContactConsentViewModel(Me, True)
                MyViewModelListItem.ItemModelBase = MyModelListItem
            Next
            RaisePropertyChanged("vmList")
            RaisePropertyChanged("vmFilteredList")
        End If
        If vmList.Count > 0 Then
            ' Resets the selection after a reload; skipped on an empty list.
            SetSelected(intSelectedIndex:=-1)
        End If
    End Sub
    ''' <summary>
    ''' Loads the list from a list of models passed
    ''' </summary>
    ''' <param name="ItemList">A list of values returned from the parent viewmodel</param>
    ''' <remarks></remarks>
    Public Sub LoadDependantList(ByVal ItemList As List(Of ContactConsentModel))
        ' Replaces the collection instance instead of clearing it, so anything bound to the old
        ' instance relies on the vmList notification raised at the end.
        vmList = New ObjectModel.ObservableCollection(Of ContactConsentViewModel)
        For Each MyModel In ItemList
            Dim MyViewModel As New ContactConsentViewModel(Me, True) With {.ItemModel = MyModel}
        Next
        If vmList.Count > 0 Then
            SetSelected(intSelectedIndex:=-1)
        End If
        RaisePropertyChanged("vmList")
        RaisePropertyChanged("vmFilteredList")
    End Sub
    Public Function Add(ByVal ContactConsentModel As ContactConsentModel) As ContactConsentViewModel
        ' The new item's ID is taken from the model's ContactConsent key, which
        ' RefreshModifiedItem later matches against.
        Dim MyNewModel As New ContactConsentViewModel(Me, True) With {.ID = ContactConsentModel.ContactConsent, .ItemModelBase = ContactConsentModel}
        Return MyNewModel
    End Function
#End Region
#Region "ViewModel State Methods"
    Public Overrides Sub RefreshModifiedItem(ByVal ID As System.Guid)
        ' Raising PropertyChanged with an empty name asks bindings to refresh every property of
        ' the matching row.
        vmList.Where(Function(List) List.ID = ID).FirstOrDefault.RaisePropertyChanged("")
    End Sub
#End Region
#Region "Change Status"
    ''' <summary>
    ''' Raises the record card's UpdateStages by one when at least one row has pending changes,
    ''' whatever their number: three modified rows still add 1.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        'check for new or modified or deleted items
        If ParentRecordCardViewModel Is Nothing Then
            Exit Sub
        End If
        ' Rows with no ItemModelBase, such as those built from lookup rows in
        ' LoadContactConsentLookupsForContactAsync, never count as pending.
        If Me.vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count = 0 Then
            Exit Sub
        End If
        ParentRecordCardViewModel.UpdateStages += 1
    End Sub


#End Region

#Region "ViewModel Variables"
    Public Property ConsentQuestionLK() As List(Of LKConsentQuestionViewModel)
        Get
            If IsDependancyViewModel Then
                ' In dependency mode the list comes from the parent by property name, so the
                ' parent must expose a ConsentQuestionLK property of this type.
                Return ParentViewModel.GetValue(Of List(Of LKConsentQuestionViewModel))("ConsentQuestionLK")
            Else
                Return m_ConsentQuestionLK
            End If
        End Get
        Set(ByVal value As List(Of LKConsentQuestionViewModel))
            ' The setter always writes the local field, even in dependency mode, where the getter
            ' ignores that field.
            m_ConsentQuestionLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableConsentQuestionLK() As List(Of LKConsentQuestionViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKConsentQuestionViewModel))("AvailableConsentQuestionLK")
            Else
                ' Drops archived questions from the cached list so only active ones can be chosen
                ' for new rows.
                Return ConsentQuestionLK.Where(Function(x) x.Archive = False).ToList
            End If

        End Get
    End Property

    ''' <summary>
    ''' Builds a fresh collection with one design-time row on each access, for use in designers.
    ''' </summary>
    Public Shared ReadOnly Property ContactConsentViewModelCollection_DesignMode() As ContactConsentViewModelCollection
        Get
            Dim MyNew As New ContactConsentViewModelCollection
            MyNew.vmList.Add(ContactConsentViewModel.ContactConsentViewModel_DesignMode)
            Return MyNew
        End Get
    End Property
#End Region
#Region "Display Strings"
    Public ReadOnly Property Role_ColLabel() As String
        Get
            ' Each label is fetched by key from Language, with the English text passed alongside
            ' the key.
            Return Language.GetLanguageString("Role_ColLabel", "Role")
        End Get
    End Property

    Public ReadOnly Property Question_ColLabel() As String
        Get
            Return Language.GetLanguageString("Question_ColLabel", "Question")
        End Get
    End Property
    Public ReadOnly Property Date_ColLabel() As String
        Get
            Return Language.GetLanguageString("Date_ColLabel", "Date")
        End Get
    End Property

    Public ReadOnly Property Consent_ColLabel() As String
        Get
            Return Language.GetLanguageString("Consent_ColLabel", "Consent Given")
        End Get
    End Property

    Public ReadOnly Property Contact_ColToolTip() As String
        Get
            Return Language.GetLanguageString("Contact_ColToolTip", "The type of Contact role the question applies to")
        End Get
    End Property
#End Region

#Region "Overrides"
#Region "Data Loading"
    Public Async Function GetItem(ByVal ID As Guid) As Task(Of ServerReplyContext)
        Dim MyTask As Task(Of ServerModelReplyContext(Of ContactConsentModel))
        Dim ServerReply As ServerModelReplyContext(Of ContactConsentModel)
        ' The proxy is disposed as soon as the reply arrives; the reply is handled afterwards.
        Using ContactConsentProxy As New ContactConsentProxy
            MyTask = ContactConsentProxy.GetContactConsentAsync(ID, False)
            ServerReply = Await MyTask
        End Using
        If ServerReply.Success Then
            If ServerReply.Model IsNot Nothing Then
                ' Only a successful reply carrying a model clears the list, so a missing record
                ' leaves the previous rows visible.
                vmList.Clear()
                Dim MyViewModel As New ContactConsentViewModel(Me, True) With {.ItemModelBase = ServerReply.Model}
                If IsDependancyViewModel = False Then
                    ' Lookups are loaded only by a standalone collection; a dependency reads them
                    ' from its parent.
                    LookupsLoaded = Await LoadLookups()
                End If
                SetSelected(intSelectedIndex:=-1)
                RaisePropertyChanged("vmList")
                RaisePropertyChanged("vmFilteredList")
            End If

        End If
        Return ServerReply
    End Function
    Public Async Function GetItemsByConsentQuestion(ByVal ConsentQuestion As Guid) As Task(Of ServerModelListReplyContext(Of ContactConsentModel))
        Dim MyTask As Task(Of ServerModelListReplyContext(Of ContactConsentModel))
        Dim ServerReply As ServerModelListReplyContext(Of ContactConsentModel)
        Using ContactConsentProxy As New ContactConsentProxy
            MyTask = ContactConsentProxy.GetContactConsentByConsentQuestionAsync(ConsentQuestion, False)
            ServerReply = Await MyTask
        End Using
        ' LoadList only swaps rows on success, but lookups below still load when the query failed.
        LoadList(ServerReply)
        If IsDependancyViewModel = False Then
            LookupsLoaded = Await LoadLookups()
        End If
        Return ServerReply
    End Function

    Public Async Function GetItemsByContactID(ByVal ContactID As Guid) As Task(Of ServerModelListReplyContext(Of ContactConsentModel))
        Dim MyTask As Task(Of ServerModelListReplyContext(Of ContactConsentModel))
        Dim ServerReply As ServerModelListReplyContext(Of ContactConsentModel)
        Using ContactConsentProxy As New ContactConsentProxy
            MyTask = ContactConsentProxy.GetContactConsentByContactIDAsync(ContactID, False)
            ServerReply = Await MyTask
        End Using
        LoadList(ServerReply)
        If IsDependancyViewModel = False Then
            LookupsLoaded = Await LoadLookups()
        End If
        Return ServerReply

    End Function


#End Region
#Region "Syncronise Items"
    ''' <summary>
    ''' Sync order is fixed: updated rows to the sync store, deleted IDs to the sync store, then the
    ''' full save of every pending row, then a refresh of each saved row's lookup entry. For
    ''' example, row A modified with ModifyProperties set, row B deleted and row C added with no
    ''' lookup row: A goes to the sync list, B's ID to the delete list, C to neither, and A, B and C
    ''' all go to UpdateContactConsentListAsync. With nothing pending, the empty ServerReplyContext
    ''' created first is returned.
    ''' </summary>
    Public Async Function UpdateListAsync() As Task(Of ServerReplyContext)
        Dim ServerReply As New ServerReplyContext
        Using ContactConsentProxy As New ContactConsentProxy

            Dim MyModelListToSync As New List(Of syncContactConsentModel)
            Dim MyModelIDListToSync As New List(Of Guid)

            For Each ItemListItem In Me.vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted)
                ' A deleted item always goes to the delete list; other items with a lookup row marked
                ' ModifyProperties go to the update sync list.
                If ItemListItem.LKContactConsentViewModel IsNot Nothing AndAlso ItemListItem.LKContactConsentViewModel.ModifyProperties AndAlso Not ItemListItem.ItemModelBase.IsDeleted Then
                    Dim MySyncObject As New syncContactConsentModel
                    With MySyncObject
                        .ContactConsent = ItemListItem.ContactConsent
                        .ContactID = ItemListItem.ContactID
                        .ConsentQuestion = ItemListItem.ConsentQuestion
                        .ConsentDate = ItemListItem.ConsentDate
                        .ConsentGiven = ItemListItem.ConsentGiven
                    End With
                    MyModelListToSync.Add(MySyncObject)
                Else
                    If ItemListItem.ItemModelBase.IsDeleted = True Then
                        MyModelIDListToSync.Add(ItemListItem.ContactConsent)
                    End If
                End If

            Next
            If MyModelListToSync.Count > 0 Then
                ServerReply = Await ContactConsentProxy.UpdateContactConsentListToSyncAsync(True, MyModelListToSync, False)
                ' A failed stage returns at once, so later stages (including the main save) never
                ' run for this call.
                If ServerReply.Success = False Then
                    Return ServerReply
                End If
            End If
            If MyModelIDListToSync.Count > 0 Then
                ServerReply = Await ContactConsentProxy.DeleteContactConsentListToSyncAsync(True, MyModelIDListToSync, False)
                If ServerReply.Success = False Then
                    Return ServerReply
                End If
            End If
            ' The same pending filter is applied again, so deleted rows are sent here alongside
            ' added and modified ones.
            Dim MyModelList As List(Of ContactConsentModel) = (From ContactConsentViewModel In Me.vmList Where ContactConsentViewModel.ItemModelBase IsNot Nothing AndAlso ContactConsentViewModel.ItemModelBase.IsAddedOrModifiedOrDeleted Select ContactConsentViewModel.ItemModel).ToList
            If MyModelList.Count > 0 Then
                ServerReply = Await ContactConsentProxy.UpdateContactConsentListAsync(MyModelList, False)
                If ServerReply.Success Then

                    For Each ItemListItem In Me.vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
                        ' Each added or modified row is queried one at a time; a failed lookup
                        ' reply is skipped and the row keeps its previous lookup data.
                        Dim MyLKReply = Await ContactConsentProxy.ContactConsentLookupItemAsync(ItemListItem.ContactConsent, False)
                        If MyLKReply.Success Then
                            If ItemListItem.LKContactConsentViewModel IsNot Nothing Then
                                ItemListItem.LKContactConsentViewModel.LKContactConsentModel = MyLKReply.Model
                            End If
                        End If
                    Next
                End If

                ' Progress advances whenever there were rows to save, whether or not the save
                ' succeeded.
                If ParentRecordCardViewModel IsNot Nothing Then
                    ParentRecordCardViewModel.UpdateProgress += 1
                End If
            End If
        End Using

        Return ServerReply

    End Function

#End Region
#Region "Load Lookups"
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        If LookupsLoaded Then
            Return True
        End If
        ' The flag is set before the await, so a second call made while the fetch is still in
        ' progress returns True at once instead of fetching again.
        LookupsLoaded = True
        If IsDependancyViewModel Then
            Return True
        End If
        Dim ConsentQuestionLKReply As ServerLKModelListReplyContext(Of LKConsentQuestionModel)
        Using ConsentQuestionProxy As New ConsentQuestionProxy
            ConsentQuestionLKReply = Await ConsentQuestionProxy.ConsentQuestionLookupAsync("", False)
        End Using

        Dim MyLK As New List(Of LKConsentQuestionViewModel)
        If ConsentQuestionLKReply.Success Then
            For Each LKModel In ConsentQuestionLKReply.ModelList
                Dim LKViewModel As New LKConsentQuestionViewModel With {.LKConsentQuestionModel = LKModel}
                MyLK.Add(LKViewModel)
            Next
            ConsentQuestionLK = MyLK
        Else
            ' On failure an empty list is stored, so AvailableConsentQuestionLK can still filter
            ' it.
            ConsentQuestionLK = New List(Of LKConsentQuestionViewModel)
        End If
        RaisePropertyChanged("AvailableConsentQuestionLK")
        RaisePropertyChanged("ConsentQuestion_DisplayName")
        RaisePropertyChanged("ConsentQuestion_DisplayName")

        Return True
    End Function

#End Region
#End Region
#Region "Contact Lookups"
    Public Async Function LoadContactConsentLookupsForContactAsync(ByVal ContactID As Guid, ByVal ContactCategory As Integer) As Task(Of ServerReplyContext)
        ' Makes sure the standalone lookup cache is filled before the contact's rows are built.
        Await LoadLookups()
        Dim LKResults As List(Of LKConsentQuestionModel)
        Using LKConsentQuestionProxy As New ConsentQuestionProxy
            Dim LKSelectCriteria As String = ""
            ' Only a positive category adds a filter; for example 3 gives ContactCategory='3'.
            ' Zero or a negative category leaves the criteria as initialised.
            If ContactCategory > 0 Then
                LKSelectCriteria = String.Format("ContactCategory='{0}'", ContactCategory)
            End If

            Dim LKReply As ServerLKModelListReplyContext(Of LKConsentQuestionModel) = Await LKConsentQuestionProxy.ConsentQuestionLookupAsync(LKSelectCriteria, False)
            If LKReply.Success Then
                LKResults = LKReply.ModelList
            Else
                ' A failed question query returns before the contact's rows are requested, leaving
                ' vmList unchanged.
                Return LKReply.ToServerReplyContext
            End If
        End Using

        Using ContactConsentProxy As New ContactConsentProxy

            Dim LinkReply As ServerModelListReplyContext(Of LKContactConsentModel) = Await ContactConsentProxy.ContactConsentLookupByContactIDAsync(ContactID, False)
            If LinkReply.Success Then
                vmList.Clear()
                For Each LKModel In LinkReply.ModelList
                    'filter the reply based on the ContactCategory criteria passed and returned by the questions query
                    If ContactCategory = 0 OrElse LKResults.Exists(Function(x) x.ConsentQuestion = LKModel.ConsentQuestion) Then
                        Dim MyViewModel As ContactConsentViewModel
                        ' These rows carry only a lookup view model and no ItemModelBase, so
                        ' UpdateListAsync and IncrementUpdateStages treat them as having no
                        ' pending changes.
                        MyViewModel = New ContactConsentViewModel(Me, True) With {.LKViewModel = New LKContactConsentViewModel With {.LKContactConsentModel = LKModel, .ParentCollection = Nothing}}
                    End If
                Next
                SetSelected(intSelectedIndex:=-1)
                ' Only vmFilteredLK is announced here; vmList and vmFilteredList raise no
                ' notification on this path.
                RaisePropertyChanged("vmFilteredLK")
            End If
            Return LinkReply.ToServerReplyContext
        End Using
    End Function

#End Region
End Class
