' Holds a list of exam session grade view models, fills it through ExamSessionGradeProxy calls and
' writes edits back to the server. Column labels prefer a user-defined label and fall back to a
' language string. When IsDependancyViewModel is True, lookup lists are read by name from the
' parent view model; otherwise LoadLookupsAsync loads them once from the server. The load methods
' clear or merge VmList, initialise each item and raise list change notifications. UpdateListAsync
' runs a fixed sequence of user-code hooks, a batch save, lookup refreshes, sync saves and
' deletes, and then accepts changes, returning on the first failed reply.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Public Class ExamSessionGradeViewModelCollection
    Inherits ListBaseViewModelCollection(Of ExamSessionGradeViewModel)

    ''' <summary>
    ''' Sets the root, the parent and the dependency flag before InitialiseViewModel runs, so
    ''' initialisation sees all three. IsDependancyViewModel defaults to True, so lookups come from
    ''' the parent unless a caller passes False.
    ''' </summary>
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional IsDependancyViewModel As Boolean = True)
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel
        ComplexViewModel = False
        InitialiseViewModel()
    End Sub

#Region " UI Control Properties "

    ''' <summary>
    ''' UserGetLabelDsc fills Result and returns True when a user label exists for the key;
    ''' otherwise the language string for the same key is used, with the English text as its
    ''' default. The other _ColLabel properties follow this pattern with their own keys.
    ''' </summary>
    Public ReadOnly Property AccompanistCost_ColLabel As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("AccompanistCost", Result) = False Then
                Return XperiosLanguage.GetLanguageString("AccompanistCost", "Accompanist Cost")
            Else
                Return Result
            End If
        End Get
    End Property

    Public ReadOnly Property Cost_ColLabel As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Cost", Result) = False Then
                Return XperiosLanguage.GetLanguageString("Cost", "Cost")
            Else
                Return Result
            End If
        End Get
    End Property

    Public ReadOnly Property ExamBoardGrade_ColLabel As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ExamBoardGrade", Result) = False Then
                Return XperiosLanguage.GetLanguageString("ExamBoardGrade", "Exam Board Grade")
            Else
                Return Result
            End If
        End Get
    End Property

    Public ReadOnly Property ExamSession_ColLabel As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ExamSession", Result) = False Then
                Return XperiosLanguage.GetLanguageString("ExamSession", "Exam Session")
            Else
                Return Result
            End If
        End Get
    End Property

    Public ReadOnly Property ExamSessionGrade_ColLabel As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ExamSessionGrade", Result) = False Then
                Return XperiosLanguage.GetLanguageString("ExamSessionGrade", "Exam Session Grade")
            Else
                Return Result
            End If
        End Get
    End Property

    Public ReadOnly Property OfferAccompanist_ColLabel As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("OfferAccompanist", Result) = False Then
                Return XperiosLanguage.GetLanguageString("OfferAccompanist", "Offer Accompanist")
            Else
                Return Result
            End If
        End Get
    End Property

#End Region

#Region " List Property Changing "

    ''' <summary>
    ''' Adds at most one to the root's UpdateStages, not one per item. For example, with two of
    ''' three items modified, UpdateStages goes up by exactly 1. An item with no model counts as
    ''' unchanged, because the null-conditional yields Nothing, which does not equal True.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        If RootViewModel IsNot Nothing Then
            If VmList.Where(Function(x) x.ItemModelBase?.IsAddedOrModifiedOrDeleted = True).Count <> 0 Then
                RootViewModel.UpdateStages += 1
            End If
        End If
    End Sub

#End Region


