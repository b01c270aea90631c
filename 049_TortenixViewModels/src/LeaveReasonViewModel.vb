Imports Tortenix.Core.ViewModels

''' <summary>
''' Record card for one leave reason. Values come from ItemModel once a record is loaded, otherwise
''' from the linked lookup row in LKLeaveReasonViewModel.
''' </summary>
Public Class LeaveReasonViewModel
  Inherits RecordCardBaseViewModel(Of Models.LeaveReasonModel)

#Region " Class & UI Properties "

#Region " LeaveReason Property Stuff "
<Core.VSEditor("tblLeaveReason","LeaveReason")>
Public Property LeaveReason As System.Guid
  Get
    ' Design mode returns a fixed value so the designer can render without a server or model.
    If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
    ' The loaded record takes priority over the lookup row. The lookup row exposes the key under
    ' the field name "ID", not "LeaveReason".
    If ItemModel IsNot Nothing Then
      Return ItemModel.LeaveReason
    ElseIf LKLeaveReasonViewModel IsNot Nothing Then
      Return LKLeaveReasonViewModel.GetValue(Of System.Guid)("ID")
    End If
    ' Nothing for a Guid is Guid.Empty, so callers get an empty key rather than a null when
    ' neither source is set.
    Return Nothing
  End Get
  Set(value As System.Guid)
    ' The setter needs ItemModel to be set. The old value is captured first so PropertyModified
    ' receives the value from before the change.
    Dim old = ItemModel.LeaveReason
    If ChangePropertyValue(ItemModel.LeaveReason,value,"LeaveReason") Then RaisePropertyChanged("LeaveReason")
    ' This runs even when ChangePropertyValue reports no change.
    PropertyModified("LeaveReason",old,True)
  End Set
End Property

Public ReadOnly Property LeaveReason_Label As String
  Get
    Dim dsc As String = ""
    ' A user-defined label wins. Otherwise the text lookup is used, with "Leave Reason" as the
    ' default.
    If Not UserGetLabelDsc("LeaveReason",dsc) Then
      Return EnsembleViewModel.GetTextString("LeaveReason","Leave Reason")
    End If
    Return dsc
  End Get
End Property

Public ReadOnly Property LeaveReason_Visible As Boolean
  Get
    ' User code can force the field shown or hidden. UseDefault shows it in every view mode, and
    ' any other result hides it.
    Select Case UserCodeCheckVisibility("LeaveReason")
      Case TortenixCoreEnums.CheckVisibilityEnum.IsNotVisible : Return False
      Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible : Return True
      Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
        Select Case ViewMode
          Case TortenixCoreEnums.ViewModeEnum.EditMode : Return True
          Case Else
            Return True
        End Select
      Case Else
        Return False
    End Select

  End Get
End Property

Public ReadOnly Property LeaveReason_ToolTip As String
  Get
    Dim tt As String = UserDefinedToolTip("LeaveReason")
    If tt = "" Then tt = "Enter LeaveReason"
    Return tt
  End Get
End Property
#End Region

