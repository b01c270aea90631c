' Presents one teaching-group record to the UI as bindable properties. Values come from the full
' ItemModel once it is loaded, and otherwise from the lighter lookup view model. Each field has
' label, visibility and tooltip companions that ask user-code hooks first and fall back to
' language strings. GetItemAsync loads the full model through TeachingGroupProxy, and
' GetLookupItemAsync fetches only the lookup row. SaveDataAsync wraps the proxy update in
' user-code hooks, then UpdateLKDataAsync mirrors the change to the sync store and to the
' console's lookup list.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Public Class TeachingGroupViewModel
    Inherits RecordCardBaseViewModel(Of Models.TeachingGroupModel)

#Region "Properties"

    <VSEditor("tblTeachingGroup", "TeachingGroup")>
    Public Property TeachingGroup() As Guid
        Get
            ' In design mode a fixed value is returned, so the designer can render the binding
            ' without any model being loaded.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' The loaded ItemModel takes precedence. The lookup model is read only when no full
            ' record exists, and the key is taken from its "ID" column.
            If ItemModel IsNot Nothing Then
                Return ItemModel.TeachingGroup
            ElseIf LKTeachingGroupViewModel IsNot Nothing Then
                Return LKTeachingGroupViewModel.GetValue(Of Guid)("ID")
            End If
            Return Nothing
        End Get
        Set(value As Guid)
            ' Writes only take effect when ItemModel is loaded. With only a lookup model present,
            ' the assignment is silently dropped.
            Dim OldValue As Guid
            If ItemModel IsNot Nothing Then
                OldValue = ItemModel.TeachingGroup
                If ChangePropertyValue(ItemModel.TeachingGroup, value, "TeachingGroup") Then
                    RaisePropertyChanged("TeachingGroup")
                End If
                ' PropertyModified runs whether or not ChangePropertyValue reported a change, and
                ' it receives the value held before this call.
                PropertyModified("TeachingGroup", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property TeachingGroup_Label As String
        Get
            Dim Result As String = ""
            ' A user-defined label wins when UserGetLabelDsc reports one. Otherwise the language
            ' table supplies the text, with "Teaching Group" as the default.
            If Not UserGetLabelDsc("TeachingGroup", Result) Then
                Result = XperiosLanguage.GetLanguageString("TeachingGroup", "Teaching Group")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property TeachingGroup_Visible As Boolean
        Get
            ' User code can force Hide or Show. Notspecified falls through to the view mode, which
            ' shows this field in every mode. Any other enum value reaches the final Return False.
            Select Case UserCodeCheckVisibility("TeachingGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property TeachingGroup_ToolTip() As String
        Get
            ' An empty result from UserDefinedToolTip means no user tooltip exists, so the
            ' language string is used instead.
            Dim Result As String = UserDefinedToolTip("TeachingGroup")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("TeachingGroup_ToolTip", "Enter Teaching Group")
            End If
            Return Result
        End Get
    End Property

    <VSEditor("tblTeachingGroup", "TeachingGroupDsc", MaxLength:=20)>
    Public Property TeachingGroupDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(TeachingGroupDsc Value)"
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.TeachingGroupDsc
            ElseIf LKTeachingGroupViewModel IsNot Nothing Then
                Return LKTeachingGroupViewModel.GetValue(Of String)("TeachingGroupDsc")
            End If
            Return Nothing
        End Get
        Set(value As String)
            Dim OldValue As String
            ' Assigning Nothing leaves the description untouched, while an empty string is still
            ' written to the model.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                OldValue = ItemModel.TeachingGroupDsc
                If ChangePropertyValue(ItemModel.TeachingGroupDsc, value, "TeachingGroupDsc") Then
                    RaisePropertyChanged("TeachingGroupDsc")
                End If
                PropertyModified("TeachingGroupDsc", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property TeachingGroupDsc_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("TeachingGroupDsc", Result) Then
                Result = XperiosLanguage.GetLanguageString("TeachingGroupDsc", "Teaching Group")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property TeachingGroupDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeachingGroupDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' In Edit mode the description is hidden while it is empty. VB string
                        ' equality treats Nothing as equal to "", so a missing value hides it too.
                        ' For example, an Edit-mode record with "" returns False, but the same
                        ' record in any other mode returns True.
                        Case TortenixCoreEnums.ViewMode.Edit
                            If TeachingGroupDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property TeachingGroupDsc_ToolTip() As String
        Get
            Dim Result As String = UserDefinedToolTip("TeachingGroupDsc")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("TeachingGroupDsc_ToolTip", "Enter Teaching Group")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property AbbrvDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "AB"
            End If
            ' The abbreviation is resolved in this order: GetAbbrv, then the lookup model's
            ' AbbrvDsc, and only when no lookup exists, an abbreviation derived from DisplayName.
            Dim Result As String = GetAbbrv()
            If Result = "" Then
                If LKViewModel Is Nothing Then
                    Result = CoreFunctions.GetAbbreviation(Me.DisplayName)
                Else
                    Result = LKViewModel.AbbrvDsc
                End If
            End If
            Return Result
        End Get

    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' The name is resolved in this order: GetDisplayName, then the lookup model's name,
            ' then the description. A new record with no description shows "Adding New Record",
            ' while an existing record without one yields "".
            Dim result As String = GetDisplayName()
            If result = "" Then
                If LKViewModel Is Nothing Then
                    result = If(TeachingGroupDsc Is Nothing, "", TeachingGroupDsc)
                    If result = "" Then
                        If ItemModel IsNot Nothing AndAlso ItemModel.IsAdded Then
                            result = "Adding New Record"
                        End If
                    End If
                Else
                    result = LKViewModel.DisplayName
                End If
            End If

            Return result
        End Get
    End Property


    ''' <summary>
    ''' Typed view of the base LKViewModel, which the property getters above read when ItemModel is
    ''' not loaded.
    ''' </summary>
    Public ReadOnly Property LKTeachingGroupViewModel As LKTeachingGroupViewModel
        Get
            Return LKViewModel
        End Get
    End Property


    Private Property ParentExtractViewModel As TeachingGroupViewModel

#End Region


#Region "Overrides"
    Public Sub New()

    End Sub
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional ComplexViewModel As Boolean = True)
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel
        ' Root, parent and complexity are assigned first, so InitialiseViewModel runs with them
        ' already in place.
        InitialiseViewModel()
    End Sub
    ''' <summary>
    ''' This record has no lookup fields to fill, so the step always reports success.
    ''' </summary>
    Protected Overrides Function SetLookupValues() As Boolean
        Return True
    End Function

    Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
        Me.ParentExtractViewModel = ParentExtractViewModel
    End Sub

    Protected Overrides Sub ClearDependencyLists()

    End Sub

    Public Overrides Sub SetRecordID(ID As Guid)
        ' Goes through the TeachingGroup setter. It therefore changes nothing unless ItemModel is
        ' loaded, and the change is recorded through PropertyModified.
        Me.TeachingGroup = ID
    End Sub


    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Stores the key and then delegates, so both overloads share one loading path.
        Me.ID = ID
        Return Await GetItemAsync(IncludeDependantsMask)
    End Function
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When UpdateRequiredAsync declines a reload, a fresh reply is returned and ItemModel is
        ' left as it was.
        If Not Await UpdateRequiredAsync() Then Return New ServerReplyContext()
        LookupsLoaded = Await LoadLookupsAsync()
        BeforeGetItem()
        Dim replyContext As ServerModelReplyContext(Of Models.TeachingGroupModel) = Await New TeachingGroupProxy(UseMaster, False).GetTeachingGroupModelAsync(Me.ID)
        If replyContext.Success Then
            ' The server can succeed yet return no row. That case is turned into a failure with a
            ' not-found message, so callers handle it like any other error.
            If replyContext.Model Is Nothing Then
                replyContext.ResultInformation = ""
                replyContext.Success = False
                replyContext.ErrorContext = New ErrorContext($"TeachingGroup with ID {Me.ID} not found", "", "")
                Return replyContext.ToServerReplyContext()
            End If
            ' ItemModel is set before linked tables and AfterGetItemAsync run, so they see the new
            ' record. Modified is cleared last, so changes made during loading do not leave the
            ' record dirty.
            ItemModel = replyContext.Model
            Await LoadLinkedTablesAsync()
            Await AfterGetItemAsync()
            Modified = False
        End If
        Return replyContext.ToServerReplyContext()
    End Function

    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)
        ' The lookup row is fetched only once. If a lookup model already exists, an empty reply is
        ' returned. The proxy is disposed by the Using block even when the call fails.
        If LKViewModel Is Nothing Then
            Dim ReplyContext As ServerLKModelReplyContext(Of Models.LKTeachingGroupModel)
            Using proxy As New TeachingGroupProxy(UseMaster, False)
                ReplyContext = Await proxy.TeachingGroupLookupItemAsync(ID)
                If ReplyContext.Success Then
                    LKViewModel = New LKTeachingGroupViewModel With {.LKTeachingGroupModel = ReplyContext.Model}
                    Await LoadLookupsAsync()
                End If
            End Using
            Return ReplyContext
        End If
        Return New ServerReplyContext()
    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' This record has no linked tables, so a completed reply is returned at once.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function


    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        ' The pre-update user code can stop the save. When it fails, the server is not contacted
        ' and its reply is returned.
        Dim ReplyContext As ServerReplyContext = Await Me.BeforeUpdateProcessUserCodeAsync()
        If ReplyContext.Success Then
            Dim uow As New TeachingGroupProxy(UseMaster, False)

            ' Only added, modified or deleted models are sent to the server. The stage and
            ' progress counters are raised around that single call.
            If Me.ItemModel.IsAddedOrModifiedOrDeleted Then
                ReplyContext = Await Me.BeforeUpdateUserCodeAsync()
                UpdateStages += 1
                ReplyContext = Await uow.UpdateTeachingGroupModelAsync(ItemModel)
                UpdateProgress += 1
                If ReplyContext.Success Then
                    ReplyContext = Await Me.AfterUpdateUserCodeAsync()
                    If ReplyContext.Success Then
                        Modified = False

                        Dim VMLK As LKTeachingGroupViewModelCollection = Nothing
                        ' The console's current lookup collection is only used when it holds
                        ' teaching groups. Otherwise VMLK stays Nothing, and only the sync store
                        ' is updated.
                        If TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKTeachingGroupViewModelCollection Then
                            VMLK = XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection
                        End If

                        Await Me.UpdateLKDataAsync(uow, VMLK)
                        If VMLK IsNot Nothing Then
                            VMLK.RefreshLookupList()
                        End If
                        Me.RaisePropertyChanged("LKViewModel")
                        ' AcceptAllChanges comes after UpdateLKDataAsync, which reads the model's
                        ' WasAdded, WasModified and WasDeleted flags.
                        Me.ItemModel.AcceptAllChanges()
                    End If
                End If
            End If
        End If
        ' The after-process hook also runs when nothing was sent because the model had no changes,
        ' as long as every earlier step succeeded.
        If ReplyContext.Success Then
            ReplyContext = Await Me.AfterUpdateProcessUserCodeAsync()
        End If

        Return ReplyContext
    End Function

    Public Async Function UpdateLKDataAsync(TeachingGroupProxy As TeachingGroupProxy, LKTeachingGroupViewModelCollection As LKTeachingGroupViewModelCollection) As Task
        ' For an added or modified record, a minimal model carrying only the key, description and
        ' Archive flag is pushed to the sync store. The lookup list is then refreshed from a fresh
        ' server read of the lookup row.
        If ItemModel.WasAddedOrModified Then
            Dim TeachingGroupModel As New Models.TeachingGroupModel() With {.TeachingGroup = Me.TeachingGroup, .TeachingGroupDsc = Me.TeachingGroupDsc}
            TeachingGroupModel.Archive = Me.Archive
            Await TeachingGroupProxy.UpdateTeachingGroupToSyncAsync(True, TeachingGroupModel)
            If LKTeachingGroupViewModelCollection Is Nothing Then Exit Function
            Dim TeachingGroupModelRC = Await TeachingGroupProxy.TeachingGroupLookupItemAsync(Me.TeachingGroup)
            If TeachingGroupModelRC.Success Then
                If TeachingGroupModelRC.Model Is Nothing Then Exit Function
                Dim mdlLKTeachingGroup As Models.LKTeachingGroupModel = TeachingGroupModelRC.Model
                ' A new record is appended to the lookup list and made current. An existing record
                ' has its entry, matched by ID, given the re-read model in place.
                If ItemModel.WasAdded Then
                    If LKTeachingGroupViewModelCollection.VMLK Is Nothing Then Exit Function
                    Dim NewLKTeachingGroup As New LKTeachingGroupViewModel With {.LKTeachingGroupModel = mdlLKTeachingGroup}
                    LKTeachingGroupViewModelCollection.VMLK.Add(NewLKTeachingGroup)
                    Await LKTeachingGroupViewModelCollection.SetCurrentLKViewModelAsync(NewLKTeachingGroup)
                Else
                    If LKTeachingGroupViewModelCollection Is Nothing OrElse LKTeachingGroupViewModelCollection.VMLK Is Nothing Then Exit Function
                    Dim LKTeachingGroupViewModel As LKTeachingGroupViewModel = LKTeachingGroupViewModelCollection.VMLK.Where(Function(m) m.ID = Me.TeachingGroup).FirstOrDefault
                    If LKTeachingGroupViewModel Is Nothing Then Exit Function
                    LKTeachingGroupViewModel.LKTeachingGroupModel = mdlLKTeachingGroup
                End If
            End If
        ElseIf ItemModel.WasDeleted Then
            ' For a deleted record, the matching entry is removed first. If the filtered list is
            ' then empty, the current item is cleared; otherwise the selection moves to -1. The
            ' sync-store delete runs last, with or without a collection.
            Dim LKTeachingGroupViewModel As LKTeachingGroupViewModel = Nothing
            If LKTeachingGroupViewModelCollection IsNot Nothing Then
                LKTeachingGroupViewModel = LKTeachingGroupViewModelCollection.VMLK.Where(Function(m) m.ID = Me.TeachingGroup).FirstOrDefault
                If LKTeachingGroupViewModel IsNot Nothing Then
                    Dim mdlLKTeachingGroup As Models.LKTeachingGroupModel = LKTeachingGroupViewModel.LKTeachingGroupModel
                    LKTeachingGroupViewModelCollection.VMLK.Remove(LKTeachingGroupViewModel)
                End If
                If LKTeachingGroupViewModelCollection.VMFilteredLK.Count = 0 Then
                    Await LKTeachingGroupViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                Else
                    Await LKTeachingGroupViewModelCollection.SetSelectedAsync(-1)
                End If
            End If
            Await TeachingGroupProxy.DeleteTeachingGroupToSyncAsync(True, Me.TeachingGroup)
        End If
    End Function

    ''' <summary>
    ''' Overload for callers without a lookup collection. It performs only the sync-store update or
    ''' delete, using the same minimal model.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(TeachingGroupProxy As TeachingGroupProxy) As Task
        If ItemModel.WasAddedOrModified Then
            Dim TeachingGroupModel As New Models.TeachingGroupModel() With {.TeachingGroup = Me.TeachingGroup, .TeachingGroupDsc = Me.TeachingGroupDsc}
            TeachingGroupModel.Archive = Me.Archive
            Await TeachingGroupProxy.UpdateTeachingGroupToSyncAsync(True, TeachingGroupModel)
        ElseIf ItemModel.WasDeleted Then
            Await TeachingGroupProxy.DeleteTeachingGroupToSyncAsync(True, Me.TeachingGroup)
        End If
    End Function

    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        ' This record has no lookups to load, so the flag is set and success is reported
        ' immediately.
        LookupsLoaded = True
        Return Await Task.FromResult(True)

    End Function

#End Region


End Class
