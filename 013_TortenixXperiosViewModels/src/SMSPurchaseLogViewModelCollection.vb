' Keeps a list of SMS purchase log view models, loads it through SMSPurchaseLogProxy (one item by
' ID, a paged list, or all entries for a user), and saves pending changes back in one batch. The
' load methods create one SMSPurchaseLogViewModel per returned model and raise change
' notifications for VmList and VmFilteredList. When IsDependancyViewModel is True, user lookups
' are read by name from the parent view model. Otherwise LoadLookupsAsync fetches them, and the
' LookupsLoaded flag limits that to one fetch. UpdateListAsync sends changed models, runs the
' per-item after-update hooks, then accepts changes and drops deleted items.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class SMSPurchaseLogViewModelCollection
    Inherits ListBaseViewModelCollection(Of SMSPurchaseLogViewModel)


#Region "Constructors"

    ''' <summary>
    ''' The root view model gets the UpdateStages and UpdateProgress counts. The parent and the
    ''' dependency flag decide where UserLK and AvailableUserLK read from, and they are set before
    ''' InitialiseViewModel runs.
    ''' </summary>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel,
                   ByVal ParentViewModel As IUpdateableViewModel,
                   Optional ByVal IsDependancyViewModel As Boolean = True)

        Me.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel
        MyBase.ComplexViewModel = False

        Call InitialiseViewModel()

    End Sub

#End Region

#Region "ImportLabelConstants"

    ''' <summary>
    ''' Each column label uses the label from UserGetLabelDsc when that call reports success.
    ''' Otherwise it uses the language string for the same key, with the given English text as
    ''' default.
    ''' </summary>
    Public ReadOnly Property NoOfMsgs_ColLabel() As String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("NoOfMsgs", strLabelDsc) Then
                strLabelDsc = XperiosLanguage.GetLanguageString("NoOfMsgs", "No Of Msgs")
            End If
            NoOfMsgs_ColLabel = strLabelDsc
        End Get
    End Property

    Public ReadOnly Property PurchaseDateTime_ColLabel() As String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("PurchaseDateTime", strLabelDsc) Then
                strLabelDsc = XperiosLanguage.GetLanguageString("PurchaseDateTime", "Purchase Date Time")
            End If
            PurchaseDateTime_ColLabel = strLabelDsc
        End Get
    End Property

    Public ReadOnly Property PurchaseOrderNo_ColLabel() As String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("PurchaseOrderNo", strLabelDsc) Then
                strLabelDsc = XperiosLanguage.GetLanguageString("PurchaseOrderNo", "Purchase Order No")
            End If
            PurchaseOrderNo_ColLabel = strLabelDsc
        End Get
    End Property

    Public ReadOnly Property TransID_ColLabel() As String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("TransID", strLabelDsc) Then
                strLabelDsc = XperiosLanguage.GetLanguageString("TransID", "Trans ID")
            End If
            TransID_ColLabel = strLabelDsc
        End Get
    End Property

    Public ReadOnly Property UserID_ColLabel() As String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("UserID", strLabelDsc) Then
                strLabelDsc = XperiosLanguage.GetLanguageString("UserID", "User ID")
            End If
            UserID_ColLabel = strLabelDsc
        End Get
    End Property

#End Region

#Region "Update Control"

    ''' <summary>
    ''' Adds one to the root's UpdateStages only if at least one item has a model marked added,
    ''' modified or deleted. Items with no model are skipped, so three unchanged items leave the
    ''' count as it is.
    ''' </summary>
    Public Sub IncrementUpdateStages()

        If Not Me.RootViewModel Is Nothing Then
            If Me.VmList.Where(Function(x) (Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted)).Count <> 0 Then
                Me.RootViewModel.UpdateStages += 1
            End If
        End If

    End Sub

#End Region

#Region "LookupLists"

    Private m_UserLK As List(Of LKUserViewModel)
    ''' <summary>
    ''' In dependency mode the getter reads the parent's "UserLK" value by name. The setter always
    ''' writes the local field, so a value set here is only returned when IsDependancyViewModel is
    ''' False.
    ''' </summary>
    Public Property UserLK() As List(Of LKUserViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKUserViewModel))("UserLK")
            Else
                Return m_UserLK
            End If
        End Get
        Set(value As List(Of LKUserViewModel))
            m_UserLK = value
        End Set
    End Property

    ''' <summary>
    ''' Outside dependency mode, the local UserLK list is passed through FilterLookup with the
    ''' "User" key.
    ''' </summary>
    Public ReadOnly Property AvailableUserLK() As List(Of LKUserViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKUserViewModel))("AvailableUserLK")
            Else
                Return Me.FilterLookup(Of LKUserViewModel)("User", UserLK)
            End If
        End Get
    End Property