#Region " LeaveReasonDsc Property Stuff "
''' <summary>
''' MaxLength limits the editor to 30 characters.
''' </summary>
<Core.VSEditor("tblLeaveReason","LeaveReasonDsc",MaxLength:=30)>
Public Property LeaveReasonDsc As System.String
  Get
    If Bootstrapper.isDesignMode Then Return "(LeaveReasonDsc Value)"
    If ItemModel IsNot Nothing Then
      Return ItemModel.LeaveReasonDsc
    ElseIf LKLeaveReasonViewModel IsNot Nothing Then
      Return LKLeaveReasonViewModel.GetValue(Of System.String)("LeaveReasonDsc")
    End If
    Return Nothing
  End Get
  Set(value As System.String)
    ' A Nothing value is ignored, so the stored description is kept. An empty string is still
    ' written.
    If value Is Nothing Then Return
    Dim old = ItemModel.LeaveReasonDsc
    If ChangePropertyValue(ItemModel.LeaveReasonDsc,value,"LeaveReasonDsc") Then RaisePropertyChanged("LeaveReasonDsc")
    PropertyModified("LeaveReasonDsc",old,True)
  End Set
End Property

Public ReadOnly Property LeaveReasonDsc_Label As String
  Get
    Dim dsc As String = ""
    If Not UserGetLabelDsc("LeaveReasonDsc",dsc) Then
      Return EnsembleViewModel.GetTextString("LeaveReasonDsc","Leave Reason")
    End If
    Return dsc
  End Get
End Property

Public ReadOnly Property LeaveReasonDsc_Visible As Boolean
  Get
    Select Case UserCodeCheckVisibility("LeaveReasonDsc")
      Case TortenixCoreEnums.CheckVisibilityEnum.IsNotVisible : Return False
      Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible : Return True
      Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
        Select Case ViewMode
          Case TortenixCoreEnums.ViewModeEnum.EditMode : Return True
          Case Else
            ' Outside edit mode an empty description hides the field. VB string equality treats
            ' Nothing as equal to "", so a null description hides it too.
            If LeaveReasonDsc = "" Then Return False
            Return True
        End Select
      Case Else
        Return False
    End Select

  End Get
End Property

Public ReadOnly Property LeaveReasonDsc_ToolTip As String
  Get
    Dim tt As String = UserDefinedToolTip("LeaveReasonDsc")
    If tt = "" Then tt = "Enter LeaveReasonDsc"
    Return tt
  End Get
End Property
#End Region

#Region " AbbrvDsc Property Stuff "
Public ReadOnly Property AbbrvDsc As String
  Get
    If Bootstrapper.isDesignMode Then Return "AB"
    ' Fallback order is the user-defined abbreviation, then the lookup row, then one built from
    ' DisplayName.
    Dim dsc As String = GetAbbrv()
    If dsc = "" Then
      If LKViewModel Is Nothing Then
        dsc = Core.CoreFunctions.GetAbbreviation(DisplayName)
      Else
        dsc = LKViewModel.AbbrvDsc
      End If
    End If
    Return dsc
  End Get
End Property
#End Region

#Region " DisplayName Property Stuff "
Public ReadOnly Property DisplayName As String
  Get
    Dim dsc As String = GetDisplayName()
    If dsc = "" Then
      If LKViewModel Is Nothing Then
        ' IIf maps a null description to "" so the check below can test for an empty string only.
        dsc = Core.CoreFunctions.IIf(LeaveReasonDsc Is Nothing,"",LeaveReasonDsc)
        ' A new record with no description yet shows a placeholder instead of a blank title.
        If dsc = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded Then dsc = "Adding New Record"
      Else
        dsc = LKViewModel.DisplayName
      End If
    End If
    Return dsc
  End Get
End Property
#End Region

#Region " FormWidth Property Stuff "
Public ReadOnly Property FormWidth As Integer
  Get
    ' Only a positive user size overrides the default. Zero or a negative value gives 800 wide by
    ' 300 high.
    If UserGetFormWidth > 0 Then Return UserGetFormWidth
    Return 800
  End Get
End Property
#End Region

#Region " FormHeight Property Stuff "
Public ReadOnly Property FormHeight As Integer
  Get
    If UserGetFormHeight > 0 Then Return UserGetFormHeight
    Return 300
  End Get
End Property
#End Region

#Region " LinkedLookup Table Stuff "
Private Property vmLK As System.Collections.ObjectModel.ObservableCollection(Of ILKLeaveReasonViewModel)
Public ReadOnly Property LKLeaveReasonViewModel As LKLeaveReasonViewModel
  Get
    Return LKViewModel
  End Get
End Property
#End Region
#End Region '/ Class & UI Properties

#Region " Constructors "
Public Sub New()

End Sub

''' <summary>
''' When no ViewModel is given, the parent record card also acts as the parent view model.
''' </summary>
Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel,ParentContainerViewModel As IContainerViewModel,Optional ViewModel As ICommonViewModel = Nothing)
  Me.ParentRecordCardViewModel = ParentRecordCardViewModel
  Me.ParentContainerViewModel = ParentContainerViewModel
  If ViewModel Is Nothing Then
    Me.ParentViewModel = ParentRecordCardViewModel
  Else
    Me.ParentViewModel = ViewModel
  End If