#Region " Local Properties "

    ''' <summary>
    ''' Backing store that the getter reads only for a standalone collection (IsDependancyViewModel
    ''' False).
    ''' </summary>
    Private m_ExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)
    ''' <summary>
    ''' For a dependent collection the getter ignores the backing field and reads the parent's
    ''' ExamBoardGradeLK by name. The setter always writes the field, so on a dependent collection a
    ''' set value is not what the getter returns.
    ''' </summary>
    Public Property ExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)
        Get
            ' Pass the Lookup values from the Parent
            If IsDependancyViewModel = True Then
                Return ParentViewModel.GetValue(Of List(Of LKExamBoardGradeViewModel))("ExamBoardGradeLK")
            Else
                Return m_ExamBoardGradeLK
            End If
        End Get
        Set(value As List(Of LKExamBoardGradeViewModel))
            m_ExamBoardGradeLK = value
        End Set
    End Property

    ''' <summary>
    ''' For a standalone collection this passes the full ExamBoardGradeLK list to FilterLookup under
    ''' the key "ExamBoardGrade"; for a dependent one it reads the parent's filtered list.
    ''' </summary>
    Public ReadOnly Property AvailableExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)
        Get
            ' Pass the Lookup values from the Parent
            If IsDependancyViewModel = True Then
                Return ParentViewModel.GetValue(Of List(Of LKExamBoardGradeViewModel))("AvailableExamBoardGradeLK")
            Else
                Return FilterLookup("ExamBoardGrade", ExamBoardGradeLK)
            End If
        End Get
    End Property


    Private m_ExamSessionLK As List(Of LKExamSessionViewModel)
    ''' <summary>
    ''' Same parent-or-field rule as ExamBoardGradeLK, for exam sessions.
    ''' </summary>
    Public Property ExamSessionLK As List(Of LKExamSessionViewModel)
        Get
            ' Pass the Lookup values from the Parent
            If IsDependancyViewModel = True Then
                Return ParentViewModel.GetValue(Of List(Of LKExamSessionViewModel))("ExamSessionLK")
            Else
                Return m_ExamSessionLK
            End If
        End Get
        Set(value As List(Of LKExamSessionViewModel))
            m_ExamSessionLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableExamSessionLK As List(Of LKExamSessionViewModel)
        Get
            ' Pass the Lookup values from the Parent
            If IsDependancyViewModel = True Then
                Return ParentViewModel.GetValue(Of List(Of LKExamSessionViewModel))("AvailableExamSessionLK")
            Else
                Return FilterLookup("ExamSession", ExamSessionLK)
            End If
        End Get
    End Property

    ''' <summary>
    ''' DirectCast throws InvalidCastException when the parent is another type. When ParentViewModel
    ''' is Nothing, the cast yields Nothing and reading ExamBoard throws NullReferenceException.
    ''' </summary>
    Public ReadOnly Property ExamBoard As Guid
        Get
            Return DirectCast(ParentViewModel, ExamSessionViewModel).ExamBoard
        End Get
    End Property


#End Region

    ''' <summary>
    ''' Items marked for deletion are hidden from the filtered view but stay in VmList until
    ''' UpdateListAsync removes them. The rest are sorted ascending by grade description.
    ''' </summary>
    Public Overrides Function GetFilteredList() As IEnumerable(Of ExamSessionGradeViewModel)
        Return VmList.Where(Function(x) x.ObjectState <> ObjectStateEnum.markfordelete).OrderBy(Function(x) x.ExamBoardGrade_ExamBoardGradeDsc)
    End Function

