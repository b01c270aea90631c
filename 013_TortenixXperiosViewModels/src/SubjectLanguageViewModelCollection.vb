#Region " Imports "

Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core

#End Region 'Imports

#Region " SubjectLanguageViewModelCollection "

''' <summary>
''' Holds the subject–language rows for one parent screen. When IsDependancyViewModel is True,
''' lookup lists are read from ParentViewModel, so the parent must expose "LanguageLK" and
''' "AvailableLanguageLK".
''' </summary>
Public Class SubjectLanguageViewModelCollection
    Inherits ListBaseViewModelCollection(Of SubjectLanguageViewModel)

#Region " Constructors "

    ''' <summary>
    ''' IsDependancyViewModel defaults to True. A standalone list must pass False, or it will
    ''' read its lookups from the parent and never load its own.
    ''' </summary>
    Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional IsDependancyViewModel As Boolean = True)
        ' The base is constructed first, so the root, the parent and the flags are in place
        ' before InitialiseViewModel runs.
        MyBase.New()

        Me.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel
        Me.ComplexViewModel = False
        Me.InitialiseViewModel()
    End Sub

#End Region 'Constructors

#Region " i_ColLabel "

    ''' <summary>
    ''' ColLabel for model Language.
    ''' If there is a user defined label then this is returned otherwise the database defined
    ''' "ColLabel" extended property is returned.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Language_ColLabel() As String
        Get
            ' A user-defined label wins. Otherwise the language string is used, with the
            ' second argument as its default text.
            Dim sLabel As String = ""
            If Me.UserGetLabelDsc("Language", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("Language", "Language")
            End If
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' ColLabel for model Subject.
    ''' If there is a user defined label then this is returned otherwise the database defined
    ''' "ColLabel" extended property is returned.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Subject_ColLabel() As String
        Get
            Dim sLabel As String = ""
            If Me.UserGetLabelDsc("Subject", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("Subject", "Subject")
            End If
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' ColLabel for model SubjectDsc.
    ''' If there is a user defined label then this is returned otherwise the database defined
    ''' "ColLabel" extended property is returned.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property SubjectDsc_ColLabel() As String
        Get
            Dim sLabel As String = ""
            If Me.UserGetLabelDsc("SubjectDsc", sLabel) = False Then
                ' SubjectDsc falls back to the same default text as Subject, so both columns
                ' read "Subject" unless they are relabelled.
                sLabel = XperiosLanguage.GetLanguageString("SubjectDsc", "Subject")
            End If
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' ColLabel for model SubjectLanguage.
    ''' If there is a user defined label then this is returned otherwise the database defined
    ''' "ColLabel" extended property is returned.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property SubjectLanguage_ColLabel() As String
        Get
            Dim sLabel As String = ""
            If Me.UserGetLabelDsc("SubjectLanguage", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("SubjectLanguage", "Subject Language")
            End If
            Return sLabel
        End Get
    End Property

#End Region 'i_ColLabel

#Region " Stages "

    ''' <summary>
    ''' If there are items in the list that have been marked as added or modified they the update stages is incremented
    ''' so as to prompt the user to save any changes that have been made to the list.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub IncrementUpdateStages()

        ' Adds one stage per call, however many rows are pending. For example, three modified
        ' rows and one deleted row still add 1.0 to UpdateStages.
        If MyBase.RootViewModel Is Nothing = False Then
            ' Rows without an ItemModelBase are ignored, so lookup-only rows never count as
            ' pending edits.
            If (From x In Me.VmList
                Where x.ItemModelBase Is Nothing = False _
                AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
                MyBase.RootViewModel.UpdateStages += 1.0F
            End If
        End If

    End Sub

#End Region 'Stages

#Region " Lookup "

    ''' <summary>
    ''' LanguageLK_LKValue.Get
    ''' This value is used to reference the list of possible values in the DefaultSelectionCollection
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property LanguageLK() As List(Of LKLanguageViewModel)
        Get
            ' When this list is a dependency, the getter ignores m_LanguageLK. A value
            ' assigned through the setter is only seen when IsDependancyViewModel is False.
            If Me.IsDependancyViewModel = True Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKLanguageViewModel))("LanguageLK")
            Else
                Return Me.m_LanguageLK
            End If
        End Get
        Set(value As List(Of LKLanguageViewModel))
            Me.m_LanguageLK = value
        End Set
    End Property
    Private m_LanguageLK As List(Of LKLanguageViewModel)

    ''' <summary>
    ''' Get a list of the possible values that this lookup can have
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property AvailableLanguageLK() As List(Of LKLanguageViewModel)
        Get
            If Me.IsDependancyViewModel = True Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKLanguageViewModel))("AvailableLanguageLK")
            Else
                ' The available choices are LanguageLK filtered for the "Language" column, so
                ' they stay empty until LoadLookupsAsync has filled LanguageLK.
                Return Me.FilterLookup(Of LKLanguageViewModel)("Language", Me.LanguageLK)
            End If
        End Get
    End Property


#End Region 'Lookup

#Region " Lists "

    ''' <summary>
    ''' Get Lookup List.
    ''' Retrieve the list of items that make up the lookup values that a parent ViewModel can select from.
    ''' This is a simple method in the sense that only the core list fields are return deep therefore not 
    ''' retrieving linking fields that further specify the records. (As may be used for a more complex lookup)
    ''' </summary>
    ''' <param name="Predicate">Search criteria to filter the list</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Async Function GetLookupListAsync(Optional Predicate As String = "", Optional ClearList As Boolean = True) As Task(Of Core.ServerReplyContext)

        ' The list is cleared before the fetch. If the service call fails, the list is left
        ' empty rather than restored.
        If ClearList Then
            VmList.Clear()
        End If
        Using DataProxy As New SubjectLanguageProxy(Me.UseMaster, False)

            Dim serverReply As ServerLKModelListReplyContext(Of LKSubjectLanguageModel) = Await DataProxy.SubjectLanguageLookupAsync(Predicate)

            If serverReply.Success = False Then
                Return serverReply.ToServerReplyContext
            End If

            ' Rows are awaited one at a time in the server's order, so load time grows with
            ' the number of rows returned.
            For Each model As LKSubjectLanguageModel In serverReply.ModelList
                Await New SubjectLanguageViewModel(Me, True, Nothing, New ViewModels.LKSubjectLanguageViewModel With {.LKSubjectLanguageModel = model}, False).InitialiseDataloadAsync
            Next

        End Using

        ' On success the collection list is refreshed and a fresh reply is returned, not the
        ' server's reply.
        Call Me.RefreshCollectionList()

        Return New ServerReplyContext

    End Function

    ''' <summary>
    ''' Get Lookup List.
    ''' Retrieve the list of items that make up the lookup values that a parent ViewModel can select from.
    ''' This is a simple method in the sense that only the core list fields are return deep therefore not 
    ''' retrieving linking fields that further specify the records. (As may be used for a more complex lookup)
    ''' </summary>
    ''' <param name="Language">Link to Language</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Async Function GetLookupByLanguageAsync(Language As System.Guid, Optional ClearList As Boolean = True) As Task(Of Core.ServerReplyContext)

        If ClearList Then
            VmList.Clear()
        End If
        Using DataProxy As New SubjectLanguageProxy(Me.UseMaster, False)

            Dim serverReply As ServerLKModelListReplyContext(Of LKSubjectLanguageModel) = Await DataProxy.SubjectLanguageLookupByLanguageAsync(Language)

            If serverReply.Success = False Then
                Return serverReply.ToServerReplyContext
            End If

            For Each model As LKSubjectLanguageModel In serverReply.ModelList

                'if we are not clearing the the list then check that the 
                'model is not already in the list
                If ClearList = False _
                    AndAlso (From x In Me.VmList
                             Where x.SubjectLanguage = model.SubjectLanguage).Any Then
                    Continue For
                End If

                Await New SubjectLanguageViewModel(Me, True, Nothing, New ViewModels.LKSubjectLanguageViewModel With {.LKSubjectLanguageModel = model}, False).InitialiseDataloadAsync

            Next

        End Using

        Return New ServerReplyContext

    End Function

    ''' <summary>
    ''' Get Lookup List.
    ''' Retrieve the list of items that make up the lookup values that a parent ViewModel can select from.
    ''' This is a simple method in the sense that only the core list fields are return deep therefore not 
    ''' retrieving linking fields that further specify the records. (As may be used for a more complex lookup)
    ''' </summary>
    ''' <param name="Subject">Link to Subject</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Async Function GetLookupBySubjectAsync(Subject As System.Guid, Optional ClearList As Boolean = True) As Task(Of Core.ServerReplyContext)

        If ClearList Then
            VmList.Clear()
        End If
        Using DataProxy As New SubjectLanguageProxy(Me.UseMaster, False)

            Dim serverReply As ServerLKModelListReplyContext(Of LKSubjectLanguageModel) = Await DataProxy.SubjectLanguageLookupBySubjectAsync(Subject)

            If serverReply.Success = False Then
                Return serverReply.ToServerReplyContext
            End If

            For Each model As LKSubjectLanguageModel In serverReply.ModelList

                'if we are not clearing the the list then check that the 
                'model is not already in the list
                If ClearList = False _
                    AndAlso (From x In Me.VmList
                             Where x.SubjectLanguage = model.SubjectLanguage).Any Then
                    Continue For
                End If

                Await New SubjectLanguageViewModel(Me, True, Nothing, New ViewModels.LKSubjectLanguageViewModel With {.LKSubjectLanguageModel = model}, False).InitialiseDataloadAsync

            Next

        End Using

        Return New ServerReplyContext

    End Function

    ''' <summary>
    ''' Get Lookup List.
    ''' Retrieve the list of items that make up the lookup values that a parent ViewModel can select from.
    ''' This is a simple method in the sense that only the core list fields are return deep therefore not 
    ''' retrieving linking fields that further specify the records. (As may be used for a more complex lookup)
    ''' </summary>
    ''' <param name="Subject">Link to Subject</param>
    ''' <param name="SubjectLanguage">Link to SubjectLanguage</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Async Function GetLookupBySubjectSubjectLanguageAsync(Subject As System.Guid, SubjectLanguage As System.Guid, Optional ClearList As Boolean = True) As Task(Of Core.ServerReplyContext)

        If ClearList Then
            VmList.Clear()
        End If
        Using DataProxy As New SubjectLanguageProxy(Me.UseMaster, False)

            Dim serverReply As ServerLKModelListReplyContext(Of LKSubjectLanguageModel) = Await DataProxy.SubjectLanguageLookupBySubjectSubjectLanguageAsync(Subject, SubjectLanguage)

            If serverReply.Success = False Then
                Return serverReply.ToServerReplyContext
            End If

            ' Unlike the other lookup loaders, this one does not check for duplicates.
            ' Appending with ClearList False can add a second row with a key that is already
            ' present.
            For Each model As LKSubjectLanguageModel In serverReply.ModelList

                Await New SubjectLanguageViewModel(Me, True, Nothing, New ViewModels.LKSubjectLanguageViewModel With {.LKSubjectLanguageModel = model}, False).InitialiseDataloadAsync

            Next

        End Using

        Return New ServerReplyContext

    End Function

    ''' <summary>
    ''' Get Item.
    ''' Used to get a single row from the database and make it the only item in the list. It can also be used
    ''' to refresh a rows data to reflect changes made in other processes.
    ''' </summary>
    ''' <param name="ID">The primary key of the requested item</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Async Function GetItemAsync(ID As System.Guid) As System.Threading.Tasks.Task(Of Core.ServerReplyContext)

        Dim DataProxy As New SubjectLanguageProxy(Me.UseMaster, False)

        Dim serverReply As ServerModelReplyContext(Of SubjectLanguageModel) = Await DataProxy.GetSubjectLanguageModelAsync(ID)
        ' The list is cleared only after a successful fetch that returned a model. A failure,
        ' or a success with no model, leaves the current rows in place, and the reply is
        ' returned unchanged.
        If serverReply.Success _
            AndAlso serverReply.Model Is Nothing = False Then

            'create new viewmodel
            Me.VmList.Clear()

            Await New SubjectLanguageViewModel(Me, True, serverReply.Model, Nothing, False).InitialiseDataloadAsync

            If Me.IsDependancyViewModel = False Then
                ' LoadLookupsAsync always returns True, so LookupsLoaded is True after this
                ' call even if the language fetch failed.
                Me.LookupsLoaded = Await Me.LoadLookupsAsync
            End If

            RaisePropertyChanged("VmList")
            RaisePropertyChanged("VmFilteredList")

        End If

        Return serverReply

    End Function

    ''' <summary>
    ''' Get List.
    ''' Used to get a list of rows from the database that will populate the list in a "ManySingle" viewmodel
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)

        Using DataProxy As New SubjectLanguageProxy(Me.UseMaster, False)

            Dim serverReply As ServerModelListReplyContext(Of SubjectLanguageModel) = Await DataProxy.GetSubjectLanguageModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)
            ' Offset 0 clears the list, and any later offset appends. For example, Offset 0
            ' with Take 50 replaces the rows, then Offset 50 with Take 50 adds the next page.
            Await Me.LoadListAsync(serverReply, Offset = 0)

            Return serverReply.ToServerReplyContext

        End Using

    End Function

    ''' <summary>
    ''' Get Items For Language.
    ''' Used to populate a list by a Link to Language
    ''' </summary>
    ''' <param name="Language">Link to Language</param>
    ''' <param name="ClearList">Optional value to tell the code to clear the list first. Defaults to not clearing the list</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Async Function GetItemsByLanguageAsync(Language As System.Guid, Optional ClearList As Boolean = False) As System.Threading.Tasks.Task(Of ServerModelListReplyContext(Of SubjectLanguageModel))

        'get new data from persistance store
        Dim DataProxy As New SubjectLanguageProxy(Me.UseMaster, False)

        Dim oServerReply As ServerModelListReplyContext(Of SubjectLanguageModel) = Await DataProxy.GetSubjectLanguageModelListByLanguageAsync(Language)
        ' If the reply failed, the rows are left untouched, but lookups are still loaded and
        ' the failed reply is returned for the caller to check.
        Await Me.LoadListAsync(oServerReply, ClearList)

        If Me.IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync
        End If

        Return oServerReply

    End Function

    ''' <summary>
    ''' Get Items for a Subject.
    ''' Used to populate a list by a Link to Subject
    ''' </summary>
    ''' <param name="Subject">Link to Subject</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Async Function GetItemsBySubjectAsync(Subject As System.Guid, Optional ClearList As Boolean = False) As System.Threading.Tasks.Task(Of ServerModelListReplyContext(Of SubjectLanguageModel))

        'get new data from persistance store
        Dim DataProxy As New SubjectLanguageProxy(Me.UseMaster, False)

        Dim oServerReply As ServerModelListReplyContext(Of SubjectLanguageModel) = Await DataProxy.GetSubjectLanguageModelListBySubjectAsync(Subject)
        Await Me.LoadListAsync(oServerReply, ClearList)

        If Me.IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync
        End If

        Return oServerReply

    End Function

    ''' <summary>
    ''' Get Item Subject SubjectLanguage.
    ''' Used to get a single row from the database but with keys of multiple links to specify the record.
    ''' </summary>
    ''' <param name="Subject"></param>
    ''' <param name="SubjectLanguage"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Async Function GetItemsBySubjectSubjectLanguageAsync(Subject As System.Guid, SubjectLanguage As System.Guid, Optional ClearList As Boolean = False) As System.Threading.Tasks.Task(Of ServerModelListReplyContext(Of SubjectLanguageModel))

        'get new data from persistance store
        Dim DataProxy As New SubjectLanguageProxy(Me.UseMaster, False)

        Dim oServerReply As ServerModelListReplyContext(Of SubjectLanguageModel) = Await DataProxy.GetSubjectLanguageModelListBySubjectSubjectLanguageAsync(Subject, SubjectLanguage)
        Await Me.LoadListAsync(oServerReply, ClearList)

        If Me.IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync
        End If

        Return oServerReply

    End Function

    ''' <summary>
    ''' Load List.
    ''' Used to clear the collection list and load it with the supplied models.
    ''' </summary>
    ''' <param name="ServerReply"></param>
    ''' <param name="ClearList">Setting this value to False will preserve any existing rows and add the retrieved list to the collection.
    ''' The default is to clear the existing rows.
    ''' </param>
    ''' <remarks></remarks>
    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of SubjectLanguageModel), Optional ClearList As Boolean = True) As Task

        ' A failed reply neither clears the list nor raises change notifications.
        If ServerReply.Success Then

            If ClearList Then
                Me.VmList.Clear()
            End If

            For Each oItem As SubjectLanguageModel In ServerReply.ModelList
                Await New SubjectLanguageViewModel(Me, True, oItem, Nothing, False).InitialiseDataloadAsync
            Next

            RaisePropertyChanged("VmList")
            RaisePropertyChanged("VmFilteredList")
        End If

    End Function

    ''' <summary>
    ''' Load Dependant List.
    ''' Used to load the dependant list.
    ''' </summary>
    ''' <param name="ItemList"></param>
    ''' <remarks></remarks>
    Public Async Function LoadDependantListAsync(ItemList As List(Of SubjectLanguageModel)) As Task

        For Each oItem As SubjectLanguageModel In ItemList

            ' Rows are matched on the SubjectLanguage key. A match has its model replaced
            ' instead of a second row being added, and rows missing from ItemList stay in the
            ' list.
            Dim viewModel As SubjectLanguageViewModel = (From x As SubjectLanguageViewModel In Me.VmList
                                                         Where x.SubjectLanguage = oItem.SubjectLanguage).FirstOrDefault
            If viewModel Is Nothing Then
                viewModel = New SubjectLanguageViewModel(Me, True, oItem, Nothing, False)
            Else
                'update model
                viewModel.ItemModel = oItem
            End If

            ' Initialisation comes before GetLinkedTablesAsync, so linked tables are fetched
            ' for a fully loaded row.
            Await viewModel.InitialiseDataloadAsync

            Await viewModel.GetLinkedTablesAsync

        Next

    End Function

#End Region 'Lists

#Region " Update "

    ''' <summary>
    ''' Updates the persiatance store with changes made to the cached DataList.
    ''' Only records marked as Addded, Deleted or Modified will be sent to the server.
    ''' </summary>
    ''' <param name="ObjectStateAction"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Async Function UpdateListAsync(Optional ObjectStateAction As DataEnums.ObjectStateActionEnum = DataEnums.ObjectStateActionEnum.Undefined) As Task(Of ServerReplyContext)

        ' Save order: before-process hooks for every row, before-update hooks for changed
        ' rows, save, refresh of lookup models, sync, after-update hooks, after-process hooks
        ' for every row, then acceptance. Any failed step returns at once, the later steps do
        ' not run, and no changes are accepted, so the same rows are sent again on the next
        ' save.
        Dim paramObjectStateAction As DataEnums.ObjectStateActionEnum = ObjectStateAction
        Dim serverReply As New Core.ServerReplyContext

        Using DataProxy As New SubjectLanguageProxy(Me.UseMaster, False)

            Dim modelList As List(Of SubjectLanguageModel)

            ' This hook runs for every row, including unchanged rows and rows without an
            ' ItemModelBase.
            For Each viewmodel As SubjectLanguageViewModel In Me.VmList

                'before update process user code
                serverReply = Await viewmodel.BeforeUpdateProcessUserCodeAsync
                If serverReply.Success = False Then
                    Return serverReply
                End If

            Next

            '
            ' for each item in our list that has an item that needs to be updated
            ' then better call the beforepUpdateUserCodeAsync sub
            For Each viewmodel As SubjectLanguageViewModel In From x In Me.VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(paramObjectStateAction)

                'before update user code
                serverReply = Await viewmodel.BeforeUpdateUserCodeAsync
                If serverReply.Success = False Then
                    Return serverReply
                End If

            Next

            '=============================================================
            ' Any records that need adding or modifying then we better try.
            '=============================================================

            'get records that need to be persisted
            modelList = (From row As SubjectLanguageViewModel In Me.VmList
                         Where row.ItemModelBase IsNot Nothing AndAlso row.ItemModelBase.IsUpdateRequired(paramObjectStateAction)).Select(Function(SubjectLanguageViewModel) SubjectLanguageViewModel.ItemModel).ToList

            'if there are records to persist then persist them
            If modelList.Count > 0 Then

                ' All changed rows go to the service in one call. If that call fails, the
                ' sync, the hooks and the acceptance are all skipped.
                serverReply = Await DataProxy.UpdateSubjectLanguageModelListAsync(modelList)
                If serverReply.Success = False Then
                    Return serverReply
                End If

                '
                ' Updating any foreignlinks that have been modified or added in the list
LoadLinkingTable:
                If serverReply.Success Then

                    ' WasAddedOrModified picks the rows that this save wrote. Their lookup
                    ' models are reloaded so that display values match what the server stored.
                    For Each viewmodel As SubjectLanguageViewModel In From x In Me.VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified

                        Dim oServerReply As ServerLKModelReplyContext(Of LKSubjectLanguageModel) = Await DataProxy.SubjectLanguageLookupItemAsync(viewmodel.SubjectLanguage)
                        ' A row without an LK view model, or with no model returned, keeps its
                        ' old lookup values without any error.
                        If oServerReply.Success _
                            AndAlso viewmodel.LKSubjectLanguageViewModel IsNot Nothing _
                            AndAlso oServerReply.Model Is Nothing = False Then
                            'synch the return model with the original
                            viewmodel.LKSubjectLanguageViewModel.LKSubjectLanguageModel = oServerReply.Model
                        End If

                    Next
                Else
                    Return serverReply
                End If

                '
                ' need to build a list of updates and then treat the list en-mass
                Dim updateList As New List(Of SubjectLanguageModel)
                Dim deleteList As New List(Of System.Guid)

                '
                ' Sync the list with the database
syncList:
                ' Only rows whose LK view model has ModifyProperties set take part in the
                ' sync. Other changed rows are saved above but not synced.
                For Each row As SubjectLanguageViewModel In From x In Me.VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(paramObjectStateAction)

                    If row.LKSubjectLanguageViewModel IsNot Nothing AndAlso row.LKSubjectLanguageViewModel.ModifyProperties Then
                        If row.ItemModel.IsAddedOrModified Then
                            ' A new model is built with just these four fields, so the sync
                            ' call never receives the row's own model object.
                            Dim Model As New SubjectLanguageModel
                            Model.SubjectLanguage = row.SubjectLanguage
                            Model.Subject = row.Subject
                            Model.Language = row.Language
                            Model.SubjectDsc = row.SubjectDsc
                            updateList.Add(Model)
                        Else
                            ' A deleted row is sent for sync by its key only.
                            If row.ItemModelBase.IsDeleted Then
                                deleteList.Add(row.SubjectLanguage)
                            End If
                        End If
                    End If

                Next

                ' Updates are synced before deletes. An empty list skips its call, and a
                ' failure stops before the delete sync.
                If updateList.Count > 0 Then
                    serverReply = Await DataProxy.UpdateSubjectLanguageListToSyncAsync(True, updateList)
                    If serverReply.Success = False Then
                        Return serverReply
                    End If
                End If

                If deleteList.Count > 0 Then
                    serverReply = Await DataProxy.DeleteSubjectLanguageListToSyncAsync(True, deleteList)
                    If serverReply.Success = False Then
                        Return serverReply
                    End If
                End If

                'after update user code
                For Each row As SubjectLanguageViewModel In From x In Me.VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted

                    serverReply = Await row.AfterUpdateUserCodeAsync
                    If serverReply.Success = False Then
                        Return serverReply
                    End If

                Next

                'update progress
                If MyBase.RootViewModel Is Nothing = False Then
                    ' Progress goes up by one per save that had changes, and not at all when
                    ' no row needed saving.
                    MyBase.RootViewModel.UpdateProgress += 1.0F
                End If

            End If

            'after update process user code
            For Each viewmodel As SubjectLanguageViewModel In Me.VmList

                serverReply = Await viewmodel.AfterUpdateProcessUserCodeAsync
                If serverReply.Success = False Then
                    ' When this hook fails, the failing row is marked not modified before
                    ' returning. The rows after it do not run the hook, and no changes are
                    ' accepted.
                    viewmodel.Modified = False
                    Return serverReply
                End If

            Next

            'accept changesFor all updated Or deleted records
            For Each oViewModel As SubjectLanguageViewModel In (From x In Me.VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(paramObjectStateAction)).ToList

                oViewModel.ItemModel.AcceptAllChanges()

                ' Rows still in the Deleted state after acceptance are dropped from the list,
                ' so they are not sent again.
                If oViewModel.ItemModel.ObjectState = DataEnums.ObjectStateEnum.Deleted Then
                    Me.VmList.Remove(oViewModel)
                End If

            Next

            ' Returns the last reply set above. With an empty list this is the new, untouched
            ' ServerReplyContext.
            Return serverReply

        End Using

    End Function

#End Region 'Update

#Region " Lookups "

    ''' <summary>
    ''' If the ViewModel does not have dependant ViewModels then override this function to
    ''' load all Lookup ViewModels.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)


        ' The fetch runs at most once. A dependency list is marked as loaded without fetching,
        ' because its lookups come from the parent.
        If Me.LookupsLoaded = False Then
            If Me.IsDependancyViewModel = False Then

                Dim proxy As New LanguageProxy(Me.UseMaster, False)


                Dim oServerReply As Core.ServerLKModelListReplyContext(Of LKLanguageModel) = Await proxy.LanguageLookupAsync("")

                Dim oLookupList As New List(Of LKLanguageViewModel)

                If oServerReply.Success Then

                    For Each oModel As LKLanguageModel In oServerReply.ModelList
                        oLookupList.Add(New ViewModels.LKLanguageViewModel With {.LKLanguageModel = oModel})
                    Next

                    ' Assigned through the property, so m_LanguageLK holds the new list.
                    Me.LanguageLK = oLookupList

                Else

                    ' A failed fetch leaves an empty list rather than Nothing. LookupsLoaded
                    ' is still set below, so the fetch is not retried.
                    Me.LanguageLK = New List(Of LKLanguageViewModel)

                End If

                ' AvailableLanguageLK is derived from LanguageLK, so it must be notified
                ' whenever LanguageLK is replaced.
                Me.RaisePropertyChanged("AvailableLanguageLK")
                Me.RaisePropertyChanged("Language_DisplayName")


            End If

            Me.LookupsLoaded = True
        End If

        Return True

    End Function

#End Region 'Lookups

#Region " RootViewModel items issue "

    Overrides Async Function CurrentListViewModelChangedAsync(Value As SubjectLanguageViewModel) As Task(Of Boolean)

        '
        ' Make sure the buttons are synced
        Me.ToolbarCoordinator.RefreshToolbarOnce()

        Return Await MyBase.CurrentListViewModelChangedAsync(Value)

    End Function

#End Region 'RootViewModel items issue

#Region " Item Navigation "

    ''' <summary>
    ''' Get Lookup Item.
    ''' Retrieve a single lookup item from the list and return it wrapped in a
    ''' TableLKViewModel given the Primary key.
    ''' </summary>
    ''' <param name="ID">The value of the Primary key field</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Async Function GetLookupItemAsync(ID As System.Guid) As Task(Of ServerObjectReplyContext(Of SubjectLanguageViewModel))

        Dim oServerReply As New ServerObjectReplyContext(Of SubjectLanguageViewModel)
        Dim oLKViewModel As SubjectLanguageViewModel

        Using DataProxy As New SubjectLanguageProxy(Me.UseMaster, False)

            Dim oServerLKModelReplyContext As ServerLKModelReplyContext(Of LKSubjectLanguageModel) = Await DataProxy.SubjectLanguageLookupItemAsync(ID)
            If oServerLKModelReplyContext.Success Then

                ' The row is built from the lookup model only, with no full item model
                ' attached.
                oLKViewModel = New SubjectLanguageViewModel(Me, True, Nothing, New LKSubjectLanguageViewModel With {.LKSubjectLanguageModel = oServerLKModelReplyContext.Model}, False)
                Await oLKViewModel.InitialiseDataloadAsync

                oServerReply.ReplyObject = oLKViewModel
                ' The item becomes the current list item only after its data load has
                ' finished.
                Await Me.SetCurrentListItemAsync(oLKViewModel)

            Else

                'return the response from the server
                oServerReply.SetError(oServerLKModelReplyContext.ErrorContext, "")
                'return the reply
                Return oServerReply

            End If

        End Using

        Return oServerReply

    End Function

#End Region 'Item Navigation

End Class

#End Region ' SubjectLanguageViewModelCollection