End Sub

#End Region '/ Constructors

#Region " Data Loading Stuff "
''' <summary>
''' This function checks to see if all of the Lookup Values (non LKTables) have been loaded
''' </summary>
''' <returns></returns>
Protected Overrides Function SetLookupValues() As Boolean
  ' This screen has no non-lookup values, so the check always passes.
  Dim result As Boolean = True



  Return result
End Function

''' <summary>
''' This function should cleanup any list properties that do not have backing lookup values, thus they can be cleaned up and not cause a memory leak.
''' </summary>
Protected Overrides Sub ClearDependencyLists()

End Sub

Protected Overrides Sub LoadLinkedTables()

  ' *****
  ' * if you add a dependant view model, then you will need to load them here add update the most Dependant IDs Bool
  ' *****
End Sub

''' <summary>
''' This writes through the LeaveReason setter, so ItemModel must already exist.
''' </summary>
Public Overrides Sub SetRecordID(ID As System.Guid)
  Me.LeaveReason = ID
End Sub

#End Region '/ Data Loading Stuff

#Region " Design Mode "
''' <summary>
''' Design-time instance built from empty models, with no server calls.
''' </summary>
Public Shared ReadOnly Property LeaveReasonViewModel_DesignMode As LeaveReasonViewModel
  Get
    Dim vm As New LeaveReasonViewModel()
    Dim model As New Models.LeaveReasonModel()
    vm.ItemModel = model

    Dim lkmodel As New Models.LKLeaveReasonModel()
    Dim lkvm As New LKLeaveReasonViewModel()
    lkvm.LKLeaveReasonModel = lkmodel
    vm.LKViewModel = lkvm
    Return vm
  End Get
End Property

#End Region ' / Design Mode

#Region " CRUD "
Public Overrides Async Function GetItem(ID As System.Guid,Optional IncludeDependantsMask As Integer = Nothing) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
  ' Me.ID is set first because the overload below reads it.
  Me.ID = ID
  Return Await GetItem(IncludeDependantsMask)
End Function

''' <summary>
''' Get Method
''' </summary>
''' <param name="IncludeDependantsMask">Mask to determine which child and supporting tables to load</param>
''' <returns>ServerReplyContext that has been inititalized for server to client communication.</returns>
Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = Nothing) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
  Me.IncludeDependantsMask = IncludeDependantsMask
  ' When no update is required, nothing is fetched and an empty reply is returned.
  If Not UpdateRequired() Then Return New Tortenix.Xperios.Core.ServerReplyContext()

  With Me
    .LookupsLoaded = Await LoadLookups()
  End With

  BeforeGetItem()

  Using proxy As New DataProxy.LeaveReasonProxy()
    Dim ctx = Await proxy.GetLeaveReasonAsync(ID,False)

    If ctx.Success Then
      ' A successful call that returns no model is turned into a failure with a not-found message.
      If ctx.Model Is Nothing Then
        ctx.ResultInformation = ""
        ctx.Success = False
        ctx.ErrorContext = New Tortenix.Xperios.Core.ErrorContext(String.Format("LeaveReason with ID {0} not found",Me.ID),"","")
        Return ctx.ToServerReplyContext
      End If
      ' Order matters here. The model is set before the linked tables and AfterGetItem use it. The
      ' empty-name RaisePropertyChanged refreshes every binding. Modified is reset last so loading
      ' does not leave the record marked as changed.
      ItemModel = ctx.Model
      LoadLinkedTables()

      AfterGetItem()
      RaisePropertyChanged("")
      Modified = False
    End If

    Return ctx.ToServerReplyContext
  End Using

End Function

