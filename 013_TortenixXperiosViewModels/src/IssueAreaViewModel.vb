' Presents one issue-area record for editing, with an ID field and a description field, each
' paired with label, visibility and tooltip properties. Field getters read the loaded item model
' first and otherwise fall back to the lookup view model; setters only write when an item model is
' loaded. GetItemAsync loads lookups, fetches the record through the proxy, stores it in ItemModel
' and clears Modified. SaveDataAsync runs user-code hooks around the proxy update, then pushes a
' copy to the sync store and refreshes the console's lookup list. ItemModel must be loaded before
' SaveDataAsync, which reads it without a null check.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class IssueAreaViewModel
    Inherits RecordCardBaseViewModel(Of Models.IssueAreaModel)

#Region "Model Properties"
#Region " IssueArea "
    <VSEditor("tblIssueArea", "IssueArea")>
    Public Property IssueArea() As System.Guid
        Get
            ' In design mode a fixed Guid is returned before ItemModel or the lookup view model is
            ' touched.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The full item model wins; without it the lookup view model's "ID" column is used.
            ' With neither, Nothing yields the default Guid value.
            If ItemModel IsNot Nothing Then
                Return ItemModel.IssueArea
            ElseIf LKIssueAreaViewModel IsNot Nothing Then
                Return LKIssueAreaViewModel.GetValue(Of System.Guid)("ID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.Guid)
            ' Without a loaded item model the assignment is silently dropped, and SetRecordID
            ' inherits this behaviour.
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.IssueArea
                ' PropertyChanged is raised only when ChangePropertyValue returns True, but
                ' PropertyModified is called with the old value either way.
                If Me.ChangePropertyValue(ItemModel.IssueArea, value, "IssueArea") Then
                    RaisePropertyChanged("IssueArea")
                End If
                Me.PropertyModified(Of Guid)("IssueArea", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property IssueArea_Label() As String
        Get
            Dim Dsc As String = ""
            ' If UserGetLabelDsc returns False, the label comes from language key "IssueArea" with
            ' "Issue Area" as the default. Otherwise Dsc is returned as UserGetLabelDsc left it.
            If Not UserGetLabelDsc("IssueArea", Dsc) Then Dsc = XperiosLanguage.GetLanguageString("IssueArea", "Issue Area")
            Return Dsc
        End Get
    End Property
    Public ReadOnly Property IssueArea_Visible() As Boolean
        Get
            ' An explicit Hide or Show from user code decides. Notspecified falls through to
            ' visible, and any other enum value hides the field.
            Select Case UserCodeCheckVisibility("IssueArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'System Logic in here
                    Dim mode = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property IssueArea_ToolTip() As String
        Get
            Dim Dsc As String = UserDefinedToolTip("IssueArea")
            ' VB string "=" treats Nothing as equal to "", so a missing user tooltip also falls
            ' back to the language string.
            If Dsc = "" Then
                Dsc = XperiosLanguage.GetLanguageString("IssueArea_ToolTip", "Enter Issue Area")
            End If
            Return Dsc
        End Get
    End Property

#End Region
#Region " IssueAreaDsc "
    <VSEditor("tblIssueArea", "IssueAreaDsc", MaxLength:=30)>
    Public Property IssueAreaDsc() As System.String
        Get
            ' Design mode shows literal text so the designer needs no model.
            If Bootstrapper.IsDesignMode Then Return "(IssueAreaDsc Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.IssueAreaDsc
            ElseIf LKIssueAreaViewModel IsNot Nothing Then
                Return LKIssueAreaViewModel.GetValue(Of String)("IssueAreaDsc")
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.String)
            ' A Nothing value is ignored, so the description cannot be cleared to Nothing through
            ' this property; an empty string is still accepted.
            If (value IsNot Nothing) AndAlso (ItemModel IsNot Nothing) Then
                Dim OldValue = ItemModel.IssueAreaDsc
                If Me.ChangePropertyValue(ItemModel.IssueAreaDsc, value, "IssueAreaDsc") Then
                    RaisePropertyChanged("IssueAreaDsc")
                End If
                Me.PropertyModified(Of String)("IssueAreaDsc", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property IssueAreaDsc_Label() As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("IssueAreaDsc", Dsc) Then Dsc = XperiosLanguage.GetLanguageString("IssueAreaDsc", "Issue Area")
            Return Dsc
        End Get
    End Property
    Public ReadOnly Property IssueAreaDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("IssueAreaDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'System Logic in here
                    Select Case ViewMode
                        Case DisplayViewMode.Query
                            If Me.IssueAreaDsc = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property IssueAreaDsc_ToolTip() As String
        Get
            Dim Dsc As String = UserDefinedToolTip("IssueAreaDsc")
            If Dsc = "" Then
                ' Uses its own "IssueAreaDsc_ToolTip" key, even though the default text matches
                ' the IssueArea tooltip.
                Dsc = XperiosLanguage.GetLanguageString("IssueAreaDsc_ToolTip", "Enter Issue Area")
            End If
            Return Dsc
        End Get
    End Property

#End Region
#End Region

#Region "   Complimentary Properties Dependancy Checking"

#End Region

    Public ReadOnly Property AbbrvDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return ("AB")
            ' A non-empty GetAbbrv result wins. Otherwise the lookup view model's abbreviation is
            ' used, or one derived from DisplayName when there is no lookup, which is how a record
            ' without a custom abbreviation gets initials.
            Dim abv = GetAbbrv()
            If abv = "" Then
                If LKViewModel Is Nothing Then
                    abv = CoreFunctions.GetAbbreviation(DisplayName)
                Else
                    abv = LKViewModel.AbbrvDsc
                End If
            End If
            Return abv
        End Get
    End Property
    Public Overrides ReadOnly Property DisplayName() As String
        Get
            ' A non-empty GetDisplayName result wins. Without a lookup, the description is used.
            ' For example, a newly added record with an empty description shows "Adding New
            ' Record", while a modified one with an empty description shows "".
            Dim dsp = GetDisplayName()
            If dsp = "" Then
                If LKViewModel Is Nothing Then
                    dsp = If(IssueAreaDsc Is Nothing, "", IssueAreaDsc)
                    If String.IsNullOrEmpty(dsp) AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded Then
                        dsp = "Adding New Record"
                    End If
                Else
                    dsp = LKViewModel.DisplayName
                End If
            End If
            Return dsp
        End Get
    End Property

    ''' <summary>
    ''' Exposes the base LKViewModel as LKIssueAreaViewModel. The IssueArea and IssueAreaDsc getters
    ''' fall back to it when ItemModel is Nothing.
    ''' </summary>
    Public ReadOnly Property LKIssueAreaViewModel As LKIssueAreaViewModel
        Get
            Return LKViewModel
        End Get
    End Property

#Region "Associated ParentExtract"
    ''' <summary>
    ''' Filled only by SetParentExtractViewModel.
    ''' </summary>
    Private Property ParentExtractViewModel As IssueAreaViewModel
#End Region
#Region "New"
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Root, parent and ComplexViewModel are assigned before InitialiseViewModel is called, so they
    ''' are already set when it runs.
    ''' </summary>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ByVal ComplexViewModel As Boolean = True)
        Me.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel
        Me.InitialiseViewModel()
    End Sub

#End Region
#Region "Runtime Lookup Values"
    ''' <summary>
    ''' Issue areas have no runtime lookup values, so this always reports success.
    ''' </summary>
    Protected Overrides Function SetLookupValues() As Boolean
        Return True
    End Function
#End Region

#Region "Parent ExtractViewModel"
    Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
        Me.ParentExtractViewModel = ParentExtractViewModel
    End Sub
#End Region

#Region "Load Lookup"

#End Region

#Region "   Clear Dependencies Lists"
    ''' <summary>
    ''' There are no dependency lists for this record, so nothing is cleared.
    ''' </summary>
    Protected Overrides Sub ClearDependencyLists()
    End Sub
#End Region

#Region "Get Item"
    Public Overrides Sub SetRecordID(ID As Guid)
        ' Goes through the IssueArea setter, so it only has effect once an item model is loaded.
        Me.IssueArea = ID
    End Sub

    Public Overrides Async Function GetItemAsync(ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Stores the ID first, because the parameterless overload fetches by Me.ID.
        Me.ID = ID
        Return Await Me.GetItemAsync(IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When no update is required, an empty reply is returned and the current item model is
        ' kept.
        If Await UpdateRequiredAsync() = False Then Return New ServerReplyContext
        Me.LookupsLoaded = Await LoadLookupsAsync()

        Me.BeforeGetItem()

        ' A successful call that returns no model is turned into a failure with a not-found
        ' ErrorContext, so callers handle one failure path.
        Dim Reply = Await (New DataProxy.IssueAreaProxy(Me.UseMaster, False)).GetIssueAreaModelAsync(Me.ID)
        If Reply.Success Then
            If Reply.Model Is Nothing Then
                Reply.ResultInformation = ""
                Reply.Success = False
                Reply.ErrorContext = New ErrorContext(String.Format("IssueArea with ID {0} not found", Me.ID), "", "")
                Return Reply.ToServerReplyContext
            End If

            ' The model is stored before linked tables and AfterGetItemAsync run. Modified is
            ' reset after them so the freshly loaded record starts unmodified.
            Me.ItemModel = Reply.Model
            Await LoadLinkedTablesAsync()                               'Populate LK Models and Linked Tables
            Await AfterGetItemAsync()

            Modified = False
        End If

        Return Reply.ToServerReplyContext
    End Function

    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)
        ' The lookup row is fetched only once; if a lookup view model already exists, an empty
        ' reply is returned.
        If LKViewModel IsNot Nothing Then Return New ServerReplyContext()
        Using xperiosProxy As New DataProxy.IssueAreaProxy(Me.UseMaster, False)
            Dim Reply = Await xperiosProxy.IssueAreaLookupItemAsync(Me.ID)
            If Reply.Success Then
                ' On success the reply model is wrapped in a new lookup view model. The reply is
                ' returned either way, and Using disposes the proxy.
                LKViewModel = New LKIssueAreaViewModel With {.LKIssueAreaModel = Reply.Model}
                Await LoadLookupsAsync()
            End If
            Return Reply
        End Using
    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' No linked tables exist, so an already-completed empty reply is returned.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

#End Region

#Region "Save Data"
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        ' The process-level before hook gates the whole save. The proxy update and item-level
        ' hooks run only when the item has pending adds, edits or deletes.
        ' AfterUpdateProcessUserCodeAsync still runs when nothing was pending, as long as Reply is
        ' successful.
        Dim Reply = Await BeforeUpdateProcessUserCodeAsync()
        If Reply.Success Then
            Dim xperiosProxy As New DataProxy.IssueAreaProxy(Me.UseMaster, False)
            If ItemModel.IsAddedOrModifiedOrDeleted Then
                Reply = Await (BeforeUpdateUserCodeAsync())
                ' Counts one stage and one progress step around the single proxy update.
                UpdateStages += 1
                Reply = Await xperiosProxy.UpdateIssueAreaModelAsync(Me.ItemModel)
                UpdateProgress += 1
                If Reply.Success Then
                    Reply = Await (AfterUpdateUserCodeAsync())
                    If Reply.Success Then
                        Modified = False

                        ' The console's current lookup collection is used only when it holds issue
                        ' areas; otherwise Nothing is passed and UpdateLKDataAsync still syncs
                        ' server-side.
                        Dim LKlvm = If(TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKIssueAreaViewModelCollection, DirectCast(XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection, LKIssueAreaViewModelCollection), Nothing)
                        Await UpdateLKDataAsync(xperiosProxy, LKlvm)
                        If LKlvm IsNot Nothing Then LKlvm.RefreshLookupList()
                        RaisePropertyChanged("LKViewModel")

                        ' Runs after UpdateLKDataAsync, which branches on WasAddedOrModified and
                        ' WasDeleted, so those flags are read before changes are accepted.
                        ItemModel.AcceptAllChanges()
                    End If
                End If
            End If

            If Reply.Success Then Reply = Await Me.AfterUpdateProcessUserCodeAsync()
        End If

        Return Reply
    End Function

    Public Async Function UpdateLKDataAsync(IssueAreaProxy As DataProxy.IssueAreaProxy, LKIssueAreaViewModelCollection As LKIssueAreaViewModelCollection) As Task
        ' For an add or edit, a reduced model with ID, description and Archive is sent to the sync
        ' store. When a collection is given, the fresh lookup row is then fetched and merged into
        ' it.
        If ItemModel.WasAddedOrModified Then
            Dim LKIssueAreaModel = New Models.IssueAreaModel With {
                .IssueArea = IssueArea,
                .IssueAreaDsc = IssueAreaDsc
                            }
            LKIssueAreaModel.Archive = Archive

            Dim Reply = Await IssueAreaProxy.UpdateIssueAreaToSyncAsync(True, LKIssueAreaModel)

            If LKIssueAreaViewModelCollection IsNot Nothing Then
                Dim ReplyLK = Await IssueAreaProxy.IssueAreaLookupItemAsync(Me.IssueArea)
                If ReplyLK.Success Then
                    If ReplyLK.Model IsNot Nothing Then
                        Dim LKIssueArea = ReplyLK.Model
                        ' A new record's lookup entry is appended and made current, but only if
                        ' the collection's VMLK list exists.
                        If ItemModel.WasAdded Then
                            If LKIssueAreaViewModelCollection.VMLK IsNot Nothing Then
                                Dim VMLKX As New LKIssueAreaViewModel With {.LKIssueAreaModel = LKIssueArea}
                                LKIssueAreaViewModelCollection.VMLK.Add(VMLKX)
                                Await LKIssueAreaViewModelCollection.SetCurrentLKViewModelAsync(VMLKX)
                            End If
                        Else
                            If LKIssueAreaViewModelCollection IsNot Nothing AndAlso LKIssueAreaViewModelCollection.VMLK IsNot Nothing Then
                                ' An edited record replaces the model of the entry with the same
                                ' ID; if no entry matches, the list is left unchanged.
                                Dim VMLKX As LKIssueAreaViewModel = LKIssueAreaViewModelCollection.VMLK.Where(Function(p) p.ID = Me.IssueArea).FirstOrDefault
                                If VMLKX IsNot Nothing Then
                                    VMLKX.LKIssueAreaModel = LKIssueArea
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Else
            ' For a delete, the matching entry is removed from the collection first. The selection
            ' is cleared when the filtered list is empty, otherwise reset to -1. The sync-store
            ' delete runs whether or not a collection was given.
            If ItemModel.WasDeleted Then
                Dim VMLKX As LKIssueAreaViewModel = Nothing
                If LKIssueAreaViewModelCollection IsNot Nothing Then
                    VMLKX = LKIssueAreaViewModelCollection.VMLK.Where(Function(p) p.ID = Me.IssueArea).FirstOrDefault
                    Dim LKIssueArea = If(VMLKX Is Nothing, Nothing, VMLKX.LKIssueAreaModel)
                    LKIssueAreaViewModelCollection.VMLK.Remove(VMLKX)
                    If LKIssueAreaViewModelCollection.VMFilteredLK.Count = 0 Then
                        Await LKIssueAreaViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                    Else
                        Await LKIssueAreaViewModelCollection.SetSelectedAsync(-1)
                    End If
                End If

                Dim Reply = Await IssueAreaProxy.DeleteIssueAreaToSyncAsync(True, Me.IssueArea)
            End If
        End If
    End Function

    ''' <summary>
    ''' Same server-side sync as the overload above, but without touching any lookup collection.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(IssueAreaProxy As DataProxy.IssueAreaProxy) As Task

        If ItemModel.WasAddedOrModified Then
            Dim LKIssueAreaModel = New Models.IssueAreaModel With {
                .IssueArea = IssueArea,
                .IssueAreaDsc = IssueAreaDsc
                            }
            LKIssueAreaModel.Archive = Archive

            Dim Reply = Await IssueAreaProxy.UpdateIssueAreaToSyncAsync(True, LKIssueAreaModel)
        Else
            If ItemModel.WasDeleted Then
                Dim Reply = Await IssueAreaProxy.DeleteIssueAreaToSyncAsync(True, Me.IssueArea)
            End If
        End If
    End Function
#End Region

#Region "Load Lookups"
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' There are no lookups to load, so the flag is set and True returned; GetItemAsync also
        ' stores this result in LookupsLoaded.
        LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function
#End Region

End Class