#Region " Get Objects - Specific Implemented calls "

    ''' <summary>
    ''' Builds a view model with no item model and with the lookup reply as its LK model. It is
    ''' initialised before being made current. On failure, the error context is copied into Result,
    ''' ReplyObject stays unset, and the current item is unchanged.
    ''' </summary>
    Public Async Function GetLookupItemAsync(ID As Guid) As Task(Of ServerObjectReplyContext(Of ExamSessionGradeViewModel))

        Dim Result As New ServerObjectReplyContext(Of ExamSessionGradeViewModel)

        ' The Using block disposes the proxy on every exit, including the early error return.
        Using Proxy As New ExamSessionGradeProxy(UseMaster, False)

            Dim Reply = Await Proxy.ExamSessionGradeLookupItemAsync(ID)
            If Reply.Success = False Then
                Result.SetError(Reply.ErrorContext, "")
                Return Result
            End If

            Dim vm As New ExamSessionGradeViewModel(Me, True, Nothing, New LKExamSessionGradeViewModel With {.LKExamSessionGradeModel = Reply.Model}, False)

            Await vm.InitialiseDataloadAsync()

            Result.ReplyObject = vm

            Await SetCurrentListItemAsync(vm)

        End Using

        Return Result

    End Function


#End Region

#Region " Lookup "


    ''' <summary>
    ''' The predicate string is passed to the server unchanged. Only this lookup loader calls
    ''' RefreshCollectionList with KeepCurrent after loading.
    ''' </summary>
    Public Async Function GetLookupListAsync(Optional Predicate As String = "", Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        ' Clearing happens before the server call, so a failed reply leaves an empty list.
        If ClearList = True Then
            VmList.Clear()
        End If

        Using Proxy As New ExamSessionGradeProxy(UseMaster, False)

            Dim Reply = Await Proxy.ExamSessionGradeLookupAsync(Predicate)
            If Reply.Success = False Then
                Return Reply.ToServerReplyContext
            End If


            ' With ClearList False, these rows are appended with no check for keys already in the
            ' list.
            For Each Item In Reply.ModelList
                Dim vm As New ExamSessionGradeViewModel(Me, True, Nothing, New LKExamSessionGradeViewModel With {.LKExamSessionGradeModel = Item}, False)
                Await vm.InitialiseDataloadAsync()
            Next

        End Using

        RefreshCollectionList(SetCurrentRecordEnum.KeepCurrent)

        Return New ServerReplyContext


    End Function

    Public Async Function GetLookupByExamBoardGradeAsync(ExamBoardGrade As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList = True Then
            VmList.Clear()
        End If

        Using Proxy As New ExamSessionGradeProxy(UseMaster, False)

            Dim Reply = Await Proxy.ExamSessionGradeLookupByExamBoardGradeAsync(ExamBoardGrade)
            If Reply.Success = False Then
                Return Reply.ToServerReplyContext
            End If


            For Each Item In Reply.ModelList
                ' When merging, rows whose ExamSessionGrade key is already present are skipped.
                ' For example, if the list holds A and B and the reply has A and C, only C gets a
                ' new view model. After a clear, the check is bypassed because the list starts
                ' empty.
                If ClearList = False AndAlso VmList.Any(Function(x) x.ExamSessionGrade = Item.ExamSessionGrade) Then Continue For

                Dim vm As New ExamSessionGradeViewModel(Me, True, Nothing, New LKExamSessionGradeViewModel With {.LKExamSessionGradeModel = Item}, False)
                Await vm.InitialiseDataloadAsync()
            Next

        End Using

        ' Unlike GetLookupListAsync, this path does not call RefreshCollectionList.
        Return New ServerReplyContext


    End Function


    ''' <summary>
    ''' Same clear-or-merge behaviour as GetLookupByExamBoardGradeAsync, filtered by exam session.
    ''' </summary>
    Public Async Function GetLookupByExamSessionAsync(ExamSession As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList = True Then
            VmList.Clear()
        End If

        Using Proxy As New ExamSessionGradeProxy(UseMaster, False)

            Dim Reply = Await Proxy.ExamSessionGradeLookupByExamSessionAsync(ExamSession)
            If Reply.Success = False Then
                Return Reply.ToServerReplyContext
            End If


            For Each Item In Reply.ModelList
                If ClearList = False AndAlso VmList.Any(Function(x) x.ExamSessionGrade = Item.ExamSessionGrade) Then Continue For

                Dim vm As New ExamSessionGradeViewModel(Me, True, Nothing, New LKExamSessionGradeViewModel With {.LKExamSessionGradeModel = Item}, False)
                Await vm.InitialiseDataloadAsync()
            Next

        End Using

        Return New ServerReplyContext


    End Function
#End Region

#Region " Get List/Item "

    ''' <summary>
    ''' The list is cleared only when the reply succeeds with a model, so a failed fetch keeps the
    ''' current items. Lookups load only for a standalone collection, and LoadLookupsAsync skips the
    ''' work once LookupsLoaded is True. The raw reply is returned to the caller.
    ''' </summary>
    Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)

        Dim sr = Await New ExamSessionGradeProxy(UseMaster, False).GetExamSessionGradeModelAsync(ID)

        If sr.Success AndAlso sr.Model IsNot Nothing Then

            VmList.Clear()

            Await New ExamSessionGradeViewModel(Me, True, sr.Model, Nothing, False).InitialiseDataloadAsync()

            If IsDependancyViewModel = False Then
                LookupsLoaded = Await LoadLookupsAsync()
            End If

            RaisePropertyChanged("VmList")
            RaisePropertyChanged("VmFilteredList")

        End If

        Return sr

    End Function

    ''' <summary>
    ''' Offset 0 clears the list and later pages append. For example, Offset=0, Take=50 replaces the
    ''' list, and Offset=50, Take=50 adds the next 50. This path does not load lookups.
    ''' </summary>
    Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)

        Using Proxy As New ExamSessionGradeProxy(UseMaster, False)
            Dim sr = Await Proxy.GetExamSessionGradeModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)

            Await LoadListAsync(sr, Offset = 0)

            Return sr.ToServerReplyContext

        End Using

    End Function


    ''' <summary>
    ''' ClearList defaults to False here, unlike the lookup loaders, so results are appended by
    ''' default. LoadListAsync does no duplicate check.
    ''' </summary>
    Public Async Function GetItemsByExamBoardGradeAsync(ExamBoardGrade As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExamSessionGradeModel))

        Dim sr = Await New ExamSessionGradeProxy(UseMaster, False).GetExamSessionGradeModelListByExamBoardGradeAsync(ExamBoardGrade)

        Await LoadListAsync(sr, ClearList)

        If IsDependancyViewModel = False Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return sr

    End Function

    ''' <summary>
    ''' Same as GetItemsByExamBoardGradeAsync, filtered by exam session.
    ''' </summary>
    Public Async Function GetItemsByExamSessionAsync(ExamSession As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExamSessionGradeModel))

        Dim sr = Await New ExamSessionGradeProxy(UseMaster, False).GetExamSessionGradeModelListByExamSessionAsync(ExamSession)

        Await LoadListAsync(sr, ClearList)

        If IsDependancyViewModel = False Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return sr

    End Function


    ''' <summary>
    ''' A failed reply leaves the list untouched and raises no notifications. On success, the two
    ''' notifications fire once after the whole batch, not once per item.
    ''' </summary>
    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of ExamSessionGradeModel), Optional ClearList As Boolean = True) As Task
        If ServerReply.Success = True Then

            If ClearList = True Then
                VmList.Clear()
            End If

            For Each Item In ServerReply.ModelList
                Await New ExamSessionGradeViewModel(Me, True, Item, Nothing, False).InitialiseDataloadAsync()
            Next

            RaisePropertyChanged("VmList")
            RaisePropertyChanged("VmFilteredList")

        End If

    End Function

    ''' <summary>
    ''' Merges by ExamSessionGrade key. An existing view model has its ItemModel replaced in place;
    ''' otherwise a new one is built. Either way, the item is re-initialised and its linked tables
    ''' are loaded, one item at a time in list order. No list notifications are raised here.
    ''' </summary>
    Public Async Function LoadDependantListAsync(ItemList As List(Of ExamSessionGradeModel)) As Task
        For Each Item In ItemList
            Dim vm = VmList.Where(Function(x) x.ExamSessionGrade = Item.ExamSessionGrade).FirstOrDefault
            If vm Is Nothing Then
                vm = New ExamSessionGradeViewModel(Me, True, Item, Nothing, False)
            Else
                vm.ItemModel = Item
            End If
            Await vm.InitialiseDataloadAsync
            Await vm.GetLinkedTablesAsync()
        Next
    End Function

#End Region

#Region " Update List to Database "

    ''' <summary>
    ''' ObjectStateAction decides, through IsUpdateRequired, which items count as needing an update.
    ''' Any failed reply returns at once, so later stages do not run and no changes are accepted.
    ''' </summary>
    Public Async Function UpdateListAsync(Optional ObjectStateAction As ObjectStateActionEnum = ObjectStateActionEnum.All) As Task(Of ServerReplyContext)

        Dim RServerReply As New ServerReplyContext

        Dim Proxy As New ExamSessionGradeProxy(UseMaster, False)

        ' The process hook runs for every item, changed or not, before anything is sent.
        For Each VM In VmList
            RServerReply = Await VM.BeforeUpdateProcessUserCodeAsync()
            If RServerReply.Success = False Then
                Return RServerReply
            End If
        Next

        ' Update Single Items
        For Each vm In VmList.Where(Function(x) x.ItemModelBase?.IsUpdateRequired(ObjectStateAction) = True)
            RServerReply = Await vm.BeforeUpdateUserCodeAsync
            If RServerReply.Success = False Then
                Return RServerReply
            End If
        Next

        ' Update List Items
        Dim UpdateModels = VmList.Where(Function(x) x.ItemModelBase?.IsUpdateRequired(ObjectStateAction) = True).Select(Function(ExamSessionGradeViewModel) ExamSessionGradeViewModel.ItemModel).ToList
        ' If no item needs an update, the whole save block is skipped and RServerReply keeps the
        ' last hook reply.
        If UpdateModels.Count > 0 Then
            RServerReply = Await Proxy.UpdateExamSessionGradeModelListAsync(UpdateModels)
            If RServerReply.Success = False Then
                Return RServerReply
            End If

            If RServerReply.Success Then

                ' Update LKExamSessionGradeViewModel
                For Each vm In VmList.Where(Function(x) x.ItemModelBase?.WasAddedOrModified = True)
                    ' Lookup View values
                    Dim LKReply = Await Proxy.ExamSessionGradeLookupItemAsync(vm.ExamSessionGrade)
                    ' A failed or empty lookup does not fail the update; that item simply keeps
                    ' its old LK model.
                    If LKReply.Success = True AndAlso vm.LKExamSessionGradeViewModel IsNot Nothing AndAlso LKReply.Model IsNot Nothing Then
                        vm.LKExamSessionGradeViewModel.LKExamSessionGradeModel = LKReply.Model
                    End If
                Next
            Else
                Return RServerReply
            End If

            ' Save Related Models
            Dim UpdateModifyModels As New List(Of ExamSessionGradeModel)
            Dim UpdateDeleteModels As New List(Of Guid)
            For Each vm In VmList.Where(Function(x) x.ItemModelBase?.IsUpdateRequired(ObjectStateAction) = True)
                ' Only items whose LK view model has ModifyProperties set go to the sync calls.
                ' Added or modified items send a fresh model with six fields, and deleted items
                ' send only their key.
                If vm.LKExamSessionGradeViewModel IsNot Nothing AndAlso vm.LKExamSessionGradeViewModel.ModifyProperties Then
                    If vm.ItemModel.IsAddedOrModified Then

                        Dim UModel As New ExamSessionGradeModel
                        UModel.ExamSessionGrade = vm.ExamSessionGrade
                        UModel.ExamSession = vm.ExamSession
                        UModel.ExamBoardGrade = vm.ExamBoardGrade
                        UModel.Cost = vm.Cost
                        UModel.OfferAccompanist = vm.OfferAccompanist
                        UModel.AccompanistCost = vm.AccompanistCost
                        UpdateModifyModels.Add(UModel)

                    ElseIf vm.ItemModelBase.IsDeleted Then
                        UpdateDeleteModels.Add(vm.ExamSessionGrade)
                    End If
                End If

            Next
            ' The modify batch is sent before the delete batch, and each call is made only when
            ' its list is non-empty.
            If UpdateModifyModels.Count > 0 Then
                RServerReply = Await Proxy.UpdateExamSessionGradeListToSyncAsync(True, UpdateModifyModels)
                If RServerReply.Success = False Then
                    Return RServerReply
                End If
            End If
            If UpdateDeleteModels.Count > 0 Then
                RServerReply = Await Proxy.DeleteExamSessionGradeListToSyncAsync(True, UpdateDeleteModels)
                If RServerReply.Success = False Then
                    Return RServerReply
                End If
            End If


            ' Set the Updted List Items to Successful
            For Each vm In VmList.Where(Function(x) x.ItemModelBase?.WasAddedOrModifiedOrDeleted = True)

                ' Items are selected by WasAddedOrModifiedOrDeleted, and the loop stops at the
                ' first failed after-update hook.
                RServerReply = Await vm.AfterUpdateUserCodeAsync
                If RServerReply.Success = False Then
                    Return RServerReply
                End If

            Next

            If RootViewModel IsNot Nothing Then
                ' Progress advances by one per collection save, not per item, and only when the
                ' save block ran.
                RootViewModel.UpdateProgress += 1
            End If


        End If

        ' This hook runs for every item whether or not the save block ran. On failure, the failing
        ' item's Modified is cleared before returning.
        For Each VM In VmList
            RServerReply = Await VM.AfterUpdateProcessUserCodeAsync
            If RServerReply.Success = False Then
                VM.Modified = False
                Return RServerReply
            End If
        Next

        ' Remove all deleted objects
        For Each vm In VmList.Where(Function(x) x.ItemModelBase?.IsUpdateRequired(ObjectStateAction) = True).ToList
            ' The loop walks a ToList snapshot, so removing from VmList inside it does not disturb
            ' enumeration. The deletion check reads ObjectState after AcceptAllChanges.
            vm.ItemModel.AcceptAllChanges()
            If vm.ItemModel.ObjectState = ObjectStateEnum.markfordelete Then
                VmList.Remove(vm)
            End If
        Next

        ' With an empty VmList, this is the ServerReplyContext created at the start.
        Return RServerReply

    End Function


#End Region

#Region " Load Lookup "

    ''' <summary>
    ''' LookupsLoaded makes this run once. A dependent collection only sets the flag, because it
    ''' reads lookups from the parent. A failed server reply gives an empty list rather than an
    ''' error, and the method returns True on every path.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        If LookupsLoaded = False Then
            If IsDependancyViewModel = False Then


                ' An empty predicate is passed to the server unchanged.
                Dim ExamBoardGradeReply = Await New ExamBoardGradeProxy(UseMaster, False).ExamBoardGradeLookupAsync("")
                Dim ExamBoardGradeVmList As New List(Of LKExamBoardGradeViewModel)
                If ExamBoardGradeReply.Success = True Then
                    For Each Model In ExamBoardGradeReply.ModelList
                        ExamBoardGradeVmList.Add(New LKExamBoardGradeViewModel With {.LKExamBoardGradeModel = Model})
                    Next
                    ExamBoardGradeLK = ExamBoardGradeVmList
                Else
                    ExamBoardGradeLK = New List(Of LKExamBoardGradeViewModel)
                End If
                ' Raised after the setter, so bindings re-read the filtered list built from the
                ' new ExamBoardGradeLK.
                RaisePropertyChanged("AvailableExamBoardGradeLK")
                RaisePropertyChanged("ExamBoardGrade_DisplayName")


                Dim ExamSessionReply = Await New ExamSessionProxy(UseMaster, False).ExamSessionLookupAsync("")
                Dim ExamSessionVmList As New List(Of LKExamSessionViewModel)
                If ExamSessionReply.Success = True Then
                    For Each Model In ExamSessionReply.ModelList
                        ExamSessionVmList.Add(New LKExamSessionViewModel With {.LKExamSessionModel = Model})
                    Next
                    ExamSessionLK = ExamSessionVmList
                Else
                    ExamSessionLK = New List(Of LKExamSessionViewModel)
                End If
                RaisePropertyChanged("AvailableExamSessionLK")
                RaisePropertyChanged("ExamSession_DisplayName")

            End If
            ' Set even when a server call failed, so later calls do not retry the load.
            LookupsLoaded = True
        End If

        Return True

    End Function

#End Region

End Class