#End Region

#Region "GetListAsync"

    ''' <summary>
    ''' On a failed reply or a missing model, the reply is returned before the list is cleared, so
    ''' the current items stay as they were.
    ''' </summary>
    Public Async Function GetItemAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)

        Dim ServerReply As ServerModelReplyContext(Of SMSPurchaseLogModel)

        ServerReply = Await New SMSPurchaseLogProxy(Me.UseMaster, False).GetSMSPurchaseLogModelAsync(ID)
        If Not ServerReply.Success OrElse ServerReply.Model Is Nothing Then
            Return ServerReply
        End If

        Call Me.VmList.Clear()

        Await New SMSPurchaseLogViewModel(Me, True, ServerReply.Model, Nothing, False).InitialiseDataloadAsync()

        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If

        Call Me.RaisePropertyChanged("VmList")
        Call Me.RaisePropertyChanged("VmFilteredList")

        Return ServerReply

    End Function

#End Region

#Region "GetListAsync"

    ''' <summary>
    ''' Offset 0 clears the list before loading, and any other offset appends. For example, Offset
    ''' 50 with Take 50 adds the second page to the first. The proxy stays open until LoadListAsync
    ''' has finished, because that call is awaited inside the Using block.
    ''' </summary>
    Public Async Function GetListAsync(ByVal Offset As Integer, ByVal Take As Integer) As Task(Of ServerReplyContext)

        Dim ServerReply As ServerModelListReplyContext(Of SMSPurchaseLogModel)

        Using BL As New SMSPurchaseLogProxy(Me.UseMaster, False)

            ServerReply = Await BL.GetSMSPurchaseLogModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)


            Await Me.LoadListAsync(ServerReply, (Offset = 0))


        End Using

        Return ServerReply.ToServerReplyContext

    End Function

#End Region

#Region "LoadList"

    ''' <summary>
    ''' ClearList defaults to False, so a user's entries are added to what is already listed. The
    ''' typed reply is returned whether it succeeded or not.
    ''' </summary>
    Public Async Function GetItemsByUserIDAsync(ByVal UserID As Guid,
                                  Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of SMSPurchaseLogModel))

        Dim ServerReply As ServerModelListReplyContext(Of SMSPurchaseLogModel)

        ServerReply = Await New SMSPurchaseLogProxy(Me.UseMaster, False).GetSMSPurchaseLogModelListByUserIDAsync(UserID)

        Await Me.LoadListAsync(ServerReply, ClearList)

        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If

        Return ServerReply

    End Function

#End Region

#Region "LoadList"

    ''' <summary>
    ''' A failed reply leaves the list untouched and raises no notifications.
    ''' </summary>
    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of SMSPurchaseLogModel),
                                          Optional ByVal ClearList As Boolean = True) As Task

        If Not ServerReply.Success Then
            Exit Function
        End If

        If ClearList Then
            Call Me.VmList.Clear()
        End If

        For Each data As SMSPurchaseLogModel In ServerReply.ModelList
            Await New SMSPurchaseLogViewModel(Me, True, data, Nothing, False).InitialiseDataloadAsync()
        Next

        Call Me.RaisePropertyChanged("VmList")
        Call Me.RaisePropertyChanged("VmFilteredList")

    End Function

#End Region