''' <summary>
''' Gets the LookupItem for the LKViewModel 
''' </summary>
Public Overrides Async Function GetLookupItem() As Task(Of Tortenix.Xperios.Core.ServerReplyContext)

  ' The lookup is fetched only when none is set; otherwise an empty reply is returned. The returned
  ' leave reason lookup row becomes the lookup row.
  If LKViewModel Is Nothing Then
    Using LeaveReasonProxy As New DataProxy.LeaveReasonProxy()
      Dim ctx = Await LeaveReasonProxy.LeaveReasonLookupItemAsync(ID,False)
      If ctx.Success Then
        LKViewModel = New LKLeaveReasonViewModel With {.LKLeaveReasonModel = ctx.Model}
        Await LoadLookups()
      End If
      Return ctx
    End Using
  End If

  Return New Tortenix.Xperios.Core.ServerReplyContext()
End Function

''' <summary>
''' This function will save (add, update or delete) the ItemModel to the server.
''' </summary>
''' <returns>ServerReplyContext with Success = True, if no errors occured.</returns>
Public Overrides Async Function Save() As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
  Dim ServerReplyContext As Tortenix.Xperios.Core.ServerReplyContext = OKToSave()
  ' Returning here happens before StartScreenUpdate, so no EndScreenUpdate is owed.
  If Not ServerReplyContext.Success Then Return ServerReplyContext

  ' Every path after this point reaches EndScreenUpdate.
  StartScreenUpdate("Updating " & DisplayName,0)
  ServerReplyContext = Await BeforeUpdateUserCode()
  If ServerReplyContext.Success Then

    Using proxy As New DataProxy.LeaveReasonProxy()

      ' With no pending changes, no server call is made and the reply from BeforeUpdateUserCode is
      ' returned.
      If ItemModel.IsAddedOrModifiedOrDeleted Then
        ' One stage is announced before the call and its progress is counted after it.
        UpdateStages += 1
        ServerReplyContext = Await proxy.UpdateLeaveReasonAsync(ItemModel,False)
        UpdateProgress += 1

        If ServerReplyContext.Success Then
          ' CRUD Table is updated correctly and now we will begin updating our Lookup tables to make sure that we display it the client correctly.

          Dim lkCollection As LKLeaveReasonViewModelCollection = Nothing
          ' The shared list is used only when the console is currently showing a leave reason
          ' collection. Otherwise it stays Nothing and only the server sync runs.
          If TypeOf EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection Is LKLeaveReasonViewModelCollection Then
            lkCollection = EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection
          End If


          ServerReplyContext = Await AfterUpdateUserCode()
          If ServerReplyContext.Success Then
            ' Modified is cleared before the lookup sync. AcceptAllChanges stays after
            ' UpdateLKData, which branches on the WasAdded, WasModified and WasDeleted flags of
            ' ItemModel.
            Modified = False

            Await UpdateLKData(proxy,lkCollection)
            If lkCollection IsNot Nothing Then
              lkCollection.RefreshLookupList()
            End If

            Me.RaisePropertyChanged("LKViewModel")
            ItemModel.AcceptAllChanges()
          End If
        End If
      End If

    End Using
  End If

  EndScreenUpdate()
  Return ServerReplyContext
End Function

''' <summary>
''' Updates the Lookup tables associated with the CRUD table that has been modified.
''' </summary>
''' <param name="LeaveReasonProxy"></param>
''' <param name="LKLeaveReasonViewModelCollection"></param>
''' <returns></returns>
Public Async Function UpdateLKData(LeaveReasonProxy As DataProxy.LeaveReasonProxy,LKLeaveReasonViewModelCollection As LKLeaveReasonViewModelCollection) As Task

  ' *****
  ' * This is called when the CRUD table is updated with a new or modified record.
  ' *****
  If ItemModel.WasAddedOrModified Then
    ' The sync model carries the key, description and archive flag to the lookup table.
    Dim syncmodel As New Models.syncLeaveReasonModel()
    Dim model As Models.LKLeaveReasonModel
    ' *****
    ' * The values in the syncmodel are the updated values for the Restricted Lookup table
    ' *****
    syncmodel.LeaveReason = Me.LeaveReason
    syncmodel.LeaveReasonDsc = Me.LeaveReasonDsc
    syncmodel.Archive = Me.Archive
    Await LeaveReasonProxy.UpdateLeaveReasonToSyncAsync(True,syncmodel,False)

    ' Without a shared list, only the server-side sync is done.
    If LKLeaveReasonViewModelCollection Is Nothing Then Exit Function
    ' *****
    ' * This will query the LeaveReason lookup item and return a ServerLKModelReplyContext
    ' *****
    Dim ctx = Await LeaveReasonProxy.LeaveReasonLookupItemAsync(Me.LeaveReason,False)
    If ctx.Success = True Then
      If ctx.Model Is Nothing = False Then
        model = ctx.Model
        ' An added record appends a new lookup entry. A modified record swaps the model on the
        ' entry with the same key.
        If ItemModel.WasAdded Then
          If LKLeaveReasonViewModelCollection.vmLK Is Nothing = False Then
            LKLeaveReasonViewModelCollection.vmLK.Add(New LKLeaveReasonViewModel() With {.LKLeaveReasonModel = model})
          End If
        Else
          Dim lkitem = LKLeaveReasonViewModelCollection.vmLK.Where(Function(lk) lk.ID = LeaveReason).FirstOrDefault
          If lkitem Is Nothing = False Then
            lkitem.LKLeaveReasonModel = model
          End If
        End If
      End If
    End If
  ElseIf ItemModel.WasDeleted Then
    Dim lkitem As LKLeaveReasonViewModel = Nothing, lkmodel As Models.LKLeaveReasonModel = Nothing
    ' *****
    ' * Here we recognise that the ItemModel was deleted and delete the record in the LK Table to
    ' * prevent the lookup value from being updated again.
    ' *****
    If LKLeaveReasonViewModelCollection Is Nothing = False Then
      ' A deleted record drops its entry from the shared list so it is not updated again.
      lkitem = LKLeaveReasonViewModelCollection.vmLK.Where(Function(lk) lk.ID = LeaveReason).FirstOrDefault

      lkmodel = lkitem.LKLeaveReasonModel
      LKLeaveReasonViewModelCollection.vmLK.Remove(lkitem)
    End If
    ' *****
    ' * Now that we have deleted the lookup record, we will try to update the referenced CRUD table to remove
    ' * this lookup value reference.  This really shouldn't do anything, but again, just for good luck.
    ' *****
    Await LeaveReasonProxy.DeleteLeaveReasonToSyncAsync(True,Me.LeaveReason,False)
  End If

End Function
''' <summary>
''' Updates the Lookup tables associated with the CRUD table that has been modified.
''' </summary>
''' <param name="LeaveReasonProxy"></param>
''' <returns></returns>
Public Async Function UpdateLKData(LeaveReasonProxy As DataProxy.LeaveReasonProxy) As Task

  ' *****
  ' * This is called when the CRUD table is updated with a new or modified record.
  ' *****
  If ItemModel.WasAddedOrModified Then
    Dim syncmodel As New Models.syncLeaveReasonModel()
    ' *****
    ' * The values in the syncmodel are the updated values for the LK table
    ' *****
    syncmodel.LeaveReason = Me.LeaveReason
    syncmodel.LeaveReasonDsc = Me.LeaveReasonDsc
    syncmodel.Archive = Me.Archive
    Await LeaveReasonProxy.UpdateLeaveReasonToSyncAsync(True,syncmodel,False)
  ElseIf ItemModel.WasDeleted Then
    ' *****
    ' * Here we recognise that the ItemModel was deleted and now we will try to update the referenced CRUD table to remove
    ' * this lookup value reference.  This really shouldn't do anything, but again, just for good luck.
    ' *****
    Await LeaveReasonProxy.DeleteLeaveReasonToSyncAsync(True,Me.LeaveReason,False)
  End If

End Function

#End Region ' /CRUD

#Region " ILKViewModels "
''' <summary>
''' This function loads the LK tables.
''' </summary>
''' <returns></returns>
Public Overrides Async Function LoadLookups() As Task(Of Boolean)

  ' This screen has no lookup tables to load, so loading always reports success.
  LookupsLoaded = True
  Return Await Task.FromResult(True)
End Function


#End Region

End Class 'LeaveReasonViewModel
