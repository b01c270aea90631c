' Holds the pay scale point rows for a screen: it loads them from the pay scale point data proxy,
' as lookup models, full models, a single item or a page, and saves their changes back through the
' same proxy. Each load builds one PayScalePointViewModel per returned model, passing this
' collection into its constructor; the loops never add the new row to VmList themselves. Column
' and field labels come from a user label override or from the language lookup. UpdateListAsync
' runs the staged save: row hooks, a batch update, a lookup refresh, sync pushes, more hooks, then
' accepting changes. It shares UpdateStages and UpdateProgress with the root view model.
Option Strict On
Option Explicit On

Imports VelneNor
Imports Tortenix.Xperios.Core
Imports System

Partial Public Class PayScalePointViewModelCollection
    Inherits ListBaseViewModelCollection(Of PayScalePointViewModel)

    '	Constructor
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ByVal IsDependancyViewModel As Boolean = True)
        ' The root is set first because IncrementUpdateStages, EditMode_Visible and
        ' UpdateListAsync all read RootViewModel, and EditMode_Visible needs it to be a
        ' PayScaleViewModel.
        Me.SetRootViewModel(RootViewModel)

        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel
        Me.ComplexViewModel = False

        ' InitialiseViewModel is called only after the parent, dependency flag and
        ' ComplexViewModel are assigned, so anything it reads sees this constructor's values
        ' rather than defaults.
        Me.InitialiseViewModel()
    End Sub


#Region "UI Labels"


