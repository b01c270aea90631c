' Presents one school category record to the UI as bindable properties, reading each value from
' the loaded ItemModel when there is one and otherwise from the lookup row held in LKViewModel.
' Each field has label, visibility and tooltip companions that consult user-code overrides first
' and fall back to language strings. GetItemAsync loads the full model through
' SchoolCategoryProxy, and SaveDataAsync sends changes back between user-code hooks, then pushes
' the result to the sync store and to any open lookup list. Setters and SaveDataAsync work on
' ItemModel, so a record must be loaded before editing or saving.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Public Class SchoolCategoryViewModel
    Inherits RecordCardBaseViewModel(Of SchoolCategoryModel)

#Region "Public Properties"
    ''' <summary>
    ''' Record key. Reads try ItemModel first, then the lookup row's "ID" column, and otherwise
    ''' return Nothing, which for a Guid is the default Guid value.
    ''' </summary>
    <VSEditor("tblSchoolCategory", "SchoolCategory")>
    Public Property SchoolCategory As System.Guid
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.SchoolCategory
                ElseIf LKSchoolCategoryViewModel IsNot Nothing Then
                    Return LKSchoolCategoryViewModel.GetValue(Of System.Guid)("ID")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As System.Guid)
            ' With no model loaded the setter does nothing. OldValue is captured before
            ' ChangePropertyValue so PropertyModified gets the previous value. PropertyModified
            ' runs even when ChangePropertyValue returns False, but the change notification is
            ' raised only on True.
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.SchoolCategory
                If ChangePropertyValue(ItemModel.SchoolCategory, value, NameOf(SchoolCategory)) Then
                    RaisePropertyChanged(NameOf(SchoolCategory))
                End If
                PropertyModified(NameOf(SchoolCategory), OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property SchoolCategory_Label As String
        Get
            Dim LabelDsc As String = ""
            ' When UserGetLabelDsc returns True, the empty Then branch keeps LabelDsc as the call
            ' left it. Only a False result falls back to the language string keyed by the field
            ' name, with "School Category" as the default.
            If UserGetLabelDsc(NameOf(SchoolCategory), LabelDsc) Then
            Else
                LabelDsc = XperiosLanguage.GetLanguageString(NameOf(SchoolCategory), "School Category")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property SchoolCategory_Visible As Boolean
        Get
            ' An explicit Hide or Show from user code decides. With Notspecified, every view mode
            ' branch below returns True, so the field is shown. Any other enum value hides it.
            Select Case UserCodeCheckVisibility(NameOf(SchoolCategory))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ControlCardViewModes.LookupSearch, ControlCardViewModes.EditSave, ControlCardViewModes.EditUpdate, ControlCardViewModes.ReadOnly
                            Return True
                        Case ControlCardViewModes.ExtractReport
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SchoolCategory_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip(NameOf(SchoolCategory))
            ' An empty user tooltip falls back to the language string. The key here is the
            ' _ToolTip name, not the plain field name that the label uses.
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString(NameOf(SchoolCategory_ToolTip), "Enter School Category")
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Description field. Its getter uses the same fallback order as SchoolCategory, reading the
    ''' lookup row's "SchoolCategoryDsc" column when no model is loaded.
    ''' </summary>
    <VSEditor("tblSchoolCategory", "SchoolCategoryDsc", MaxLength:=30)>
    Public Property SchoolCategoryDsc As String
        Get
            If IsDesignMode Then
                Return "(SchoolCategoryDsc Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.SchoolCategoryDsc
                ElseIf LKSchoolCategoryViewModel IsNot Nothing Then
                    Return LKSchoolCategoryViewModel.GetValue(Of String)("SchoolCategoryDsc")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            ' A Nothing value is ignored, so binding cannot set the description to Nothing. An
            ' empty string still passes and is stored.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim OldValue As String = ItemModel.SchoolCategoryDsc
                    If ChangePropertyValue(ItemModel.SchoolCategoryDsc, value, NameOf(SchoolCategoryDsc)) Then
                        RaisePropertyChanged(NameOf(SchoolCategoryDsc))
                    End If

                    PropertyModified(NameOf(SchoolCategoryDsc), OldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property SchoolCategoryDsc_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc(NameOf(SchoolCategoryDsc), LabelDsc) Then
            Else
                LabelDsc = XperiosLanguage.GetLanguageString(NameOf(SchoolCategoryDsc), "School Category")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property SchoolCategoryDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(SchoolCategoryDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ControlCardViewModes.LookupSearch
                            ' In LookupSearch the description is hidden when it compares equal to
                            ' "". In Visual Basic, Nothing = "" is True, so a description with no
                            ' source also hides it. Any other mode shows it.
                            If SchoolCategoryDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case ControlCardViewModes.EditSave, ControlCardViewModes.EditUpdate, ControlCardViewModes.ReadOnly
                            Return True
                        Case ControlCardViewModes.ExtractReport
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SchoolCategoryDsc_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip(NameOf(SchoolCategoryDsc))
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString(NameOf(SchoolCategoryDsc_ToolTip), "Enter School Category")
            Return ToolTip
        End Get
    End Property



    ''' <summary>
    ''' A value from GetAbbrv wins when it is non-empty. Otherwise, with no lookup row, the
    ''' abbreviation is derived from DisplayName. With a lookup row, that row's own AbbrvDsc is
    ''' used.
    ''' </summary>
    Public ReadOnly Property AbbrvDsc As String
        Get
            If IsDesignMode Then
                Return "AB"
            Else
                Dim Abbrv As String = GetAbbrv()
                If Abbrv = "" Then
                    If LKViewModel Is Nothing Then
                        Abbrv = CoreFunctions.GetAbbreviation(DisplayName)
                    Else
                        Abbrv = LKViewModel.AbbrvDsc
                    End If
                End If
                Return Abbrv
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' A value from GetDisplayName wins when it is non-empty. Without a lookup row the
            ' description is used. If that is empty on a record still being added, the result is
            ' "Adding New Record". For example, a new record with no description yet shows that
            ' text. With a lookup row, the row's DisplayName is used.
            Dim DispName As String = GetDisplayName()
            If DispName = "" Then
                If LKViewModel Is Nothing Then
                    DispName = If(SchoolCategoryDsc Is Nothing, "", SchoolCategoryDsc)
                    If DispName = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded Then
                        DispName = "Adding New Record"
                    End If
                Else
                    DispName = LKViewModel.DisplayName
                End If
            End If
            Return DispName
        End Get
    End Property

    ''' <summary>
    ''' Typed access to LKViewModel. The getters above use it as their fallback source when
    ''' ItemModel is Nothing.
    ''' </summary>
    Public ReadOnly Property LKSchoolCategoryViewModel As LKSchoolCategoryViewModel
        Get
            Return LKViewModel
        End Get
    End Property


#End Region


#Region "Constructor"
    Public Sub New()
        MyBase.New
    End Sub

    ''' <summary>
    ''' Root, parent and the complex flag are assigned before InitialiseViewModel runs, so that
    ''' initialisation sees them.
    ''' </summary>
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional ComplexViewModel As Boolean = True)

        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel

        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' No lookup values to set, so this reports success straight away.
    ''' </summary>
    Protected Overrides Function SetLookupValues() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Stores the given view model in the private ParentExtractViewModel property below.
    ''' </summary>
    Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
        Me.ParentExtractViewModel = ParentExtractViewModel
    End Sub

    ''' <summary>
    ''' Empty body, so clearing dependency lists does nothing for this view model.
    ''' </summary>
    Protected Overrides Sub ClearDependencyLists()

    End Sub
#End Region

    Private Property ParentExtractViewModel As SchoolCategoryViewModel
#Region "Public Methods"
    ''' <summary>
    ''' Goes through the SchoolCategory setter. It therefore takes effect only when ItemModel is
    ''' loaded, and it is reported through PropertyModified like a user edit.
    ''' </summary>
    Public Overrides Sub SetRecordID(ID As Guid)
        Me.SchoolCategory = ID
    End Sub

    ''' <summary>
    ''' Stores the ID, then delegates to the overload below, which passes Me.ID to the proxy.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.ID = ID
        Return Await GetItemAsync(IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When UpdateRequiredAsync says no reload is needed, an empty reply returns at once.
        ' ItemModel and Modified are left as they were.
        If Await UpdateRequiredAsync() = False Then Return New ServerReplyContext()
        LookupsLoaded = Await LoadLookupsAsync()

        BeforeGetItem()
        Dim proxy As New SchoolCategoryProxy(UseMaster, False)
        Dim Result As ServerModelReplyContext(Of SchoolCategoryModel) = Await proxy.GetSchoolCategoryModelAsync(ID)

        ' A failed call passes through unchanged. A successful call that returns no model becomes
        ' a failure with a "not found" error naming the ID, so Success here always means a record
        ' was loaded.
        If Result.Success = False Then
            Return Result.ToServerReplyContext
        ElseIf Result.Model Is Nothing Then
            Result.ResultInformation = ""
            Result.Success = False
            Result.ErrorContext = New ErrorContext($"SchoolCategory with ID {ID} not found", "", "")
            Return Result.ToServerReplyContext
        End If

        ' ItemModel is set before linked tables and AfterGetItemAsync run, so both see the new
        ' record. Modified is cleared last, so property changes made by those steps do not leave
        ' the freshly loaded record marked dirty.
        Me.ItemModel = Result.Model
        Await LoadLinkedTablesAsync()

        Await AfterGetItemAsync()

        Modified = False
        Return Result.ToServerReplyContext

    End Function


    ''' <summary>
    ''' Fetches the lookup row only when none is held yet. Otherwise it returns an empty reply
    ''' without a server call. On failure LKViewModel stays Nothing, so a later call tries again.
    ''' The Using block disposes the proxy after the lookups load.
    ''' </summary>
    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)
        If LKViewModel Is Nothing Then
            Using proxy As New SchoolCategoryProxy(UseMaster, False)
                Dim Result = Await proxy.SchoolCategoryLookupItemAsync(ID)
                If Result.Success Then
                    LKViewModel = New LKSchoolCategoryViewModel With {.LKSchoolCategoryModel = Result.Model}
                    Await LoadLookupsAsync()
                End If
                Return Result
            End Using
        End If
        Return New ServerReplyContext
    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)

        ' No linked tables to load, so this returns an already completed empty reply.
        Return Await Task(Of ServerReplyContext).FromResult(New ServerReplyContext)
    End Function



    ''' <summary>
    ''' BeforeUpdateProcessUserCodeAsync gates the whole save. If the model is unchanged, no server
    ''' update is made, but AfterUpdateProcessUserCodeAsync still runs. UpdateStages is raised
    ''' before the server call and UpdateProgress after it, so each save counts as one stage.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim Result As ServerReplyContext = Await BeforeUpdateProcessUserCodeAsync()
        If Result.Success Then
            Dim proxy As New SchoolCategoryProxy(UseMaster, False)
            If ItemModel.IsAddedOrModifiedOrDeleted Then

                Result = Await BeforeUpdateUserCodeAsync()

                UpdateStages += 1
                Dim r = Await proxy.UpdateSchoolCategoryModelAsync(ItemModel)
                Result = r

                ' Progress is counted whether or not the update succeeded. Lookup sync and
                ' AcceptAllChanges follow only when both the update and AfterUpdateUserCodeAsync
                ' succeed.
                UpdateProgress += 1
                If Result.Success Then
                    r = Await AfterUpdateUserCodeAsync()
                    Result = r

                    If Result.Success Then

                        Modified = False
                        Dim CollectionViewModel As LKSchoolCategoryViewModelCollection = Nothing
                        ' The lookup list is passed on only when the console's display container
                        ' currently shows a school category list. Otherwise CollectionViewModel
                        ' stays Nothing, and UpdateLKDataAsync only updates the sync store.
                        If TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKSchoolCategoryViewModelCollection Then
                            CollectionViewModel = XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection
                        End If
                        Await UpdateLKDataAsync(proxy, CollectionViewModel)
                        If CollectionViewModel IsNot Nothing Then
                            CollectionViewModel.RefreshLookupList()
                        End If
                        RaisePropertyChanged("LKViewModel")
                        ' Called after UpdateLKDataAsync, which reads the model's WasAdded,
                        ' WasModified and WasDeleted state to decide what to sync.
                        ItemModel.AcceptAllChanges()
                    End If
                End If
            End If
            If Result.Success Then
                Dim r = Await AfterUpdateProcessUserCodeAsync()
                Result = r
            End If
            Return Result
        End If

        Return Result
    End Function
#End Region

#Region "Library Methods"

    ''' <summary>
    ''' For an added or modified record, the key, description and Archive are sent to the sync
    ''' store. If a list is open, the lookup row is then refetched. A new record's row is appended
    ''' and made current, and an existing row is matched by ID and its model replaced in place.
    ''' </summary>
    Public Overloads Async Function UpdateLKDataAsync(ByVal SchoolCategoryProxy As SchoolCategoryProxy, LKSchoolCategoryViewModelCollection As LKSchoolCategoryViewModelCollection) As Task

        If ItemModel.WasAddedOrModified Then
            Dim mdl As New SchoolCategoryModel With {
                                .SchoolCategory = SchoolCategory,
.SchoolCategoryDsc = SchoolCategoryDsc
                            }
            mdl.Archive = Archive
            Await SchoolCategoryProxy.UpdateSchoolCategoryToSyncAsync(True, mdl)

            If LKSchoolCategoryViewModelCollection IsNot Nothing Then
                Dim LKResult = Await SchoolCategoryProxy.SchoolCategoryLookupItemAsync(SchoolCategory)

                If LKResult.Success AndAlso LKResult.Model IsNot Nothing Then
                    Dim LK = LKResult.Model
                    If ItemModel.WasAdded Then
                        If LKSchoolCategoryViewModelCollection.VMLK IsNot Nothing Then
                            Dim VM As New LKSchoolCategoryViewModel With {.LKSchoolCategoryModel = LK}
                            LKSchoolCategoryViewModelCollection.VMLK.Add(VM)
                            Await LKSchoolCategoryViewModelCollection.SetCurrentLKViewModelAsync(VM)
                        End If
                    Else
                        If LKSchoolCategoryViewModelCollection IsNot Nothing AndAlso LKSchoolCategoryViewModelCollection.VMLK IsNot Nothing Then
                            Dim VM As LKSchoolCategoryViewModel = LKSchoolCategoryViewModelCollection.VMLK.Where(Function(m) m.ID = Me.SchoolCategory).FirstOrDefault
                            If VM IsNot Nothing Then
                                VM.LKSchoolCategoryModel = LK
                            End If
                        End If
                    End If
                End If

            End If
        ElseIf ItemModel.WasDeleted Then
            Dim VM As LKSchoolCategoryViewModel = Nothing

            If LKSchoolCategoryViewModelCollection IsNot Nothing Then

                VM = LKSchoolCategoryViewModelCollection.VMLK.Where(Function(m) m.ID = Me.SchoolCategory).FirstOrDefault
                If VM IsNot Nothing Then
                    Dim LK As LKSchoolCategoryModel = VM.LKSchoolCategoryModel
                    LKSchoolCategoryViewModelCollection.VMLK.Remove(VM)
                    If LKSchoolCategoryViewModelCollection.VMFilteredLK.Count = 0 Then
                        Await LKSchoolCategoryViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                    Else
                        Await LKSchoolCategoryViewModelCollection.SetSelectedAsync(-1)
                    End If
                End If
            End If
            Await SchoolCategoryProxy.DeleteSchoolCategoryToSyncAsync(True, SchoolCategory)
        End If
    End Function

    ''' <summary>
    ''' Same sync-store step as the overload above, without touching any lookup list.
    ''' </summary>
    Public Overloads Async Function UpdateLKDataAsync(ByVal SchoolCategoryProxy As SchoolCategoryProxy) As Task

        If ItemModel.WasAddedOrModified Then
            Dim mdl As New SchoolCategoryModel With {
                                .SchoolCategory = SchoolCategory,
.SchoolCategoryDsc = SchoolCategoryDsc
                            }
            mdl.Archive = Archive
            Await SchoolCategoryProxy.UpdateSchoolCategoryToSyncAsync(True, mdl)
        ElseIf ItemModel.WasDeleted Then
            Await SchoolCategoryProxy.DeleteSchoolCategoryToSyncAsync(True, SchoolCategory)
        End If
    End Function

#End Region

    ''' <summary>
    ''' No lookups to fetch, so this marks them loaded and reports True.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function

End Class
