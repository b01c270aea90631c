' Keeps the client-side list of exam-board/subject links and moves it between the screen and the
' server through ExamBoardSubjectProxy. Loaders clear or merge VmList, then build one
' ExamBoardSubjectViewModel per server model or lookup model and await its
' InitialiseDataloadAsync. UpdateListAsync sends pending changes in a fixed order of user-code
' hooks, a batch update, lookup refresh, sync-list calls and change acceptance, and stops at the
' first failed reply. When IsDependancyViewModel is True the lookup lists are read from the parent
' by name; otherwise this collection loads and holds its own through LoadLookupsAsync.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Public Class ExamBoardSubjectViewModelCollection
    Inherits ListBaseViewModelCollection(Of ExamBoardSubjectViewModel)

    ''' <summary>
    ''' RootViewModel goes through SetRootViewModel, while the parent and dependency flag are set
    ''' directly. All three are set before InitialiseViewModel runs.
    ''' </summary>
    Public Sub New(RootViewModel as IUpdateableViewModel, ParentViewModel as IUpdateableViewModel, Optional byVal IsDependancyViewModel as Boolean = true)

        Call Me.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel

        me.ComplexViewModel = false
        call me.InitialiseViewModel
    End Sub

    Public ReadOnly property ExamBoard_ColLabel as String
        get
            dim colLabel as string = ""
            ' If UserGetLabelDsc returns True, the value it left in colLabel is returned.
            ' Otherwise the language string for the same key is used, with the English text as its
            ' default.
            if me.UserGetLabelDsc("ExamBoard", colLabel) Then
            Else
                colLabel = XperiosLanguage.GetLanguageString("ExamBoard", "Exam Board")
            End If
            Return colLabel
        end get
    End Property

    Public ReadOnly property ExamBoardSubject_ColLabel as String
        get
            dim colLabel as string = ""
            ' Same lookup order as ExamBoard_ColLabel: a user label first, then the language
            ' string keyed "ExamBoardSubject".
            if me.UserGetLabelDsc("ExamBoardSubject", colLabel) Then
            Else
                colLabel = XperiosLanguage.GetLanguageString("ExamBoardSubject", "Exam Board Subject")
            End If
            Return colLabel
        end get
    End Property

    Public ReadOnly property Subject_ColLabel as String
        get
            dim colLabel as string = ""
            ' Same lookup order as ExamBoard_ColLabel, keyed "Subject".
            if me.UserGetLabelDsc("Subject", colLabel) Then
            Else
                colLabel = XperiosLanguage.GetLanguageString("Subject", "Subject")
            End If
            Return colLabel
        end get
    End Property

 
    ''' <summary>
    ''' Adds at most one stage per call, whatever the number of changed items. For example, three
    ''' items with one modified raise UpdateStages by 1, and no changed items leave it untouched.
    ''' UpdateListAsync raises UpdateProgress once in the same case, when it has items to send.
    ''' </summary>
    Public Overloads Sub IncrementUpdateStages()
        If me.RootViewModel IsNot Nothing
            ' Items whose ItemModelBase is Nothing are skipped rather than dereferenced.
            IF me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted()).Count <> 0 Then
                Me.RootViewModel.UpdateStages += 1
            End If
        End If
    End Sub

    Public Property ExamBoardLK As List(Of LKExamBoardViewModel)
        Get
            ' In dependency mode the parent's "ExamBoardLK" value is returned by name. The setter
            ' still writes m_ExamBoardLK, but this getter never reads that field while the flag is
            ' True.
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKExamBoardViewModel))("ExamBoardLK")
            Else
                Return m_ExamBoardLK
            End If
        End Get
        set(value As List(Of LKExamBoardViewModel))
            m_ExamBoardLK = value
        end set
    End Property
    private m_ExamBoardLK as List(Of LKExamBoardViewModel)


    Public ReadOnly property AvailableExamBoardLK as List(Of LKExamBoardViewModel)
        get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKExamBoardViewModel))("AvailableExamBoardLK")
            Else
                ' Computed on every read by passing the full lookup to FilterLookup with the
                ' column name "ExamBoard". Changes only reach bindings when LoadLookupsAsync
                ' raises "AvailableExamBoardLK".
                Return me.FilterLookup(Of LKExamBoardViewModel)("ExamBoard",me.ExamBoardLK)
            End If
        end get
    End Property

    Public Property SubjectLK As List(Of LKSubjectViewModel)
        Get
            ' Mirrors ExamBoardLK: the parent's "SubjectLK" in dependency mode, otherwise the
            ' field filled by LoadLookupsAsync.
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKSubjectViewModel))("SubjectLK")
            Else
                Return m_SubjectLK
            End If
        End Get
        set(value As List(Of LKSubjectViewModel))
            m_SubjectLK = value
        end set
    End Property
    private m_SubjectLK as List(Of LKSubjectViewModel)


    Public ReadOnly property AvailableSubjectLK as List(Of LKSubjectViewModel)
        get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKSubjectViewModel))("AvailableSubjectLK")
            Else
                ' Filtered on each read against the "Subject" column, just as AvailableExamBoardLK
                ' is.
                Return me.FilterLookup(Of LKSubjectViewModel)("Subject",me.SubjectLK)
            End If
        end get
    End Property

    Public Overloads Async Function GetLookupBySubjectAsync(Subject As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        ' With ClearList False, existing items stay and server rows whose ExamBoardSubject is
        ' already in VmList are skipped. This lets several subjects be merged without duplicates.
        if ClearList then
            Me.VmList.Clear()
        End If

        using oDA As New ExamBoardSubjectProxy(me.UseMaster, false)
            Dim serverReply = Await oDA.ExamBoardSubjectLookupBySubjectAsync(Subject)

            ' On failure the list may already have been cleared. The server reply is converted and
            ' returned.
            if serverReply.Success then
                For each mItem as LKExamBoardSubjectModel in serverReply.ModelList
                    If ClearList then
                        dim oVm as ExamBoardSubjectViewModel = new ExamBoardSubjectViewModel(Me, true, Nothing, new LKExamBoardSubjectViewModel() with {.LKExamBoardSubjectModel = mItem}, False)
                        Await oVm.InitialiseDataloadAsync()
                    Else
                        if not VmList.Any(function(x) x.ExamBoardSubject = mItem.ExamBoardSubject) then
                            Dim oVm as ExamBoardSubjectViewModel = new ExamBoardSubjectViewModel(Me, true, Nothing, new LKExamBoardSubjectViewModel() with {.LKExamBoardSubjectModel = mItem}, False)
                            Await oVm.InitialiseDataloadAsync()
                        end if
                    End If
                Next
            Else
                ' This path returns the converted server reply, but success returns a new
                ' ServerReplyContext instead of the server's reply.
                Return serverReply.ToServerReplyContext
            end if
        End Using

        Return new ServerReplyContext
    End Function

    ''' <summary>
    ''' The list is cleared only when a model comes back. A failed or empty reply leaves VmList as
    ''' it was and is returned unchanged.
    ''' </summary>
    Public Overloads Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)
        Dim oDA As New ExamBoardSubjectProxy(me.UseMaster, false)
        Dim serverReply = Await oDA.GetExamBoardSubjectModelAsync(ID)

        if serverReply.Success AndAlso serverReply.Model IsNot Nothing
            
            'Clear List
            Me.VmList.Clear()

            dim oVm as ExamBoardSubjectViewModel = new ExamBoardSubjectViewModel(Me, true, serverReply.Model, Nothing, False)
            Await oVm.InitialiseDataloadAsync()

            ' Lookups load only for a standalone collection; a dependency collection reads them
            ' from its parent.
            IF Not IsDependancyViewModel Then
                Me.LookupsLoaded = Await Me.LoadLookupsAsync()
            End If

            me.RaisePropertyChanged("VmList")
            me.RaisePropertyChanged("VmFilteredList")     
        End If

        Return serverReply
    End Function

    ''' <summary>
    ''' Offset = 0 decides clearing. Offset 0 with Take 50 replaces the list, and Offset 50 appends
    ''' the next page to it.
    ''' </summary>
    Public Overloads Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)
        using oDA As New ExamBoardSubjectProxy(me.UseMaster, false)
            Dim serverReply = Await oDA.GetExamBoardSubjectModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)

            Await LoadListAsync(serverReply, Offset = 0)

            Return serverReply.ToServerReplyContext
        End Using
    End Function

    ''' <summary>
    ''' ClearList defaults to False, so rows are appended without comparing their ExamBoardSubject
    ''' against items already in VmList.
    ''' </summary>
    Public Overloads Async Function GetItemsByExamBoardAsync(ExamBoard As Guid, Optional byval ClearList as boolean = false) as Task(Of ServerModelListReplyContext(Of ExamBoardSubjectModel))
        'Load List
        Dim oDA as New ExamBoardSubjectProxy(me.UseMaster, false)
        Dim serverReply = Await oDA.GetExamBoardSubjectModelListByExamBoardAsync(ExamBoard)

        Await LoadListAsync(serverReply,ClearList)

        IF Not IsDependancyViewModel Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If

        Return serverReply
    End Function

    ''' <summary>
    ''' Same flow as GetItemsByExamBoardAsync, filtered by subject instead.
    ''' </summary>
    Public Overloads Async Function GetItemsBySubjectAsync(Subject As Guid, Optional byval ClearList as boolean = false) as Task(Of ServerModelListReplyContext(Of ExamBoardSubjectModel))
        'Load List
        Dim oDA as New ExamBoardSubjectProxy(me.UseMaster, false)
        Dim serverReply = Await oDA.GetExamBoardSubjectModelListBySubjectAsync(Subject)

        Await LoadListAsync(serverReply,ClearList)

        IF Not IsDependancyViewModel Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If

        Return serverReply
    End Function

    Private Overloads Async Function LoadListAsync(ServerReply as ServerModelListReplyContext(Of ExamBoardSubjectModel), optional byval ClearList as boolean = true) as Task
        ' The failure check comes before the clear, so a failed reply never empties the current
        ' list.
        If Not ServerReply.Success Then Exit Function

        If ClearList Then
            Me.VmList.Clear()
        End If

        For Each item as ExamBoardSubjectModel In ServerReply.ModelList
            Dim oVm as ExamBoardSubjectViewModel = new ExamBoardSubjectViewModel(Me, true, item, Nothing, False)
            Await oVm.InitialiseDataloadAsync()
        Next

        ' Change notices go out for both the full list and the filtered view, because both are
        ' bound.
        me.RaisePropertyChanged("VmList")
        me.RaisePropertyChanged("VmFilteredList")        
    End Function

    ''' <summary>
    ''' Matches incoming models to existing items by ExamBoardSubject. A match gets its ItemModel
    ''' replaced; a new key gets a new view model. Either way the item is reinitialised and its
    ''' linked tables are loaded. Items missing from ItemList are left in VmList.
    ''' </summary>
    Public Overloads Async Function LoadDependantListAsync(ItemList as List(Of ExamBoardSubjectModel)) as Task
        For Each Item as ExamBoardSubjectModel in ItemList
            Dim oViewModel as ExamBoardSubjectViewModel = me.VmList.Where(function(x) x.ExamBoardSubject = Item.ExamBoardSubject).FirstOrDefault

            IF oViewModel Is Nothing then
                oViewModel = New ExamBoardSubjectViewModel(Me, true, Item, Nothing, False)
            Else
                oViewModel.ItemModel = Item
            End If

            Await oViewModel.InitialiseDataloadAsync()
            Await oViewModel.GetLinkedTablesAsync
        Next
    End Function

    ''' <summary>
    ''' By default both the Save and Delete flags are set, so saves and deletes are both sent. Any
    ''' failed reply returns at once, before AcceptAllChanges, so the pending states stay in place
    ''' for another attempt.
    ''' </summary>
    Public Overloads Async Function UpdateListAsync(Optional ObjectStateAction As DataEnums.ObjectStateActionEnum = DataEnums.ObjectStateActionEnum.Save Or DataEnums.ObjectStateActionEnum.Delete) As Task(Of ServerReplyContext)
        Dim serverReply as new ServerReplyContext

        Dim oDA as new ExamBoardSubjectProxy(me.UseMaster, false)
        Dim ListToSave as New List(Of ExamBoardSubjectModel)
        Dim ListToDelete as New List(Of Guid)

        'Call the before update process user code
        for Each oVm as ExamBoardSubjectViewModel In me.VmList
            ' Every item runs this hook, changed or not, before any item is filtered by update
            ' state.
            serverReply = Await oVm.BeforeUpdateProcessUserCodeAsync

            IF not serverReply.Success then
                Return serverReply
            End If
        Next

        'Call the before update user code
        for Each oVm as ExamBoardSubjectViewModel In me.VmList.Where(function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
            serverReply = Await oVm.BeforeUpdateUserCodeAsync

            IF not serverReply.Success then
                Return serverReply
            End If
        Next

        'Get List of changes
        Dim ItemList = (from x as ExamBoardSubjectViewModel in me.VmList
                        Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)
                        Select x.ItemModel).Tolist

        'Call server DA to update
        If ItemList.Count > 0 Then
            serverReply = Await oDA.UpdateExamBoardSubjectModelListAsync(ItemList)

            IF not serverReply.Success then
                Return serverReply
            End If

            'Load Linked Tables for Added Records 
            If serverReply.Success Then
                ' After the batch update, each added or modified item has its lookup model fetched
                ' again by key. The lookup view model is replaced only when the reply and both
                ' objects are present.
                For Each oVm as ExamBoardSubjectViewModel In me.VmList.Where(function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified())
                    Dim lookupReply = Await oDA.ExamBoardSubjectLookupItemAsync(oVm.ExamBoardSubject)

                    If lookupReply.Success AndAlso oVm.LKExamBoardSubjectViewModel IsNot Nothing AndAlso lookupReply.Model IsNot Nothing Then
                        oVm.LKExamBoardSubjectViewModel.LKExamBoardSubjectModel = lookupReply.Model
                    End If
                Next
            Else
                Return serverReply
            End If

            'Update Subject Lists to Sync 
            for Each oVm as ExamBoardSubjectViewModel In me.VmList.Where(function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
                ' Sync lists are only built for items with a lookup view model whose
                ' ModifyProperties is True. AcceptAllChanges runs later, so the object state still
                ' shows the pending add, change or delete here.
                IF oVm.LKExamBoardSubjectViewModel IsNot Nothing AndAlso oVm.LKExamBoardSubjectViewModel.ModifyProperties Then
                    If oVm.ItemModel.IsAddedOrModified Then

                        ' A fresh model carrying only the key, ExamBoard and Subject values is
                        ' sent to the sync save.
                        Dim oList as New ExamBoardSubjectModel
                        oList.ExamBoardSubject = oVm.ExamBoardSubject
                        oList.ExamBoard = oVm.ExamBoard
                        oList.Subject = oVm.Subject
                        ListToSave.Add(oList)
                    Else IF oVm.ItemModelBase.IsDeleted Then
                        ListToDelete.Add(oVm.ExamBoardSubject)
                    End If
                End If
            Next

            'Check if we have lists to save
            If ListToSave.Count > 0 Then
                ' Saves run before deletes, and a failed save stops the deletes from being sent.
                serverReply = Await oDA.UpdateExamBoardSubjectListToSyncAsync(True, ListToSave)

                IF not serverReply.Success Then
                    Return serverReply
                End If
            End If

            'Delete Subject Lists to Sync
            If ListToDelete.Count > 0 Then
                serverReply = Await oDA.DeleteExamBoardSubjectListToSyncAsync(True, ListToDelete)

                IF not serverReply.Success Then
                    Return serverReply
                End If
            End If


            'Call the after update user code
            for Each oVm as ExamBoardSubjectViewModel In me.VmList.Where(function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted())
                serverReply = Await oVm.AfterUpdateUserCodeAsync

                IF not serverReply.Success then
                    Return serverReply
                End If
            Next

            'Increment Progress
            If me.RootViewModel IsNot Nothing Then
                Me.RootViewModel.UpdateProgress += 1
            End If
        End If

        'Call the after update process user code
        for Each oVm as ExamBoardSubjectViewModel In me.VmList
            serverReply = Await oVm.AfterUpdateProcessUserCodeAsync

            IF not serverReply.Success then
                ' Only the item whose hook failed has Modified cleared before the reply is
                ' returned.
                oVm.Modified = False
                Return serverReply
            End If
        Next

        'Accept Changes on Updated Records
        For Each oVm As ExamBoardSubjectViewModel In Me.VmList.Where(function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList

            'Accept changes on the base model to clear out modified collections on the base model
            oVm.ItemModel.AcceptAllChanges

            'Clear out Deleted Items
            IF oVm.ItemModel.ObjectState = Tortenix.Xperios.Core.DataEnums.ObjectStateEnum.Deleted Then

                'Remove oVm from the viewmodel collection
                Me.VmList.Remove(oVm)                
            End If
        next        

        Return serverReply         
    End Function

    ''' <summary>
    ''' Returns True on every path. The LookupsLoaded guard stops repeat server calls, and a
    ''' dependency collection is only marked as loaded.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        If Me.LookupsLoaded Then Return True

        If Not IsDependancyViewModel Then
            'Load ExamBoard lookup
            Dim oDA As New ExamBoardProxy(Me.UseMaster, false)
            ' An empty predicate is passed to the lookup. A failed reply installs an empty list,
            ' so bindings get a list rather than Nothing.
            Dim oExamBoardLookup = Await oDA.ExamBoardLookupAsync("")

            dim lkoViewModel as New List(Of LKExamBoardViewModel)
            If oExamBoardLookup.Success Then
                For Each mItem As LKExamBoardModel In oExamBoardLookup.ModelList
                    lkoViewModel.Add(new LKExamBoardViewModel() with {.LKExamBoardModel = mItem})
                Next

                Me.ExamBoardLK = lkoViewModel
            Else
                Me.ExamBoardLK = New List(Of LKExamBoardViewModel)
            End If

            me.RaisePropertyChanged("AvailableExamBoardLK")
            me.RaisePropertyChanged("ExamBoard_DisplayName")


            'Load Subject lookup
            Dim oSubjectDA As New SubjectProxy(Me.UseMaster, false)
            ' Loaded the same way as the exam-board lookup, in sequence after it, with an empty
            ' list on failure.
            Dim oSubjectLookup = Await oSubjectDA.SubjectLookupAsync("")
            
            dim lkoSubjectViewModel as New List(Of LKSubjectViewModel)
            If oSubjectLookup.Success Then
                For Each mItem As LKSubjectModel In oSubjectLookup.ModelList
                    lkoSubjectViewModel.Add(new LKSubjectViewModel() with {.LKSubjectModel = mItem})
                Next

                Me.SubjectLK = lkoSubjectViewModel
            Else
                Me.SubjectLK = New List(Of LKSubjectViewModel)
            End If

            me.RaisePropertyChanged("AvailableSubjectLK")
            me.RaisePropertyChanged("Subject_DisplayName")
        End If

        Me.LookupsLoaded = True

        return true
    End Function

    ''' <summary>
    ''' On success the new view model is both returned in ReplyObject and made the current item
    ''' through SetCurrentListItemAsync. On failure only the error context is copied across.
    ''' </summary>
    Public Overloads Async Function GetLookupItemAsync(ID As Guid) As Task(Of ServerObjectReplyContext(Of ExamBoardSubjectViewModel))
        Dim serverReply As New ServerObjectReplyContext(Of ExamBoardSubjectViewModel)

        Using oDA As New ExamBoardSubjectProxy(Me.UseMaster, false)
            Dim serverReplySub = Await oDA.ExamBoardSubjectLookupItemAsync(ID)

            If serverReplySub.Success Then
                Dim oVm as new ExamBoardSubjectViewModel(Me, true, Nothing, new LKExamBoardSubjectViewModel() with {.LKExamBoardSubjectModel = serverReplySub.Model}, False)
                Await oVm.InitialiseDataloadAsync()

                serverReply.ReplyObject = oVm
                Await me.SetCurrentListItemAsync(oVm)
            Else
                serverReply.SetError(serverReplySub.ErrorContext, "")                 
            End If
        End Using

        Return serverReply
    End Function

    ''' <summary>
    ''' The predicate goes straight to the server lookup. On success RefreshCollectionList runs with
    ''' SetToCurrentID; a failed reply returns before that refresh, possibly with the list already
    ''' cleared.
    ''' </summary>
    Public Overloads Async Function GetLookupListAsync(Optional Predicate As String = "", Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        if ClearList then
            Me.VmList.Clear()
        End If

        Using oDA As New ExamBoardSubjectProxy(me.UseMaster, false)
            Dim serverReply = Await oDA.ExamBoardSubjectLookupAsync(Predicate)

            if serverReply.Success then
                For each mItem as LKExamBoardSubjectModel in serverReply.ModelList
                    dim oVm as ExamBoardSubjectViewModel = new ExamBoardSubjectViewModel(Me, true, Nothing, new LKExamBoardSubjectViewModel() with {.LKExamBoardSubjectModel = mItem}, False)
                    Await oVm.InitialiseDataloadAsync()
                Next
            Else
                Return serverReply.ToServerReplyContext
            end if
        End Using

        Me.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.SetToCurrentID)

        Return new ServerReplyContext
    End Function

    ''' <summary>
    ''' Same clear-or-merge rule as GetLookupBySubjectAsync: with ClearList False, keys already in
    ''' VmList are skipped.
    ''' </summary>
    Public Overloads Async Function GetLookupByExamBoardAsync(ExamBoard As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        if ClearList then
            Me.VmList.Clear()
        End If

        using oDA As New ExamBoardSubjectProxy(me.UseMaster, false)
            Dim serverReply = Await oDA.ExamBoardSubjectLookupByExamBoardAsync(ExamBoard)

            if serverReply.Success then
                For each mItem as LKExamBoardSubjectModel in serverReply.ModelList
                    If ClearList then
                        dim oVm as ExamBoardSubjectViewModel = new ExamBoardSubjectViewModel(Me, true, Nothing, new LKExamBoardSubjectViewModel() with {.LKExamBoardSubjectModel = mItem}, False)
                        Await oVm.InitialiseDataloadAsync()
                    Else
                        ' The duplicate check compares ExamBoardSubject, so a row already present
                        ' is not initialised a second time.
                        if not VmList.Any(function(x) x.ExamBoardSubject = mItem.ExamBoardSubject) then
                            Dim oVm as ExamBoardSubjectViewModel = new ExamBoardSubjectViewModel(Me, true, Nothing, new LKExamBoardSubjectViewModel() with {.LKExamBoardSubjectModel = mItem}, False)
                            Await oVm.InitialiseDataloadAsync()
                        end if
                    End If
                Next
            Else
                Return serverReply.ToServerReplyContext
            end if
        End Using

        Return new ServerReplyContext
    End Function

End Class