#Region "Column Title Labels"
    ''' <summary>
    ''' Each column label first asks UserGetLabelDsc for a per-user text under the field key, which
    ''' fills Result. Only when it reports False is Result replaced by the language lookup, whose
    ''' second argument is the default text. For example, with no user label for "EffectiveDate" the
    ''' language entry for that key is used, with "Effective Date" as its default.
    ''' </summary>
    Public ReadOnly Property EffectiveDate_ColLabel As String
        Get
            Dim Result As String = ""
            If Me.UserGetLabelDsc("EffectiveDate", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("EffectiveDate", "Effective Date")
            End If

            Return Result
        End Get
    End Property

    Public ReadOnly Property PayScale_ColLabel As String
        Get
            Dim Result As String = ""
            If Me.UserGetLabelDsc("PayScale", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("PayScale", "Pay Scale")
            End If

            Return Result
        End Get
    End Property

    Public ReadOnly Property PayScale01Amt_ColLabel As String
        Get
            Dim Result As String = ""
            If Me.UserGetLabelDsc("PayScale01Amt", Result) = False Then
                ' The default text spells the digits of the key one by one ("0 1"), unlike the
                ' "Point 1" default that Point1_Label gives for the same key.
                Result = XperiosLanguage.GetLanguageString("PayScale01Amt", "Pay Scale 0 1 Amt")
            End If

            Return Result
        End Get
    End Property

    Public ReadOnly Property PayScale02Amt_ColLabel As String
        Get
            Dim Result As String = ""
            If Me.UserGetLabelDsc("PayScale02Amt", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("PayScale02Amt", "Pay Scale 0 2 Amt")
            End If

            Return Result
        End Get
    End Property

    Public ReadOnly Property PayScale03Amt_ColLabel As String
        Get
            Dim Result As String = ""
            If Me.UserGetLabelDsc("PayScale03Amt", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("PayScale03Amt", "Pay Scale 0 3 Amt")
            End If

            Return Result
        End Get
    End Property

    Public ReadOnly Property PayScale04Amt_ColLabel As String
        Get
            Dim Result As String = ""
            If Me.UserGetLabelDsc("PayScale04Amt", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("PayScale04Amt", "Pay Scale 0 4 Amt")
            End If

            Return Result
        End Get
    End Property

    Public ReadOnly Property PayScale05Amt_ColLabel As String
        Get
            Dim Result As String = ""
            If Me.UserGetLabelDsc("PayScale05Amt", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("PayScale05Amt", "Pay Scale 0 5 Amt")
            End If

            Return Result
        End Get
    End Property

    Public ReadOnly Property PayScale06Amt_ColLabel As String
        Get
            Dim Result As String = ""
            If Me.UserGetLabelDsc("PayScale06Amt", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("PayScale06Amt", "Pay Scale 0 6 Amt")
            End If

            Return Result
        End Get
    End Property

    Public ReadOnly Property PayScale07Amt_ColLabel As String
        Get
            Dim Result As String = ""
            If Me.UserGetLabelDsc("PayScale07Amt", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("PayScale07Amt", "Pay Scale 0 7 Amt")
            End If

            Return Result
        End Get
    End Property

    Public ReadOnly Property PayScale08Amt_ColLabel As String
        Get
            Dim Result As String = ""
            If Me.UserGetLabelDsc("PayScale08Amt", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("PayScale08Amt", "Pay Scale 0 8 Amt")
            End If

            Return Result
        End Get
    End Property

    Public ReadOnly Property PayScale09Amt_ColLabel As String
        Get
            Dim Result As String = ""
            If Me.UserGetLabelDsc("PayScale09Amt", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("PayScale09Amt", "Pay Scale 0 9 Amt")
            End If

            Return Result
        End Get
    End Property

    Public ReadOnly Property PayScale10Amt_ColLabel As String
        Get
            Dim Result As String = ""
            If Me.UserGetLabelDsc("PayScale10Amt", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("PayScale10Amt", "Pay Scale 1 0 Amt")
            End If

            Return Result
        End Get
    End Property

    Public ReadOnly Property PayScale11Amt_ColLabel As String
        Get
            Dim Result As String = ""
            If Me.UserGetLabelDsc("PayScale11Amt", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("PayScale11Amt", "Pay Scale 1 1 Amt")
            End If

            Return Result
        End Get
    End Property

    Public ReadOnly Property PayScale12Amt_ColLabel As String
        Get
            Dim Result As String = ""
            If Me.UserGetLabelDsc("PayScale12Amt", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("PayScale12Amt", "Pay Scale 1 2 Amt")
            End If

            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Same override-then-language pattern, keyed on the row's key field.
    ''' </summary>
    Public ReadOnly Property PayScalePoint_ColLabel As String
        Get
            Dim Result As String = ""
            If Me.UserGetLabelDsc("PayScalePoint", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("PayScalePoint", "Pay Scale Point")
            End If

            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Same pattern; TravelAllowance_Label further down uses the language lookup alone, with no
    ''' user override.
    ''' </summary>
    Public ReadOnly Property TravelAllowance_ColLabel As String
        Get
            Dim Result As String = ""
            If Me.UserGetLabelDsc("TravelAllowance", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("TravelAllowance", "Travel Allowance")
            End If

            Return Result
        End Get
    End Property

#End Region
#End Region

#Region "Update Progress"
    ''' <summary>
    ''' Adds one stage to the root only when some row has a model that is added, modified or
    ''' deleted, so a collection with nothing to save adds no stage. For example, three rows with
    ''' one modified add 1; three unchanged rows add 0. UpdateListAsync adds one to UpdateProgress
    ''' on the root when it sends a batch, which lets stages and progress be compared.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        If Me.RootViewModel Is Nothing Then
            Exit Sub
        End If

        ' Rows without an ItemModelBase, such as rows built only from a lookup model, are ignored
        ' in this check.
        If Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count = 0 Then
            Exit Sub
        End If

        Me.RootViewModel.UpdateStages += 1
    End Sub
#End Region

    Public ReadOnly Property EditMode_Visible() As Boolean
        Get
            ' CType requires the root to be a PayScaleViewModel; any other type makes this getter
            ' throw. The result is True only while the root shows edit mode and a row is current.
            If CType(Me.RootViewModel, PayScaleViewModel).EditModeVisible = True AndAlso Me.CurrentListViewModel IsNot Nothing Then
                Return True
            End If

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Field labels skip the user override and go straight to the language lookup.
    ''' </summary>
    Public ReadOnly Property EffectiveDate_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("EffectiveDate", "Effective Date")
        End Get
    End Property

    Public ReadOnly Property Point1_Label As String
        Get
            ' The "Point N" labels reuse the PayScaleNNAmt keys, so a language entry for such a
            ' key changes the column label and the field label together.
            Return XperiosLanguage.GetLanguageString("PayScale01Amt", "Point 1")
        End Get
    End Property

    Public ReadOnly Property Point2_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("PayScale02Amt", "Point 2")
        End Get
    End Property

    Public ReadOnly Property Point3_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("PayScale03Amt", "Point 3")
        End Get
    End Property

    Public ReadOnly Property Point4_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("PayScale04Amt", "Point 4")
        End Get
    End Property

    Public ReadOnly Property Point5_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("PayScale05Amt", "Point 5")
        End Get
    End Property

    Public ReadOnly Property Point6_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("PayScale06Amt", "Point 6")
        End Get
    End Property

    Public ReadOnly Property Point7_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("PayScale07Amt", "Point 7")
        End Get
    End Property

    Public ReadOnly Property Point8_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("PayScale08Amt", "Point 8")
        End Get
    End Property

    Public ReadOnly Property Point9_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("PayScale09Amt", "Point 9")
        End Get
    End Property

    Public ReadOnly Property Point10_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("PayScale10Amt", "Point 10")
        End Get
    End Property

    Public ReadOnly Property Point11_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("PayScale11Amt", "Point 11")
        End Get
    End Property

    Public ReadOnly Property Point12_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("PayScale12Amt", "Point 12")
        End Get
    End Property

    Public ReadOnly Property TravelAllowance_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TravelAllowance", "Travel Allowance")
        End Get
    End Property

    ''' <summary>
    ''' Fetches one lookup model by ID, wraps it in a new row, loads the row's data and makes it the
    ''' current item. On failure the lookup's error context is copied into the reply and no row is
    ''' created. The list is not cleared first.
    ''' </summary>
    Public Overloads Async Function GetLookupItemAsync(ByVal ID As Guid) As Task(Of ServerObjectReplyContext(Of PayScalePointViewModel))
        Dim ServerReply As New ServerObjectReplyContext(Of PayScalePointViewModel)

        Using DataProxy As New DataProxy.PayScalePointProxy(UseMaster:=Me.UseMaster)

            Dim LookupServerReply As ServerLKModelReplyContext(Of Models.LKPayScalePointModel) = Await DataProxy.PayScalePointLookupItemAsync(ID)
            If LookupServerReply.Success = False Then
                ServerReply.SetError(LookupServerReply.ErrorContext)
                Return ServerReply
            End If

            ' The Nothing argument means the row starts with no full PayScalePointModel, only the
            ' lookup model.
            Dim NewItemVm As New PayScalePointViewModel(Me, True, Nothing, New LKPayScalePointViewModel With {.LKPayScalePointModel = LookupServerReply.Model})
            Await NewItemVm.InitialiseDataloadAsync

            ServerReply.ReplyObject = NewItemVm
            ' The row becomes current while the proxy is still open, because the Using block
            ' closes only after this call.
            Await Me.SetCurrentListItemAsync(NewItemVm)
        End Using

        Return ServerReply
    End Function

    ''' <summary>
    ''' Loads lookup rows that match Predicate; the default empty predicate is passed to the proxy
    ''' unchanged. With ClearList True the list is emptied before the server call, so a failed
    ''' lookup returns its error with the list already empty.
    ''' </summary>
    Overloads Async Function GetLookupListAsync(Optional ByVal Predicate As String = "", Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        Dim ServerReply As ServerLKModelListReplyContext(Of Models.LKPayScalePointModel)

        If ClearList = True Then
            Me.VmList.Clear()
        End If

        Using DataProxy As New DataProxy.PayScalePointProxy(UseMaster:=Me.UseMaster)
            ServerReply = Await DataProxy.PayScalePointLookupAsync(Predicate)

            If ServerReply.Success = False Then
                Return ServerReply.ToServerReplyContext
            End If

            For Each Lookup In ServerReply.ModelList
                ' The new row is not kept in a variable here; the collection passed as its first
                ' argument is its only link to this list.
                Await New PayScalePointViewModel(Me, True, Nothing, New LKPayScalePointViewModel With {.LKPayScalePointModel = Lookup}).InitialiseDataloadAsync
            Next
        End Using

        ' Refreshes the collection and clears the current record, so the reloaded list comes back
        ' with no row selected.
        Me.RefreshCollectionList(Core.DataEnums.SetCurrentRecordEnum.ClearCurrent)

        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Loads lookup rows for one pay scale. Unlike GetLookupListAsync it does not call
    ''' RefreshCollectionList, so the current record is left as it was.
    ''' </summary>
    Overloads Async Function GetLookupByPayScaleAsync(ByVal PayScale As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        Dim ServerReply As ServerLKModelListReplyContext(Of Models.LKPayScalePointModel)

        If ClearList = True Then
            Me.VmList.Clear()
        End If

        Using DataProxy As New DataProxy.PayScalePointProxy(UseMaster:=Me.UseMaster)
            ServerReply = Await DataProxy.PayScalePointLookupByPayScaleAsync(PayScale)

            If ServerReply.Success = False Then
                Return ServerReply.ToServerReplyContext
            End If

            For Each Lookup In ServerReply.ModelList
                ' When merging (ClearList False), lookups whose PayScalePoint already has a row
                ' are skipped. For example, existing rows A and B plus a reply of B and C add only
                ' C. When clearing, no duplicate check is made, even within one reply.
                If ClearList = False AndAlso Me.VmList.Any(Function(x) x.PayScalePoint = Lookup.PayScalePoint) Then
                    Continue For
                End If
                Await New PayScalePointViewModel(Me, True, Nothing, New LKPayScalePointViewModel With {.LKPayScalePointModel = Lookup}).InitialiseDataloadAsync
            Next
        End Using

        Return New ServerReplyContext
    End Function

    'Returns an object model based on the supplied Id and loads the result List (if found) to the List.
    Public Overloads Async Function GetItemAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)
        Dim ServerReply As ServerModelReplyContext(Of Models.PayScalePointModel)

        Using DataProxy As New DataProxy.PayScalePointProxy(UseMaster:=Me.UseMaster)
            ServerReply = Await DataProxy.GetPayScalePointModelAsync(ID)
        End Using

        If ServerReply.Success AndAlso ServerReply.Model IsNot Nothing Then
            Me.VmList.Clear()

            Await New PayScalePointViewModel(Me, True, ServerReply.Model).InitialiseDataloadAsync

            ' Lookups are loaded only for a standalone collection. A dependency collection leaves
            ' lookups to its parent. Here LoadLookupsAsync always yields True.
            If Me.IsDependancyViewModel = False Then
                Me.LookupsLoaded = Await Me.LoadLookupsAsync
            End If
            Me.RaisePropertyChanged("VmList")
            Me.RaisePropertyChanged("VmFilteredList")
        End If

        Return ServerReply
    End Function

    'This will callthe paged shared service but will retrieve all the paged records and assign these to the ViewModel List.
    Public Overloads Async Function GetListAsync(ByVal Offset As Integer, ByVal Take As Integer) As Task(Of ServerReplyContext)
        Dim ServerReply As ServerModelListReplyContext(Of Models.PayScalePointModel)

        Using DataProxy As New DataProxy.PayScalePointProxy(UseMaster:=Me.UseMaster)
            ServerReply = Await DataProxy.GetPayScalePointModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)
        End Using

        Await Me.LoadListAsync(ServerReply, Offset = 0)
        Return ServerReply.ToServerReplyContext
    End Function

    ''' <summary>
    ''' ClearList defaults to False, so repeated calls for different pay scales build up the list.
    ''' Lookups are loaded whether or not the server call succeeded.
    ''' </summary>
    Public Async Function GetItemsByPayScaleAsync(ByVal PayScale As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of Models.PayScalePointModel))
        Dim ServerReply As ServerModelListReplyContext(Of Models.PayScalePointModel)

        Using DataProxy As New DataProxy.PayScalePointProxy(UseMaster:=Me.UseMaster)
            ServerReply = Await DataProxy.GetPayScalePointModelListByPayScaleAsync(PayScale)
        End Using

        Await Me.LoadListAsync(ServerReply, ClearList)
        If Me.IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If

        Return ServerReply
    End Function

    ''' <summary>
    '''  This will accept a list of PayScalePoint Models and load these to the List.
    ''' </summary>
    ''' <param name="ServerReply"></param>
    ''' <returns></returns>
    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of Models.PayScalePointModel), Optional ByVal ClearList As Boolean = True) As Task
        ' A failed reply changes nothing and raises no notifications. On success both VmList and
        ' VmFilteredList are announced so bound views rebuild.
        If ServerReply.Success = True Then
            If ClearList = True Then
                Me.VmList.Clear()
            End If

            For Each Model As Models.PayScalePointModel In ServerReply.ModelList
                Await New PayScalePointViewModel(Me, True, Model).InitialiseDataloadAsync
            Next

            Me.RaisePropertyChanged("VmList")
            Me.RaisePropertyChanged("VmFilteredList")
        End If
    End Function

    ''' <summary>
    ''' Merges models into the list by PayScalePoint: a matching row gets its ItemModel replaced,
    ''' otherwise a new row is created. Each row's data is loaded before its linked tables are
    ''' fetched. Rows that are absent from ItemList are kept, not removed.
    ''' </summary>
    Public Async Function LoadDependantListAsync(ByVal ItemList As List(Of Models.PayScalePointModel)) As Task
        Dim LinkedItemViewModel As PayScalePointViewModel
        For Each Item In ItemList
            LinkedItemViewModel = Me.VmList.Where(Function(Row) Row.PayScalePoint = Item.PayScalePoint).FirstOrDefault
            If LinkedItemViewModel Is Nothing Then
                LinkedItemViewModel = New PayScalePointViewModel(Me, True, Item)
            Else
                LinkedItemViewModel.ItemModel = Item
            End If
            Await LinkedItemViewModel.InitialiseDataloadAsync
            Await LinkedItemViewModel.GetLinkedTablesAsync()
        Next
    End Function

    ''' <summary>
    ''' Saves in a fixed order, and any failing step returns its reply at once. That skips the later
    ''' steps and AcceptAllChanges, so row states stay pending and the save can be retried.
    ''' ObjectStateAction decides through IsUpdateRequired which rows count as needing an update.
    ''' </summary>
    Public Overloads Async Function UpdateListAsync(Optional ByVal ObjectStateAction As Core.DataEnums.ObjectStateActionEnum = Core.DataEnums.ObjectStateActionEnum.All) As Task(Of ServerReplyContext)
        Dim ServerReply As ServerReplyContext = New ServerReplyContext

        ' loop through directly linked items for update NOW
        For Each RowVm In Me.VmList
            ' The process hook runs on every row, changed or not, before any row-level hook or
            ' server call.
            ServerReply = Await RowVm.BeforeUpdateProcessUserCodeAsync()
            If ServerReply.Success = False Then
                Return ServerReply
            End If
        Next

        For Each RowVm In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
            ServerReply = Await RowVm.BeforeUpdateUserCodeAsync()
            If ServerReply.Success = False Then
                Return ServerReply
            End If
        Next

        'Add, Update and Delete the records using the paged shared service.
        Dim ModifiedItemList As List(Of Models.PayScalePointModel) = (From PayScalePointViewModel In Me.VmList.Where(Function(vm) vm.ItemModelBase IsNot Nothing AndAlso vm.ItemModelBase.IsUpdateRequired(ObjectStateAction)) Select PayScalePointViewModel.ItemModel).ToList
        Using DataProxy As New DataProxy.PayScalePointProxy(Me.UseMaster)
            ' Update | Insert
            If ModifiedItemList.Count > 0 Then
                ServerReply = Await DataProxy.UpdatePayScalePointModelListAsync(ModifiedItemList)
                If ServerReply.Success() = False Then
                    Return ServerReply
                End If

                If ServerReply.Success Then
                    ' Refresh all foreign key records that may have been created for a Lookup/ShareModel PayScalePoint record before this level can be pushed to DB. 
                    For Each RowVM In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
                        Dim LKPayScalePointServerReply As ServerLKModelReplyContext(Of Models.LKPayScalePointModel) = Await DataProxy.PayScalePointLookupItemAsync(RowVM.PayScalePoint)
                        If LKPayScalePointServerReply.Success AndAlso RowVM.LKPayScalePointViewModel IsNot Nothing AndAlso LKPayScalePointServerReply.Model IsNot Nothing Then
                            RowVM.LKPayScalePointViewModel.LKPayScalePointModel = LKPayScalePointServerReply.Model
                        End If
                    Next
                Else
                    Return ServerReply
                End If

                Dim PayScalePointModelList = New List(Of Models.PayScalePointModel)
                Dim PayScalePointSetToDeleteList = New List(Of Guid)

                For Each RowVm In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
                    ' Only rows whose lookup view model exists and has ModifyProperties set take
                    ' part in the sync pushes; all other rows have already been saved by the batch
                    ' call above.
                    If RowVm.LKPayScalePointViewModel Is Nothing OrElse RowVm.LKPayScalePointViewModel.ModifyProperties = False Then
                        Continue For
                    End If

                    ' Added or modified rows are copied into a fresh model with the key, pay
                    ' scale, effective date, twelve amounts and travel allowance. A deleted row
                    ' contributes only its key.
                    If RowVm.ItemModel.IsAddedOrModified Then
                        PayScalePointModelList.Add(New Models.PayScalePointModel With {
                            .PayScalePoint = RowVm.PayScalePoint,
                            .PayScale = RowVm.PayScale,
                            .EffectiveDate = RowVm.EffectiveDate,
                            .PayScale01Amt = RowVm.PayScale01Amt,
                            .PayScale02Amt = RowVm.PayScale02Amt,
                            .PayScale03Amt = RowVm.PayScale03Amt,
                            .PayScale04Amt = RowVm.PayScale04Amt,
                            .PayScale05Amt = RowVm.PayScale05Amt,
                            .PayScale06Amt = RowVm.PayScale06Amt,
                            .PayScale07Amt = RowVm.PayScale07Amt,
                            .PayScale08Amt = RowVm.PayScale08Amt,
                            .PayScale09Amt = RowVm.PayScale09Amt,
                            .PayScale10Amt = RowVm.PayScale10Amt,
                            .PayScale11Amt = RowVm.PayScale11Amt,
                            .PayScale12Amt = RowVm.PayScale12Amt,
                            .TravelAllowance = RowVm.TravelAllowance
                        })
                    ElseIf RowVm.ItemModelBase.IsDeleted Then
                        PayScalePointSetToDeleteList.Add(RowVm.PayScalePoint)
                    End If
                Next

                ' Push any records to save
                If PayScalePointModelList.Count > 0 Then
                    ' Saves are pushed before deletions, and each push runs only when its list is
                    ' non-empty.
                    ServerReply = Await DataProxy.UpdatePayScalePointListToSyncAsync(True, PayScalePointModelList)
                    If ServerReply.Success = False Then
                        Return ServerReply
                    End If
                End If

                ' Push any deletions
                If PayScalePointSetToDeleteList.Count > 0 Then
                    ServerReply = Await DataProxy.DeletePayScalePointListToSyncAsync(True, PayScalePointSetToDeleteList)
                    If ServerReply.Success = False Then
                        Return ServerReply
                    End If
                End If

                ' The after-update hook runs for rows the save touched, including deleted ones,
                ' before their states are accepted.
                For Each RowVm In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)
                    ServerReply = Await RowVm.AfterUpdateUserCodeAsync()
                    If ServerReply.Success = False Then
                        Return ServerReply
                    End If
                Next

                ' One progress step per save that sent a batch, matching the single stage added by
                ' IncrementUpdateStages.
                If Me.RootViewModel IsNot Nothing Then
                    Me.RootViewModel.UpdateProgress += 1
                End If
            End If
        End Using

        'Loop through directly linked items for update NOW
        For Each RowVm In Me.VmList
            ServerReply = Await RowVm.AfterUpdateProcessUserCodeAsync()
            If ServerReply.Success = False Then
                ' On a failed after-process hook, only that row's Modified flag is cleared before
                ' returning; later rows skip the hook and no changes are accepted.
                RowVm.Modified = False
                Return ServerReply
            End If
        Next

        ' ToList takes a snapshot because rows are removed from VmList inside the loop, which
        ' would break an enumeration of VmList itself. The state is read after AcceptAllChanges,
        ' so only rows still marked Deleted afterwards are removed.
        For Each RowVm In (From x In Me.VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
            RowVm.ItemModel.AcceptAllChanges()
            If RowVm.ItemModel.ObjectState = Core.DataEnums.ObjectStateEnum.Deleted Then
                Me.VmList.Remove(RowVm)
            End If
        Next

        ' Returns the last reply assigned, normally the last row's after-process hook, or the
        ' initial new reply when the list is empty.
        Return ServerReply
    End Function


    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' There are no lookups to load for this collection, so callers always get True and set
        ' LookupsLoaded from it.
        Return Await Task.FromResult(True)
    End Function

    Public Overrides Async Function CurrentListViewModelChangedAsync(Value As PayScalePointViewModel) As Task(Of Boolean)
        ' EditMode_Visible depends on CurrentListViewModel, so its change is announced and the
        ' toolbar is refreshed before the base class handles the new current row.
        Me.RaisePropertyChanged("EditMode_Visible")

        Me.ToolbarCoordinator.RefreshToolbarOnce()
        Return Await MyBase.CurrentListViewModelChangedAsync(Value)
    End Function

End Class
