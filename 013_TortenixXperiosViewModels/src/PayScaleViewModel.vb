' Presents one pay scale record and its list of pay scale points for a record card screen, backed
' by a PayScaleModel. Property getters read the loaded ItemModel first and fall back to the lookup
' view model when only a lookup row has been fetched, while setters write through to ItemModel and
' notify bindings. GetItemAsync fetches the model through PayScaleProxy and then
' LoadLinkedTablesAsync fills the points collection when bit 1 of IncludeDependantsMask is set.
' SaveDataAsync sends changes to the server, pushes sync data and refreshes the lookup list and
' each point's lookup data. The CreatePayScale and DeletePayScale toolbar commands add or delete
' pay scale points, not the pay scale itself.
Imports System.ComponentModel
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Partial Public Class PayScaleViewModel
    Inherits RecordCardBaseViewModel(Of PayScaleModel)

#Region " Properties "

    ''' <summary>Foreign Key for PayScale lookup</summary>
    <VSEditor("tblPayScale", "PayScale")>
    Public Property PayScale As Guid
        Get
            ' At design time a fixed value is returned so the designer can render without a model
            ' or lookup.
            If (Bootstrapper.IsDesignMode) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Source order matters: a fully loaded model wins, and the lookup row's ID is used
            ' only when GetLookupItemAsync has filled LKViewModel without a full load.
            If ItemModel IsNot Nothing Then
                Return ItemModel.PayScale
            End If
            If LKPayScaleViewModel IsNot Nothing Then
                Return LKPayScaleViewModel.GetValue(Of Guid)("ID")
            End If
            Return Nothing
        End Get
        Set (value As Guid)
            Dim oldValue As Guid
            ' Writes are dropped while no model is loaded, so SetRecordID has no effect before
            ' GetItemAsync succeeds.
            If ItemModel Is Nothing Then Return
            oldValue = ItemModel.PayScale
            ' ChangePropertyValue reports whether the stored value differed, and bindings are
            ' notified only then.
            If ChangePropertyValue(ItemModel.PayScale, value, "PayScale") Then
                RaisePropertyChanged("PayScale")
            End If
            ' PropertyModified runs even when the value did not change, always with the value held
            ' before the write.
            PropertyModified("PayScale", oldValue, True)
        End Set
    End Property

    ''' <summary> Gets the label for PayScale. First calls UserGetLabelDsc("PayScale",LabelDsc) to allow the label description to be overridden by user code. If there is no user code it returns "Pay Scale". </summary>
    Public ReadOnly Property PayScale_Label As String
        Get
            Dim LabelDsc As String = ""
            ' When user code returns True, LabelDsc as left by that call is used; otherwise the
            ' language lookup supplies the text, falling back to the given default.
            If (Not UserGetLabelDsc("PayScale", LabelDsc)) Then
                LabelDsc = XperiosLanguage.GetLanguageString("PayScale", "Pay Scale")
            End If
            Return LabelDsc
        End Get
    End Property

    ''' <summary> Gets the visibility for PayScale. If updated in user code this property is ignored. </summary>
    Public ReadOnly Property PayScale_Visible As Boolean
        Get
            Dim visible As Boolean
            ' User code decides first: Hide or Show is final, Notspecified falls through to the
            ' view mode, and any other result hides the field. For PayScale both view mode
            ' branches give True, so it is shown whenever user code does not decide.
            Select Case UserCodeCheckVisibility("PayScale")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditMode
                            visible = True
                        Case Else
                            visible = True
                    End Select
                Case Else
                    visible = False
            End Select
            Return visible
        End Get
    End Property

    ''' <summary> Gets the ToolTip for PayScale. Returns "Enter Pay Scale" if not overridden. </summary>
    Public ReadOnly Property PayScale_ToolTip As String
        Get
            ' An empty user tooltip counts as no override, and the language lookup is used
            ' instead.
            Dim ToolTipText As String = UserDefinedToolTip("PayScale")
            If ToolTipText = "" Then
                ToolTipText = XperiosLanguage.GetLanguageString("PayScale_ToolTip", "Enter Pay Scale")
            End If
            Return ToolTipText
        End Get
    End Property

    ''' <summary>Text Decription for PayScale</summary>
    <VSEditor("tblPayScale", "PayScaleDsc", MaxLength:=30)>
    Public Property PayScaleDsc As String
        Get
            ' Same source order as PayScale: design value, then model, then lookup row.
            If (Bootstrapper.IsDesignMode) Then
                Return "(PayScaleDsc Value)"
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.PayScaleDsc
            End If
            If LKPayScaleViewModel IsNot Nothing Then
                Return LKPayScaleViewModel.GetValue(Of String)("PayScaleDsc")
            End If
            Return Nothing
        End Get
        Set (value As String)
            Dim oldValue As String
            If ItemModel Is Nothing Then Return
            ' A Nothing value is ignored and leaves the description unchanged, but an empty string
            ' is stored.
            If value Is Nothing Then Return
            oldValue = ItemModel.PayScaleDsc
            If ChangePropertyValue(ItemModel.PayScaleDsc, value, "PayScaleDsc") Then
                RaisePropertyChanged("PayScaleDsc")
            End If
            PropertyModified("PayScaleDsc", oldValue, True)
        End Set
    End Property

    ''' <summary> Gets the label for PayScaleDsc. First calls UserGetLabelDsc("PayScaleDsc",LabelDsc) to allow the label description to be overridden by user code. If there is no user code it returns "Pay Scale". </summary>
    Public ReadOnly Property PayScaleDsc_Label As String
        Get
            Dim LabelDsc As String = ""
            If (Not UserGetLabelDsc("PayScaleDsc", LabelDsc)) Then
                LabelDsc = XperiosLanguage.GetLanguageString("PayScaleDsc", "Pay Scale")
            End If
            Return LabelDsc
        End Get
    End Property

    ''' <summary> Gets the visibility for PayScaleDsc. If updated in user code this property is ignored. </summary>
    Public ReadOnly Property PayScaleDsc_Visible As Boolean
        Get
            Dim visible As Boolean
            Select Case UserCodeCheckVisibility("PayScaleDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditMode
                            ' VB treats Nothing as equal to "", so in edit mode a missing or blank
                            ' description hides the field. For example, "Grade A" is shown, "" is
                            ' hidden, and outside edit mode it is always shown.
                            If (PayScaleDsc = "") Then
                                visible = False
                            Else
                                visible = True
                            End If
                        Case Else
                            visible = True
                    End Select
                Case Else
                    visible = False
            End Select
            Return visible
        End Get
    End Property

    ''' <summary> Gets the ToolTip for PayScaleDsc. Returns "Enter Pay Scale" if not overridden. </summary>
    Public ReadOnly Property PayScaleDsc_ToolTip As String
        Get
            Dim ToolTipText As String = UserDefinedToolTip("PayScaleDsc")
            If ToolTipText = "" Then
                ToolTipText = XperiosLanguage.GetLanguageString("PayScaleDsc_ToolTip", "Enter Pay Scale")
            End If
            Return ToolTipText
        End Get
    End Property

    ''' <summary>Gets the abbreviation for PayScale. If GetAbbrv returns an empty string and there is a PayScaleLK then PayScaleLKViewModel.AbbrvDsc is used. If this is blank, CoreFunctions.GetAbbreviation is used to get an abbreviation from the display name</summary>
    Public ReadOnly Property AbbrvDsc As String
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return "AB"
            End If
            ' Falls back in order: GetAbbrv, then the lookup row's AbbrvDsc, then an abbreviation
            ' derived from DisplayName when no lookup is loaded.
            Dim abbrv As String = GetAbbrv()
            If abbrv = "" Then
                If LKViewModel Is Nothing Then
                    abbrv = CoreFunctions.GetAbbreviation(Me.DisplayName)
                Else
                    abbrv = LKViewModel.AbbrvDsc
                End If
            End If
            Return abbrv
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' Example with no custom name and no lookup: if PayScaleDsc is Nothing it becomes "",
            ' and a newly added model then shows "Adding New Record". A record that is not new
            ' keeps "".
            Dim dispName As String = GetDisplayName()
            If dispName = "" Then
                If LKViewModel Is Nothing Then
                    dispName = If(PayScaleDsc Is Nothing, "", PayScaleDsc)
                    If dispName = "" Then
                        If ItemModel IsNot Nothing AndAlso ItemModel.IsAdded Then
                            dispName = "Adding New Record"
                        End If
                    End If
                Else
                    dispName = LKViewModel.DisplayName
                End If
            End If
            Return dispName
        End Get
    End Property

    ''' <summary>PayScaleViewModel instance for PayScalePointViewModelCollection</summary>
    Public Property PayScalePointViewModelCollection As PayScalePointViewModelCollection

    ''' <summary>PayScalePointViewModel instance for current item in CurrentPayScalePointViewModelCollection</summary>
    Public Property CurrentPayScalePointViewModel As PayScalePointViewModel
        Get
            ' Delegates to the points collection, so this requires DefineDependantViewModels to
            ' have created it.
            Return PayScalePointViewModelCollection.CurrentListViewModel
        End Get
        Set (value As PayScalePointViewModel)
            ' ChangePropertyValue gets an empty property name, and the notification is raised here
            ' under this property's own name instead.
            If ChangePropertyValue(PayScalePointViewModelCollection.CurrentListViewModel, value, "") Then
                RaisePropertyChanged("CurrentPayScalePointViewModel")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Typed view of LKViewModel, used by the getters above to read lookup values.
    ''' </summary>
    Public ReadOnly Property LKPayScaleViewModel As LKPayScaleViewModel
        Get
            Return LKViewModel
        End Get
    End Property

    ''' <summary>
    ''' Holds whatever SetParentExtractViewModel last passed in.
    ''' </summary>
    Private Property ParentExtractViewModel As PayScaleViewModel

#End Region

#Region " Constructor "

    ''' <summary>
    ''' Sets no root or parent and does not call InitialiseViewModel.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Root, parent and ComplexViewModel are assigned before InitialiseViewModel, so initialisation
    ''' sees them.
    ''' </summary>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ByVal ComplexViewModel As Boolean = True)
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel
        Me.InitialiseViewModel()
    End Sub

#End Region

#Region " Overrides "

    Public Overrides Sub DefineDependantViewModels()
        ' The points collection shares this view model's root and receives this instance as its
        ' parent.
        PayScalePointViewModelCollection = New PayScalePointViewModelCollection(Me.RootViewModel, Me, True)
    End Sub

    Protected Overrides Function SetLookupValues() As Boolean
        Dim read As Boolean = True
        ' Clears the loaded points every time and always reports success.
        PayScalePointViewModelCollection.ClearCollection(True)
        Return read
    End Function

    Public Overrides Sub SetParentExtractViewModel(ByVal ParentExtractViewModel As IRecordCardBaseViewModel)
        Me.ParentExtractViewModel = ParentExtractViewModel
    End Sub

    Protected Overrides Sub ClearDependencyLists()
        ' Clears the points list, the same as SetLookupValues does.
        PayScalePointViewModelCollection.ClearCollection(True)
    End Sub

    ''' <summary>
    '''     <para>Adds new PayScalePointViewModel object to PayScalePointViewModelCollection dependency list</para>
    '''     <para>Returns The PayScalePointViewModel that was created</para>
    ''' </summary>
    Public Function AddPayScalePoint() As PayScalePointViewModel
        ' The point model is created by ItemModel, so a model must already be loaded, and the
        ' wrapper is bound to this view model's points collection. The record is marked modified
        ' and the collection is refreshed before the new wrapper is returned.
        Dim model As PayScalePointModel = ItemModel.AddPayScalePoint()
        Dim vm As PayScalePointViewModel = New PayScalePointViewModel(Me.PayScalePointViewModelCollection, True, model, Nothing, False)
        Modified = True
        PayScalePointViewModelCollection.RefreshCollectionList(CType(2, DataEnums.SetCurrentRecordEnum))
        Return vm
    End Function

    Public Overrides Sub SetRecordID(ID As Guid)
        ' Goes through the PayScale setter and so only takes effect when ItemModel is loaded.
        Me.PayScale = ID
    End Sub

#End Region

    Public Overrides Sub BeforeGetItem()
        ' Overrides whatever mask the caller passed. For example, GetItemAsync(0) first stores 0,
        ' then this sets 1 before the proxy call, so the server is asked for dependants and
        ' LoadLinkedTablesAsync loads the points.
        IncludeDependantsMask = 1
    End Sub

#Region " MenuToolBar "

    ''' <summary>Modifies the Framework supplied list of tools for the xToolBar</summary>
    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)
        ' The base call fills ToolBarItems and its return value is not used; the items below are
        ' appended to that same list.
        MyBase.DefineMenuToolBar()
        ToolBarItems.Add(New ToolBarItem() With {
                         .ToolBarItemKey = "Sep1",
                         .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.Separator})
        ' The visibility delegate is stored, not called, so ShowToolBarTool is evaluated each time
        ' the toolbar checks the tool.
        ToolBarItems.Add(New ToolBarItem() With {
                         .ToolBarItemKey = "DeletePayScale",
                         .ToolBarToolTip = XperiosLanguage.GetLanguageString("DeletePayScale_ToolTip", "Delete Current PayScale"),
                         .ButtonPath = "DeletePayScale",
                         .ToolBarItemVisibleAction = Function()
                                                         Return ShowToolBarTool("DeletePayScale")
                                                     End Function})
        ToolBarItems.Add(New ToolBarItem() With {
                         .ToolBarItemKey = "CreatePayScale",
                         .ToolBarToolTip = XperiosLanguage.GetLanguageString("CreatePayScale_ToolTip", "Create New PayScale"),
                         .ButtonPath = "CreatePayScale",
                         .ToolBarItemVisibleAction = Function()
                                                         Return ShowToolBarTool("CreatePayScale")
                                                     End Function})
        Return ToolBarItems
    End Function

    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?
        ' The base result is kept for other keys and replaced for the two pay scale keys. Create
        ' needs edit mode, while Delete needs edit mode plus a current point.
        Dim checkVisibility As Boolean? = MyBase.ShowToolBarTool(ToolBarItemKey)
        Select Case ToolBarItemKey
            Case "CreatePayScale"
                If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode) Then
                    checkVisibility = True
                Else
                    checkVisibility = False
                End If
            Case "DeletePayScale"
                If ((Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode) AndAlso Me.PayScalePointViewModelCollection IsNot Nothing AndAlso Me.PayScalePointViewModelCollection.CurrentListViewModel IsNot Nothing) Then
                    checkVisibility = True
                Else
                    checkVisibility = False
                End If
        End Select
        ' Every visibility check, for any key, also refreshes the EditMode_Visible binding on the
        ' points collection.
        If (Me.PayScalePointViewModelCollection IsNot Nothing) Then
            Me.PayScalePointViewModelCollection.RaisePropertyChanged("EditMode_Visible")
        End If
        Return checkVisibility
    End Function

