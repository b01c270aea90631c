' Holds a list of UserAccountViewModel items and keeps it in step with the server through
' UserAccountProxy: the load methods fetch models, and each model is wrapped in an item view model
' owned by this collection. GetListAsync and GetItemsByUserIDAsync both go through LoadListAsync,
' while GetItemAsync and LoadDependantListAsync build or refresh items themselves. UpdateListAsync
' sends all pending changes in one batch, runs the per-item after-update hooks, then accepts
' changes and drops archived rows. When IsDependancyViewModel is set, the user lookups are read
' from ParentViewModel by property name and no lookups are loaded here; otherwise LoadLookupsAsync
' fills UserLK once, guarded by LookupsLoaded.
#Region " Imports "

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
#End Region

Public Class UserAccountViewModelCollection
    Inherits ListBaseViewModelCollection(Of UserAccountViewModel)

#Region "Constructor"
    ''' <summary>
    ''' IsDependancyViewModel defaults to True, so a caller that omits it must pass a
    ''' ParentViewModel that can answer GetValue for the lookup properties. The root, parent and
    ''' flags are set before InitialiseViewModel so they are already in place when it runs.
    ''' </summary>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ByVal IsDependancyViewModel As Boolean = True)
        MyBase.New()
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel
        ComplexViewModel = False

        InitialiseViewModel()
    End Sub
#End Region

    ''' <summary>
    ''' UserGetLabelDsc fills strRet by reference and returns True when a user-defined label exists.
    ''' Otherwise the language string is used, with the English text as the default. The other
    ''' _ColLabel properties follow the same pattern.
    ''' </summary>
    Public ReadOnly Property AccountType_ColLabel As String
        Get
            Dim strRet As String = ""

            If Not UserGetLabelDsc("AccountType", strRet) Then
                strRet = XperiosLanguage.GetLanguageString("AccountType", "Account Type")
            End If

            Return strRet
        End Get
    End Property

    Public ReadOnly Property Expires_ColLabel As String
        Get
            Dim strRet As String = ""

            If Not UserGetLabelDsc("Expires", strRet) Then
                strRet = XperiosLanguage.GetLanguageString("Expires", "Expires")
            End If

            Return strRet
        End Get
    End Property

    Public ReadOnly Property LastLogin_ColLabel As String
        Get
            Dim strRet As String = ""

            If Not UserGetLabelDsc("LastLogin", strRet) Then
                strRet = XperiosLanguage.GetLanguageString("LastLogin", "Last Login")
            End If

            Return strRet
        End Get
    End Property

    Public ReadOnly Property ReadEmail_ColLabel As String
        Get
            Dim strRet As String = ""

            If Not UserGetLabelDsc("ReadEmail", strRet) Then
                strRet = XperiosLanguage.GetLanguageString("ReadEmail", "Read Email")
            End If

            Return strRet
        End Get
    End Property

    Public ReadOnly Property RefreshToken_ColLabel As String
        Get
            Dim strRet As String = ""

            If Not UserGetLabelDsc("RefreshToken", strRet) Then
                strRet = XperiosLanguage.GetLanguageString("RefreshToken", "Refresh Token")
            End If

            Return strRet
        End Get
    End Property

    Public ReadOnly Property SendEmail_ColLabel As String
        Get
            Dim strRet As String = ""

            If Not UserGetLabelDsc("SendEmail", strRet) Then
                strRet = XperiosLanguage.GetLanguageString("SendEmail", "Send Email")
            End If

            Return strRet
        End Get
    End Property

    Public ReadOnly Property UserAccount_ColLabel As String
        Get
            Dim strRet As String = ""

            If Not UserGetLabelDsc("UserAccount", strRet) Then
                strRet = XperiosLanguage.GetLanguageString("UserAccount", "User Account")
            End If

            Return strRet
        End Get
    End Property

    Public ReadOnly Property UserID_ColLabel As String
        Get
            Dim strRet As String = ""

            If Not UserGetLabelDsc("UserID", strRet) Then
                strRet = XperiosLanguage.GetLanguageString("UserID", "User ID")
            End If

            Return strRet
        End Get
    End Property

    Public ReadOnly Property Username_ColLabel As String
        Get
            Dim strRet As String = ""

            If Not UserGetLabelDsc("Username", strRet) Then
                strRet = XperiosLanguage.GetLanguageString("Username", "Username")
            End If

            Return strRet
        End Get
    End Property

    ''' <summary>
    ''' Adds one stage no matter how many items have changes, so three modified rows still count as
    ''' a single stage. Nothing happens when there is no root.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        'check whether theres any changes and if so increment update stages
        If RootViewModel IsNot Nothing AndAlso VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted()).Count <> 0 Then
            RootViewModel.UpdateStages += 1
        End If
    End Sub


#Region "Dependant Lists"
    ''' <summary>
    ''' Backing store that the getter reads only in standalone mode. The setter always writes here,
    ''' even in dependency mode, where the getter ignores it.
    ''' </summary>
    Private m_UserLK As List(Of LKUserViewModel)
    Public Property UserLK As List(Of LKUserViewModel)
        Get
            If IsDependancyViewModel Then
                ' NameOf yields the key "UserLK", so the parent must expose its lookup under that
                ' same property name.
                Return ParentViewModel.GetValue(Of List(Of LKUserViewModel))(NameOf(UserLK))
            Else
                Return m_UserLK
            End If
        End Get
        Set(ByVal value As List(Of LKUserViewModel))
            m_UserLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableUserLK As List(Of LKUserViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKUserViewModel))(NameOf(AvailableUserLK))
            Else
                Return FilterLookup("User", UserLK)
            End If
        End Get
    End Property

#End Region

#Region " CRUD "
#Region "Load"
    Public Async Function GetItemAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)
        ' A failed reply, or one without a model, leaves VmList unchanged and is returned to the
        ' caller as it is.
        Dim srvModelReplyContext As ServerModelReplyContext(Of UserAccountModel) = Await New UserAccountProxy(UseMaster, False).GetUserAccountModelAsync(ID)

        If srvModelReplyContext.Success AndAlso srvModelReplyContext.Model IsNot Nothing Then
            'loading a single item so just clear the entire list
            VmList.Clear()

            Await New UserAccountViewModel(Me, True, srvModelReplyContext.Model, Nothing, False).InitialiseDataloadAsync

            If Not IsDependancyViewModel Then
                ' LoadLookupsAsync always returns True, so LookupsLoaded ends up True after this
                ' step.
                Dim linfo = Await LoadLookupsAsync
                LookupsLoaded = linfo
            End If

            RaisePropertyChanged(NameOf(VmList))
            RaisePropertyChanged(NameOf(VmFilteredList))
        End If

        Return srvModelReplyContext

    End Function

    Public Async Function GetListAsync(ByVal Offset As Integer, ByVal Take As Integer) As Task(Of ServerReplyContext)
        Using proxy As New UserAccountProxy(UseMaster, False)
            Dim srvlistreply = Await proxy.GetUserAccountModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)

            ' Only the first page clears the list. For example, Offset 0 with Take 50 replaces the
            ' contents, while Offset 50 appends the next page after them.
            Await LoadListAsync(srvlistreply, Offset = 0)

            Return srvlistreply.ToServerReplyContext
        End Using

    End Function

    ''' <summary>
    ''' ClearList defaults to False here, so by default results are appended to the items already
    ''' present.
    ''' </summary>
    Public Async Function GetItemsByUserIDAsync(ByVal UserID As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of UserAccountModel))
        Dim proxy = New UserAccountProxy(UseMaster, False)
        Dim srvlistreply = Await proxy.GetUserAccountModelListByUserIDAsync(UserID)
        Await LoadListAsync(srvlistreply, ClearList)

        'if the current viewmodel is a dependancyviewmodel then do not load lookups as the parent viewmodel already does this
        If Not IsDependancyViewModel Then
            Dim linfo = Await LoadLookupsAsync
            LookupsLoaded = linfo
        End If

        Return srvlistreply

    End Function

    ''' <summary>
    ''' A failed reply returns early, changing nothing and raising no notifications. The default
    ''' ClearList here is True, the opposite of GetItemsByUserIDAsync.
    ''' </summary>
    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of UserAccountModel), Optional ByVal ClearList As Boolean = True) As Task

        If Not ServerReply.Success Then Return

        If ClearList Then VmList.Clear()

        'load the item blank item first
        For Each itm In ServerReply.ModelList
            Await New UserAccountViewModel(Me, True, itm, Nothing, False).InitialiseDataloadAsync
        Next

        RaisePropertyChanged(NameOf(VmList))
        RaisePropertyChanged(NameOf(VmFilteredList))

    End Function

    Public Async Function LoadDependantListAsync(ByVal ItemList As List(Of UserAccountModel)) As Task
        For Each itm In ItemList
            ' Existing rows are matched by UserAccount value, and with duplicates the first match
            ' wins. A match keeps its view model and only has its model swapped, so it is reused
            ' rather than rebuilt.
            Dim ItemX = VmList.Where(Function(x) x.UserAccount = itm.UserAccount).FirstOrDefault()
            If ItemX Is Nothing Then
                ItemX = New UserAccountViewModel(Me, True, itm, Nothing, False)
            Else
                ItemX.ItemModel = itm
            End If

            Await ItemX.InitialiseDataloadAsync
            ' Linked tables are loaded only on this path, after the item's own data load has
            ' finished.
            Await ItemX.GetLinkedTablesAsync
        Next
    End Function

#End Region

#Region "Update"

    Public Async Function UpdateListAsync(Optional ByVal ObjectStateAction As DataEnums.ObjectStateActionEnum = DataEnums.ObjectStateActionEnum.All) As Task(Of ServerReplyContext)
        Dim returnRC As New ServerReplyContext

        With New UserAccountProxy(UseMaster, False)
            ' The filter is evaluated against ObjectStateAction, so with a narrower action only
            ' the matching states are sent in the single batch call.
            Dim SaveList = (From vm In VmList Where (vm.ItemModelBase IsNot Nothing AndAlso vm.ItemModelBase.IsUpdateRequired(ObjectStateAction)) Select vm.ItemModel).ToList
            If SaveList.Count > 0 Then
                returnRC = Await .UpdateUserAccountModelListAsync(SaveList)
                ' On failure the hooks and cleanup are skipped, so AcceptAllChanges is not called
                ' and the items keep their change state.
                If Not returnRC.Success Then Return returnRC

                For Each vm In (From x In VmList Where (x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted))
                    returnRC = Await vm.AfterUpdateUserCodeAsync
                    If Not returnRC.Success Then Return returnRC
                Next

                If RootViewModel IsNot Nothing Then
                    ' Progress advances once per successful batch, not once per item.
                    RootViewModel.UpdateProgress += 1
                End If
            End If
        End With

        'postupdatecode
        For Each vm In VmList
            ' This post-update hook runs for every item, changed or not, and even when nothing was
            ' saved. The first failure clears that item's Modified flag and stops the loop, so
            ' later items are not processed.
            returnRC = Await vm.AfterUpdateProcessUserCodeAsync
            If Not returnRC.Success Then
                vm.Modified = False
                Return returnRC
            End If
        Next

        'Cleanup after update
        For Each vm In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
            vm.ItemModel.AcceptAllChanges()
            'remove archived items from viewmodel list
            If vm.ItemModel.ObjectState = DataEnums.ObjectStateEnum.Archived Then
                VmList.Remove(vm)
            End If
        Next

        ' When nothing needed saving and every hook succeeded, this is the last hook's reply, or a
        ' new ServerReplyContext if VmList is empty.
        Return returnRC

    End Function

#End Region
#End Region

#Region "Lookups"

    ''' <summary>
    ''' Runs the load at most once per collection while LoadsLoaded stays False; in dependency mode
    ''' it only sets the flag. It returns True in every case, including a failed lookup call.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As System.Threading.Tasks.Task(Of Boolean)
        If LookupsLoaded Then
            'nothing to do here
        Else

            'load UserLookups
            If Not IsDependancyViewModel Then
                Dim srv As ServerLKModelListReplyContext(Of LKUserModel) = Await New UserProxy(UseMaster, False).UserLookupAsync("")
                Dim nl As New List(Of LKUserViewModel)

                If srv.Success Then
                    For Each itm In srv.ModelList
                        nl.Add(New LKUserViewModel With {.LKUserModel = itm})
                    Next
                    UserLK = nl
                Else
                    ' A failed lookup still gets an empty list, so AvailableUserLK in standalone
                    ' mode has a list to filter.
                    UserLK = New List(Of LKUserViewModel)
                End If
                RaisePropertyChanged(NameOf(AvailableUserLK))
                RaisePropertyChanged("UserID_DisplayName")
            End If

            LookupsLoaded = True

        End If

        Return True

    End Function

#End Region

End Class