#Region "LoadDependantList"

    ''' <summary>
    ''' Items are matched on TransID, and the first match wins. A matched item takes the new model;
    ''' otherwise a new view model is built from it. In both cases its data load and linked tables
    ''' are awaited before the next model.
    ''' </summary>
    Public Async Function LoadDependantListAsync(ByVal ItemList As List(Of SMSPurchaseLogModel)) As Task

        Dim Item As SMSPurchaseLogViewModel

        For Each data As SMSPurchaseLogModel In ItemList

            Item = VmList.Where(Function(x)
                                    Return x.TransID = data.TransID
                                End Function).FirstOrDefault

            If Item Is Nothing Then
                Item = New SMSPurchaseLogViewModel(Me, True, data, Nothing, False)
            Else
                Item.ItemModel = data
            End If

            Await Item.InitialiseDataloadAsync()
            Await Item.GetLinkedTablesAsync()

        Next

    End Function

#End Region

#Region "UpdateList"

    ''' <summary>
    ''' The order of the steps matters. It sends the batch, runs the hooks for items the server
    ''' changed, runs the process hook for every item, and only then accepts changes. A failure at
    ''' any step returns at once, with changes not yet accepted.
    ''' </summary>
    Public Async Function UpdateListAsync(Optional ByVal ObjectStateAction As Core.DataEnums.ObjectStateActionEnum = DataEnums.ObjectStateActionEnum.All) As Task(Of ServerReplyContext)

        Dim ServerReply As New ServerReplyContext
        Dim Item As SMSPurchaseLogViewModel

        Dim BL As New SMSPurchaseLogProxy(Me.UseMaster, False)

        ' ObjectStateAction narrows which pending states count. The default All includes every
        ' item whose model reports an update is needed.
        Dim UpdateList As List(Of SMSPurchaseLogModel) = (From x In VmList Where Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction) Select x.ItemModel).ToList

        If UpdateList.Count > 0 Then

            ServerReply = Await BL.UpdateSMSPurchaseLogModelListAsync(UpdateList)

            If Not ServerReply.Success Then
                Return ServerReply
            End If

            ' This selects by WasAddedOrModifiedOrDeleted, the state the models report after the
            ' batch call.
            For Each Item In VmList.Where(Function(x) (Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted))
                ServerReply = Await Item.AfterUpdateUserCodeAsync

                If Not ServerReply.Success Then
                    Return ServerReply
                End If
            Next

            ' Progress rises only when a batch was actually sent.
            If Not Me.RootViewModel Is Nothing Then
                Me.RootViewModel.UpdateProgress += 1
            End If

        End If

        ' This runs for every item even when nothing was sent, and stops at the first failing
        ' item.
        For Each Item In VmList
            ServerReply = Await Item.AfterUpdateProcessUserCodeAsync

            If Not ServerReply.Success Then
                Item.Modified = False
                Return ServerReply
            End If
        Next

        ' ToList takes a snapshot, so VmList.Remove inside the loop does not change the sequence
        ' being enumerated.
        For Each Item In VmList.Where(Function(x) (Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))).ToList

            Item.ItemModel.AcceptAllChanges()

            ' An item whose model is in the Deleted state after AcceptAllChanges is taken out of
            ' the list.
            If Item.ItemModel.ObjectState = Core.DataEnums.ObjectStateEnum.Deleted Then
                VmList.Remove(Item)
            End If

        Next

        Return ServerReply

    End Function

#End Region

#Region "LoadLookups"

    ''' <summary>
    ''' Returns True in every path. Only an independent collection fetches users.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        Dim ServerReply As ServerLKModelListReplyContext(Of LKUserModel)

        If Me.LookupsLoaded Then
            Return True
        End If

        If Not Me.IsDependancyViewModel Then
            ServerReply = Await New UserProxy(Me.UseMaster, False).UserLookupAsync("")

            Dim vmData As New List(Of LKUserViewModel)

            ' On success, each user model is wrapped in a LKUserViewModel.
            If ServerReply.Success Then

                For Each data As LKUserModel In ServerReply.ModelList
                    vmData.Add(New LKUserViewModel With {.LKUserModel = data})
                Next

                Me.UserLK = vmData

            Else

                ' A failed lookup still leaves UserLK as an empty list rather than Nothing.
                Me.UserLK = New List(Of LKUserViewModel)

            End If

            ' Bound controls re-read the filtered lookup and the user display name.
            Me.RaisePropertyChanged("AvailableUserLK")
            Me.RaisePropertyChanged("UserID_DisplayName")

        End If

        ' The flag is set even in dependency mode and after a failed fetch, so later calls return
        ' True without asking the server again.
        Me.LookupsLoaded = True

        Return True

    End Function

#End Region

End Class