#End Region

    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Stores the ID so the overload below fetches that record.
        Me.ID = ID
        Return Await GetItemAsync(IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When no update is required, an empty reply is returned and nothing is loaded or changed.
        If Not Await UpdateRequiredAsync() Then
            Return New ServerReplyContext()
        End If
        Me.LookupsLoaded = Await LoadLookupsAsync()
        BeforeGetItem()
        ' The request uses the mask as BeforeGetItem left it, not the caller's argument.
        Dim reply As ServerModelReplyContext(Of PayScaleModel) = Await New PayScaleProxy(UseMaster, False).GetPayScaleModelAsync(Me.ID, Me.IncludeDependantsMask)
        If reply.Success Then
            ' A successful call with no model is turned into a failure carrying a not-found error,
            ' and ItemModel keeps its previous value.
            If reply.Model Is Nothing Then
                reply.ResultInformation = ""
                reply.Success = False
                reply.ErrorContext = New ErrorContext(String.Format("PayScale with ID {0} not found", Me.ID), "", "")
                Return reply.ToServerReplyContext()
            End If
            ' ItemModel must be assigned before LoadLinkedTablesAsync, which reads its point
            ' models. Modified is cleared last, so the load itself does not leave the record
            ' marked dirty.
            ItemModel = reply.Model
            Await LoadLinkedTablesAsync()
            Await AfterGetItemAsync()
            Modified = False
        End If
        Return reply.ToServerReplyContext()
    End Function

    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)
        ' The lookup row is fetched only once. When LKViewModel already exists, an empty reply is
        ' returned without a server call.
        If LKViewModel Is Nothing Then
            Using proxy As New PayScaleProxy(UseMaster, False)
                Dim reply As ServerLKModelReplyContext(Of LKPayScaleModel) = Await proxy.PayScaleLookupItemAsync(Me.ID)
                If reply.Success Then
                    LKViewModel = New LKPayScaleViewModel() With {.LKPayScaleModel = reply.Model}
                    Await LoadLookupsAsync()
                End If
                Return reply
            End Using
        End If
        Return New ServerReplyContext()
    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' Bitwise test of the lowest bit; a mask of 3 gives 3 And 1 = 1, so the points load, while
        ' a mask of 2 skips them.
        If (IncludeDependantsMask And 1) <> 0 Then
            Await PayScalePointViewModelCollection.LoadDependantListAsync(ItemModel.PayScalePointModels)
            PayScalePointViewModelCollection.RefreshCollectionList(CType(3, DataEnums.SetCurrentRecordEnum))
        End If
        Return Await Task.FromResult(New ServerReplyContext())
    End Function

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        ' User code may stop the save: when the first reply fails, it is returned with no server
        ' call.
        Dim reply As ServerReplyContext = Await BeforeUpdateProcessUserCodeAsync()
        If reply.Success Then
            Dim proxy As New PayScaleProxy(UseMaster, False)
            ' When the model has no pending changes the server update is skipped, but
            ' AfterUpdateProcessUserCodeAsync still runs.
            If ItemModel.IsAddedOrModifiedOrDeleted() Then
                reply = Await BeforeUpdateUserCodeAsync()
                ' The stage and progress counters bracket the server call.
                UpdateStages += 1
                reply = Await proxy.UpdatePayScaleModelAsync(ItemModel)
                UpdateProgress += 1
                If reply.Success Then
                    reply = Await AfterUpdateUserCodeAsync()
                    If reply.Success Then
                        Modified = False
                        Dim lkCollection As LKPayScaleViewModelCollection = Nothing
                        ' The console's current lookup collection is used only when it holds pay
                        ' scales; otherwise lkCollection stays Nothing and UpdateLKDataAsync only
                        ' sends sync data.
                        If TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKPayScaleViewModelCollection Then
                            lkCollection = CType(XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection, LKPayScaleViewModelCollection)
                        End If
                        Await UpdateLKDataAsync(proxy, lkCollection)
                        If lkCollection IsNot Nothing Then
                            lkCollection.RefreshLookupList()
                        End If
                        Dim pointProxy As New PayScalePointProxy(UseMaster, False)
                        ' Each point in the filtered list that has a model pushes its own sync
                        ' data through one shared point proxy.
                        For Each pointVm As PayScalePointViewModel In PayScalePointViewModelCollection.VmFilteredList
                            If pointVm.ItemModel IsNot Nothing Then
                                Await pointVm.UpdateLKDataAsync(pointProxy)
                            End If
                        Next
                        PayScalePointViewModelCollection.RefreshDependantList()
                        RaisePropertyChanged("LKViewModel")
                        ' Called after UpdateLKDataAsync and the point updates, which check the
                        ' model's added, modified and deleted state.
                        ItemModel.AcceptAllChanges()
                    End If
                End If
            End If
            If reply.Success Then
                reply = Await AfterUpdateProcessUserCodeAsync()
            End If
        End If
        Return reply
    End Function

    Public Async Function UpdateLKDataAsync(PayScaleProxy As PayScaleProxy, LKPayScaleViewModelCollection As LKPayScaleViewModelCollection) As Task
        ' Added or modified records send a reduced model with only key, description and Archive to
        ' sync. When a lookup collection is given, the refreshed lookup row is then merged into
        ' it.
        If ItemModel.WasAddedOrModified() Then
            Dim model As New PayScaleModel() With {.PayScale = PayScale, .PayScaleDsc = PayScaleDsc, .Archive = Archive}
            Await PayScaleProxy.UpdatePayScaleToSyncAsync(True, model)
            If LKPayScaleViewModelCollection IsNot Nothing Then
                Dim lkReply As ServerLKModelReplyContext(Of LKPayScaleModel) = Await PayScaleProxy.PayScaleLookupItemAsync(PayScale)
                If lkReply.Success AndAlso lkReply.Model IsNot Nothing Then
                    Dim lkModel As LKPayScaleModel = lkReply.Model
                    ' A new record's lookup row is appended and made current; an existing one has
                    ' its model replaced in place, matched by ID.
                    If ItemModel.WasAdded() Then
                        If LKPayScaleViewModelCollection.VMLK IsNot Nothing Then
                            Dim newLkVm As New LKPayScaleViewModel() With {.LKPayScaleModel = lkModel}
                            LKPayScaleViewModelCollection.VMLK.Add(newLkVm)
                            Await LKPayScaleViewModelCollection.SetCurrentLKViewModelAsync(newLkVm)
                        End If
                    Else
                        If LKPayScaleViewModelCollection IsNot Nothing AndAlso LKPayScaleViewModelCollection.VMLK IsNot Nothing Then
                            Dim existingLkVm As LKPayScaleViewModel = LKPayScaleViewModelCollection.VMLK.Where(Function(x) x.ID = PayScale).FirstOrDefault()
                            If existingLkVm IsNot Nothing Then
                                existingLkVm.LKPayScaleModel = lkModel
                            End If
                        End If
                    End If
                End If
            End If
        ElseIf ItemModel.WasDeleted() Then
            ' For a deleted record the lookup entry is removed first. The current entry is cleared
            ' when the filtered list becomes empty; otherwise SetSelectedAsync(-1) is called.
            Dim deletedLkVm As LKPayScaleViewModel = Nothing
            If LKPayScaleViewModelCollection IsNot Nothing Then
                deletedLkVm = LKPayScaleViewModelCollection.VMLK.Where(Function(x) x.ID = PayScale).FirstOrDefault()
                Dim deletedLkModel As LKPayScaleModel = deletedLkVm.LKPayScaleModel
                LKPayScaleViewModelCollection.VMLK.Remove(deletedLkVm)
                If LKPayScaleViewModelCollection.VMFilteredLK.Count() = 0 Then
                    Await LKPayScaleViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                Else
                    Await LKPayScaleViewModelCollection.SetSelectedAsync(-1)
                End If
            End If
            ' The delete is sent to sync whether or not a lookup collection was given.
            Await PayScaleProxy.DeletePayScaleToSyncAsync(True, PayScale)
        End If
    End Function

    ''' <summary>
    ''' Sync-only variant: sends the same update or delete as the overload above but leaves any
    ''' lookup list untouched.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(PayScaleProxy As PayScaleProxy) As Task
        If ItemModel.WasAddedOrModified() Then
            Dim model As New PayScaleModel() With {.PayScale = PayScale, .PayScaleDsc = PayScaleDsc, .Archive = Archive}
            Await PayScaleProxy.UpdatePayScaleToSyncAsync(True, model)
        ElseIf ItemModel.WasDeleted() Then
            Await PayScaleProxy.DeletePayScaleToSyncAsync(True, PayScale)
        End If
    End Function

    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' There are no lookups to load, so this marks them loaded and always returns True.
        LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function

    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)
        ' CreatePayScale adds a point and refreshes the list a second time with a different mode.
        ' DeletePayScale marks the record modified and deletes the current point. Any other
        ' command goes to the base class.
        Select Case CStr(Param)
            Case "CreatePayScale"
                AddPayScalePoint()
                PayScalePointViewModelCollection.RefreshCollectionList(CType(3, DataEnums.SetCurrentRecordEnum))
                Return New CommandReplyContext(True)
            Case "DeletePayScale"
                Modified = True
                PayScalePointViewModelCollection.DeleteCurrent()
                Return New CommandReplyContext(True)
        End Select
        Return Await MyBase.ProcessCommandAsync(Param)
    End Function

End Class
