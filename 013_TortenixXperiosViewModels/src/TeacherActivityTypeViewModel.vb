' Presents one teacher activity type record to the UI as three fields: an integer category, a Guid
' key and a description. Each field has a value, label, visibility and tooltip property, and each
' of these first asks the base class for a user-defined override before using its built-in
' fallback. Values are read from the loaded ItemModel when there is one, otherwise from the
' lighter lookup view model (LKViewModel), otherwise from a default. GetItemAsync loads the full
' model through TeacherActivityTypeProxy. SaveDataAsync wraps the proxy update in before/after
' user-code hooks, then UpdateLKDataAsync syncs the change and patches any visible lookup list.
' Setters only write when ItemModel is loaded, so a record must be fetched before edits take
' effect.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Public Class TeacherActivityTypeViewModel
  Inherits RecordCardBaseViewModel(Of TeacherActivityTypeModel)

#Region "ViewModel Properties"

#Region " Field: TeacherActivityCategory ComboBox Properties "

  ''' <summary>
  ''' Builds the combo box items from the enum through CoreFunctions.GetEnumList and sorts them by
  ''' display text, so options appear alphabetically rather than in numeric order. The list is
  ''' rebuilt on every read.
  ''' </summary>
  Public ReadOnly Property TeacherActivityCategoryEnums As IEnumerable(Of KeyValuePair(Of TeacherActivityTypeModel.TeacherActivityCategoryEnum, String))
    Get
      Dim List = CoreFunctions.GetEnumList(Of TeacherActivityTypeModel.TeacherActivityCategoryEnum)()
      Return (From x In List Order By x.Value)
    End Get
  End Property

  ''' <summary>
  ''' Bridges the combo box to the integer TeacherActivityCategory. The getter finds the pair whose
  ''' key, cast to Integer, equals the stored value. When nothing matches (for example 0, or
  ''' Nothing, whose comparison yields Nothing and counts as false), FirstOrDefault returns a
  ''' default pair. The setter goes through the integer property, so change tracking and
  ''' notifications still apply.
  ''' </summary>
  Public Property SelectedTeacherActivityCategory As KeyValuePair(Of TeacherActivityTypeModel.TeacherActivityCategoryEnum, String)
    Get
      Return TeacherActivityCategoryEnums.Where(Function(x) CInt(x.Key) = TeacherActivityCategory).FirstOrDefault
    End Get
    Set(value As KeyValuePair(Of TeacherActivityTypeModel.TeacherActivityCategoryEnum, String))
      Me.TeacherActivityCategory = CInt(value.Key)
    End Set
  End Property

#End Region

#Region " Field: TeacherActivityCategory Property "

  ''' <summary>
  ''' A user-supplied format wins. Otherwise the codes 1 to 7 map to fixed English names (category 4
  ''' gives "Exam Activity"). Any other value, including 0 or Nothing, falls to Case Else and yields
  ''' an empty string. These names do not pass through XperiosLanguage, unlike the label.
  ''' </summary>
  Public ReadOnly Property TeacherActivityCategory_Formatted As String
    Get
      Dim UserFormat As String = ""
      If UserGetFormattedValue("TeacherActivityCategory", UserFormat) = True Then
        Return UserFormat
      End If

      Dim F_CVal As Nullable(Of Integer) = TeacherActivityCategory
      Select Case F_CVal
        Case 1 : Return "Tuition Activity"
        Case 2 : Return "Group Member Activity"
        Case 3 : Return "Audition Activity"
        Case 4 : Return "Exam Activity"
        Case 5 : Return "Purchased Activity"
        Case 6 : Return "Allowance Activity"
        Case 7 : Return "Event Activity"
        Case Else : Return ""
      End Select
    End Get
  End Property

  ''' <summary>
  ''' The getter returns 1 in design mode, the full model's value when loaded, the lookup model's
  ''' column when only that exists, and 0 when neither is present. The setter also raises a change
  ''' for TeacherActivityCategory_Formatted, because the formatted text is derived from this value.
  ''' </summary>
  <VSEditor("tblTeacherActivityType", "TeacherActivityCategory")>
  Public Property TeacherActivityCategory As Nullable(Of Integer)
    Get
      If IsDesignMode Then
        Return 1
      Else
        If Me.ItemModel IsNot Nothing Then
          Return Me.ItemModel.TeacherActivityCategory
        ElseIf Me.LKTeacherActivityTypeViewModel IsNot Nothing Then
          Return Me.LKTeacherActivityTypeViewModel.GetValue(Of Nullable(Of Integer))("TeacherActivityCategory")
        Else
          Return 0
        End If

      End If
    End Get
    Set(value As Nullable(Of Integer))
      ' Needed because value.Value below would throw on Nothing; a Nothing assignment is silently
      ' ignored instead.
      If value Is Nothing Then Exit Property
      If Me.ItemModel IsNot Nothing Then
        Dim OldValue As Nullable(Of Integer) = Me.ItemModel.TeacherActivityCategory
        If Me.ChangePropertyValue(Me.ItemModel.TeacherActivityCategory, value.Value, "TeacherActivityCategory") = True Then
          RaisePropertyChanged("TeacherActivityCategory")
          RaisePropertyChanged("TeacherActivityCategory_Formatted")
        End If
        ' Runs whether or not ChangePropertyValue reported a change, and receives the value
        ' captured before the write.
        PropertyModified(Of Nullable(Of Integer))("TeacherActivityCategory", OldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property TeacherActivityCategory_Label As String
    Get
      Dim UserDsc As String = ""
      ' A user-defined label description takes precedence over the language string.
      If UserGetLabelDsc("TeacherActivityCategory", UserDsc) = True Then
        Return UserDsc
      Else
        Return XperiosLanguage.GetLanguageString("TeacherActivityCategory", "Teacher Activity Category")
      End If
    End Get
  End Property

  ''' <summary>
  ''' User code decides first: Hide or Show is final. When unspecified, Browse mode hides the field
  ''' only for category 0; a Nothing category does not match Case 0 and so shows. Every other view
  ''' mode shows the field.
  ''' </summary>
  Public ReadOnly Property TeacherActivityCategory_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherActivityCategory")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Browse
              Select Case TeacherActivityCategory
                Case 0 : Return False
                Case Else : Return True
              End Select
            Case Else
              Return True
          End Select
      End Select
      ' Reached only if UserCodeCheckVisibility returns a value other than the three handled
      ' cases.
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Each category option has its own user-code visibility key and is shown unless user code says
  ''' otherwise. The following six properties repeat this pattern. Their key suffixes must match
  ''' what user code checks: the group option uses "GroupActivity", not "GroupMemberActivity".
  ''' </summary>
  Public ReadOnly Property TeacherActivityCategory_TuitionActivity_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherActivityCategory_TuitionActivity")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified : Return True
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property TeacherActivityCategory_GroupActivity_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherActivityCategory_GroupActivity")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified : Return True
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property TeacherActivityCategory_AuditionActivity_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherActivityCategory_AuditionActivity")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified : Return True
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property TeacherActivityCategory_ExamActivity_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherActivityCategory_ExamActivity")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified : Return True
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property TeacherActivityCategory_PurchasedActivity_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherActivityCategory_PurchasedActivity")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified : Return True
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property TeacherActivityCategory_AllowanceActivity_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherActivityCategory_AllowanceActivity")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified : Return True
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property TeacherActivityCategory_EventActivity_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherActivityCategory_EventActivity")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified : Return True
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property TeacherActivityCategory_ToolTip As String
    Get
      ' An empty user tooltip falls back to the language string. Because VB's string "=" treats
      ' Nothing as equal to "", a Nothing result also falls back.
      Dim TooltipStr As String = UserDefinedToolTip("TeacherActivityCategory")
      If TooltipStr = "" Then
        Return XperiosLanguage.GetLanguageString("TeacherActivityCategory_ToolTip", "Enter Teacher Activity Category")
      Else
        Return TooltipStr
      End If
    End Get
  End Property

#End Region

#Region " Field: TeacherActivityType Property "

  ''' <summary>
  ''' Holds the record's Guid key. The lookup fallback reads the lookup's "ID" column rather than a
  ''' column named TeacherActivityType. As a value type it needs no Nothing guard in the setter, and
  ''' it raises a change only for itself.
  ''' </summary>
  <VSEditor("tblTeacherActivityType", "TeacherActivityType")>
  Public Property TeacherActivityType As Guid
    Get
      If IsDesignMode Then
        Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If Me.ItemModel IsNot Nothing Then
          Return Me.ItemModel.TeacherActivityType
        ElseIf Me.LKTeacherActivityTypeViewModel IsNot Nothing Then
          Return Me.LKTeacherActivityTypeViewModel.GetValue(Of Guid)("ID")
        Else
          Return Nothing
        End If

      End If
    End Get
    Set(value As Guid)
      If Me.ItemModel IsNot Nothing Then
        Dim OldValue As Guid = Me.ItemModel.TeacherActivityType
        If Me.ChangePropertyValue(Me.ItemModel.TeacherActivityType, value, "TeacherActivityType") = True Then
          RaisePropertyChanged("TeacherActivityType")
        End If
        PropertyModified(Of Guid)("TeacherActivityType", OldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property TeacherActivityType_Label As String
    Get
      Dim UserDsc As String = ""
      If UserGetLabelDsc("TeacherActivityType", UserDsc) = True Then
        Return UserDsc
      Else
        Return XperiosLanguage.GetLanguageString("TeacherActivityType", "Teacher Activity Type")
      End If
    End Get
  End Property

  ''' <summary>
  ''' There is no mode-specific rule here: when user code does not decide, the field shows in every
  ''' ViewMode.
  ''' </summary>
  Public ReadOnly Property TeacherActivityType_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherActivityType")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property TeacherActivityType_ToolTip As String
    Get
      Dim TooltipStr As String = UserDefinedToolTip("TeacherActivityType")
      If TooltipStr = "" Then
        Return XperiosLanguage.GetLanguageString("TeacherActivityType_ToolTip", "Enter Teacher Activity Type")
      Else
        Return TooltipStr
      End If
    End Get
  End Property

#End Region

#Region " Field: TeacherActivityTypeDsc Property "

  ''' <summary>
  ''' The getter returns Nothing when neither the full nor the lookup model is loaded, so readers
  ''' such as DisplayName must tolerate Nothing.
  ''' </summary>
  <VSEditor("tblTeacherActivityType", "TeacherActivityTypeDsc", MaxLength:=100)>
  Public Property TeacherActivityTypeDsc As String
    Get
      If IsDesignMode Then
        Return "(TeacherActivityTypeDsc Value)"
      Else
        If Me.ItemModel IsNot Nothing Then
          Return Me.ItemModel.TeacherActivityTypeDsc
        ElseIf Me.LKTeacherActivityTypeViewModel IsNot Nothing Then
          Return Me.LKTeacherActivityTypeViewModel.GetValue(Of String)("TeacherActivityTypeDsc")
        Else
          Return Nothing
        End If

      End If
    End Get
    Set(value As String)
      ' Ignoring Nothing keeps the model's description from being cleared to Nothing through
      ' binding.
      If value Is Nothing Then Exit Property
      If Me.ItemModel IsNot Nothing Then
        Dim OldValue As String = Me.ItemModel.TeacherActivityTypeDsc
        If Me.ChangePropertyValue(Me.ItemModel.TeacherActivityTypeDsc, value, "TeacherActivityTypeDsc") = True Then
          RaisePropertyChanged("TeacherActivityTypeDsc")
        End If
        PropertyModified(Of String)("TeacherActivityTypeDsc", OldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property TeacherActivityTypeDsc_Label As String
    Get
      Dim UserDsc As String = ""
      If UserGetLabelDsc("TeacherActivityTypeDsc", UserDsc) = True Then
        Return UserDsc
      Else
        Return XperiosLanguage.GetLanguageString("TeacherActivityTypeDsc", "Teacher Activity Type")
      End If
    End Get
  End Property

  Public ReadOnly Property TeacherActivityTypeDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherActivityTypeDsc")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Browse
              ' In Browse mode an empty description hides the field; Nothing also counts as empty
              ' under VB string comparison.
              If TeacherActivityTypeDsc = "" Then Return False Else Return True
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property TeacherActivityTypeDsc_ToolTip As String
    Get
      Dim TooltipStr As String = UserDefinedToolTip("TeacherActivityTypeDsc")
      If TooltipStr = "" Then
        Return XperiosLanguage.GetLanguageString("TeacherActivityTypeDsc_ToolTip", "Enter Teacher Activity Type")
      Else
        Return TooltipStr
      End If
    End Get
  End Property

#End Region

  ''' <summary>
  ''' Resolution order: the user-defined abbreviation first, then the lookup model's abbreviation
  ''' when one exists, else an abbreviation derived from DisplayName.
  ''' </summary>
  Public ReadOnly Property AbbrvDsc As String
    Get
      If IsDesignMode Then
        Return "AB"
      Else
        Dim ExtractAbbrv As String = GetAbbrv()
        If ExtractAbbrv = "" Then
          If LKViewModel Is Nothing Then
            ExtractAbbrv = CoreFunctions.GetAbbreviation(DisplayName)
          Else
            ExtractAbbrv = LKViewModel.AbbrvDsc
          End If
        End If
        Return ExtractAbbrv
      End If
    End Get
  End Property

  ''' <summary>
  ''' Resolution order: the user-defined display name first. Without a lookup model, the description
  ''' is used, with Nothing treated as "". A newly added record with a blank description shows
  ''' "Adding New Record". When a lookup model exists, its DisplayName is used even if ItemModel is
  ''' also loaded.
  ''' </summary>
  Public Overrides ReadOnly Property DisplayName As String
    Get
      Dim DispName As String = GetDisplayName()
      If DispName = "" Then
        If LKViewModel Is Nothing Then
          DispName = If(Me.TeacherActivityTypeDsc Is Nothing, "", Me.TeacherActivityTypeDsc)
          If DispName = "" AndAlso Me.ItemModel IsNot Nothing AndAlso Me.ItemModel.IsAdded Then
            DispName = "Adding New Record"
          End If
        Else
          DispName = LKViewModel.DisplayName
        End If
      End If

      Return DispName
    End Get
  End Property

#End Region

  ''' <summary>
  ''' Exposes the base LKViewModel under its concrete type so the field getters can call GetValue on
  ''' it.
  ''' </summary>
  Public ReadOnly Property LKTeacherActivityTypeViewModel As LKTeacherActivityTypeViewModel
    Get
      Return LKViewModel
    End Get
  End Property

  ''' <summary>
  ''' Assigned by SetParentExtractViewModel.
  ''' </summary>
  Private Property ParentExtractViewModel As TeacherActivityTypeViewModel


#Region " Constructors "

  ''' <summary>
  ''' Performs no setup: no root or parent is set and InitialiseViewModel is not called, unlike the
  ''' other constructor.
  ''' </summary>
  Public Sub New()

  End Sub

  ''' <summary>
  ''' Root, parent and complexity flag are assigned before InitialiseViewModel so that
  ''' initialisation runs with them already in place.
  ''' </summary>
  Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ByVal ComplexViewModel As Boolean = True)
    SetRootViewModel(RootViewModel)
    Me.ParentViewModel = ParentViewModel
    Me.ComplexViewModel = ComplexViewModel
    InitialiseViewModel()
  End Sub

#End Region

#Region " Methods "

  ''' <summary>
  ''' No lookup-driven fields exist, so there is nothing to set and the result is always True.
  ''' </summary>
  Protected Overrides Function SetLookupValues() As Boolean
    Return True
  End Function

  Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
    ' CType throws InvalidCastException if the supplied view model is not a
    ' TeacherActivityTypeViewModel.
    Me.ParentExtractViewModel = CType(ParentExtractViewModel, TeacherActivityTypeViewModel)
  End Sub

  Protected Overrides Sub ClearDependencyLists()
  End Sub

  ''' <summary>
  ''' Routed through the TeacherActivityType setter, so the ID is change-tracked and only takes
  ''' effect once ItemModel is loaded.
  ''' </summary>
  Public Overrides Sub SetRecordID(ByVal ID As Guid)
    Me.TeacherActivityType = ID
  End Sub

  Public Overrides Async Function GetItemAsync(ByVal ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    ' The ID is stored first because the parameterless overload fetches by Me.ID.
    Me.ID = ID
    Dim SRC = Await GetItemAsync(IncludeDependantsMask)
    Return SRC
  End Function

  ''' <summary>
  ''' If UpdateRequiredAsync reports no update is needed, this returns a fresh ServerReplyContext
  ''' without touching the current model. Otherwise the steps run in order: load lookups, the
  ''' BeforeGetItem hook, fetch by ID, replace ItemModel, load linked tables, run AfterGetItemAsync.
  ''' Modified is cleared last, so changes made by those steps do not leave the record marked dirty.
  ''' </summary>
  Public Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    Me.IncludeDependantsMask = IncludeDependantsMask
    If Await Me.UpdateRequiredAsync = False Then
      Return New ServerReplyContext
    End If
    Me.LookupsLoaded = Await Me.LoadLookupsAsync()

    BeforeGetItem()

    Dim SMRC As ServerModelReplyContext(Of TeacherActivityTypeModel) = Await New TeacherActivityTypeProxy(Me.UseMaster, False).GetTeacherActivityTypeModelAsync(Me.ID)
    If SMRC.Success Then
      ' A successful call that returns no model becomes a failure with a not-found error. Callers
      ' therefore only see Success when ItemModel was actually replaced.
      If SMRC.Model Is Nothing Then
        SMRC.ResultInformation = ""
        SMRC.Success = False
        SMRC.ErrorContext = New ErrorContext($"TeacherActivityType with ID {Me.ID} not found", "", "")
      Else
        Me.ItemModel = SMRC.Model

        Await LoadLinkedTablesAsync()
        Await AfterGetItemAsync()
        Me.Modified = False

      End If
    End If

    Return SMRC.ToServerReplyContext
  End Function

  ''' <summary>
  ''' Fetches only when no lookup model exists yet; otherwise it returns an empty reply. On a failed
  ''' fetch LKViewModel stays Nothing, so a later call tries again. The Using block disposes the
  ''' proxy on every path, including the early return.
  ''' </summary>
  Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)
    If LKViewModel Is Nothing Then
      Using DbProxy As New TeacherActivityTypeProxy(Me.UseMaster, False)
        Dim SLKMRC As ServerLKModelReplyContext(Of LKTeacherActivityTypeModel) = Await DbProxy.TeacherActivityTypeLookupItemAsync(Me.ID)
        If SLKMRC.Success Then
          LKViewModel = New LKTeacherActivityTypeViewModel With {.LKTeacherActivityTypeModel = SLKMRC.Model}
          Await LoadLookupsAsync()
        End If
        Return SLKMRC
      End Using
    Else
      Return New ServerReplyContext
    End If

  End Function


  Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
    ' There are no linked tables; an already completed empty reply is returned.
    Return Await Task.FromResult(New ServerReplyContext)
  End Function

  ''' <summary>
  ''' Flow: before-process user code; if that succeeds and the model has pending changes, the
  ''' before-update hook, the proxy update, the after-update hook, then lookup sync. After-process
  ''' user code runs last and only while everything so far has succeeded.
  ''' </summary>
  Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
    Dim SRC As ServerReplyContext = Nothing

    SRC = Await BeforeUpdateProcessUserCodeAsync()

    If SRC.Success Then
      Dim DbProxy As New TeacherActivityTypeProxy(Me.UseMaster, False)
      ' An unchanged model skips the server entirely and goes straight to the after-process step.
      If Me.ItemModel.IsAddedOrModifiedOrDeleted Then
        SRC = Await BeforeUpdateUserCodeAsync()
        ' UpdateStages and UpdateProgress are each advanced by one around the server update.
        UpdateStages = UpdateStages + 1

        SRC = Await DbProxy.UpdateTeacherActivityTypeModelAsync(Me.ItemModel)
        UpdateProgress = UpdateProgress + 1

        If SRC.Success Then
          SRC = Await AfterUpdateUserCodeAsync()
          If SRC.Success Then
            Modified = False

            Dim LKVM As LKTeacherActivityTypeViewModelCollection = Nothing
            ' The lookup list is patched only when the console's current display container is
            ' showing a teacher activity type lookup collection. Otherwise LKVM stays Nothing and
            ' UpdateLKDataAsync only syncs.
            If TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKTeacherActivityTypeViewModelCollection Then
              LKVM = CType(XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection, LKTeacherActivityTypeViewModelCollection)
            End If

            Await UpdateLKDataAsync(DbProxy, LKVM)
            If LKVM IsNot Nothing Then
              LKVM.RefreshLookupList()
            End If

            RaisePropertyChanged("LKViewModel")
            ' Runs after UpdateLKDataAsync, which branches on the model's
            ' WasAdded/WasModified/WasDeleted state.
            Me.ItemModel.AcceptAllChanges()
          End If
        End If
      End If

      ' Also reached when nothing needed saving, provided the before-process step succeeded.
      If SRC.Success Then
        SRC = Await AfterUpdateProcessUserCodeAsync()
      End If

    End If

    Return SRC
  End Function

  Public Async Function UpdateLKDataAsync(TeacherActivityTypeProxy As TeacherActivityTypeProxy, LKTeacherActivityTypeViewModelCollection As LKTeacherActivityTypeViewModelCollection) As Task

    ' For an added or modified record: push a copy to the sync store, then, if a collection was
    ' given, fetch the fresh lookup row. An added row is appended and made current; a modified row
    ' has its model swapped on the entry with the same ID. For a deleted record: remove the entry
    ' from the collection first, then delete it from the sync store.
    If Me.ItemModel.WasAddedOrModified Then
      Dim LKActSrv As LKTeacherActivityTypeModel = Nothing

      ' The synced copy carries only four fields: key, description, category and Archive.
      Dim LKS As ServerReplyContext = Await TeacherActivityTypeProxy.UpdateTeacherActivityTypeToSyncAsync(True, New TeacherActivityTypeModel With {.TeacherActivityType = Me.TeacherActivityType, .TeacherActivityTypeDsc = Me.TeacherActivityTypeDsc, .TeacherActivityCategory = Me.TeacherActivityCategory, .Archive = Me.Archive})
      If LKTeacherActivityTypeViewModelCollection IsNot Nothing Then
        Dim SLKMRC As ServerLKModelReplyContext(Of LKTeacherActivityTypeModel) = Await TeacherActivityTypeProxy.TeacherActivityTypeLookupItemAsync(Me.TeacherActivityType)
        If SLKMRC.Success AndAlso SLKMRC.Model IsNot Nothing Then
          LKActSrv = SLKMRC.Model
        End If
      End If


      ' When no collection was passed or the lookup fetch failed or returned no model, LKActSrv
      ' stays Nothing and the collection is left untouched.
      If LKActSrv IsNot Nothing Then
        If Me.ItemModel.WasAdded Then
          If LKTeacherActivityTypeViewModelCollection IsNot Nothing AndAlso LKTeacherActivityTypeViewModelCollection.VMLK IsNot Nothing Then
            Dim NewLK As New LKTeacherActivityTypeViewModel With {.LKTeacherActivityTypeModel = LKActSrv}
            LKTeacherActivityTypeViewModelCollection.VMLK.Add(NewLK)
            Await LKTeacherActivityTypeViewModelCollection.SetCurrentLKViewModelAsync(NewLK)
          End If
        Else
          If LKTeacherActivityTypeViewModelCollection IsNot Nothing AndAlso LKTeacherActivityTypeViewModelCollection.VMLK IsNot Nothing Then
            ' Matched by ID; if the record is not in the collection, nothing is updated.
            Dim FoundVMLK As LKTeacherActivityTypeViewModel = (From VMLK In LKTeacherActivityTypeViewModelCollection.VMLK Where VMLK.ID = Me.TeacherActivityType).FirstOrDefault

            If FoundVMLK IsNot Nothing Then
              FoundVMLK.LKTeacherActivityTypeModel = LKActSrv
            End If
          End If
        End If

      End If
    ElseIf Me.ItemModel.WasDeleted Then
      Dim OldVMLK As LKTeacherActivityTypeViewModel = Nothing

      If LKTeacherActivityTypeViewModelCollection IsNot Nothing Then
        OldVMLK = (From VMLK In LKTeacherActivityTypeViewModelCollection.VMLK Where VMLK.ID = Me.TeacherActivityType).FirstOrDefault
        If OldVMLK IsNot Nothing Then
          Dim OldLK As LKTeacherActivityTypeModel = OldVMLK.LKTeacherActivityTypeModel
          LKTeacherActivityTypeViewModelCollection.VMLK.Remove(OldVMLK)
        End If
        ' After removal, an empty filtered list clears the current item; otherwise selection is
        ' reset with index -1.
        If (From VMLK In LKTeacherActivityTypeViewModelCollection.VMFilteredLK).Count = 0 Then
          Await LKTeacherActivityTypeViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
        Else
          Await LKTeacherActivityTypeViewModelCollection.SetSelectedAsync(-1)
        End If
      End If

      Dim LKS As ServerReplyContext = Await TeacherActivityTypeProxy.DeleteTeacherActivityTypeToSyncAsync(True, Me.TeacherActivityType)
    End If

  End Function

  ''' <summary>
  ''' Sync-only variant: it mirrors the add/modify and delete branches above but never touches a
  ''' lookup list.
  ''' </summary>
  Public Async Function UpdateLKDataAsync(TeacherActivityTypeProxy As TeacherActivityTypeProxy) As Task

    If Me.ItemModel.WasAddedOrModified Then
      Dim LKS As ServerReplyContext = Await TeacherActivityTypeProxy.UpdateTeacherActivityTypeToSyncAsync(True, New TeacherActivityTypeModel With {.TeacherActivityType = Me.TeacherActivityType, .TeacherActivityTypeDsc = Me.TeacherActivityTypeDsc, .TeacherActivityCategory = Me.TeacherActivityCategory, .Archive = Me.Archive})
    ElseIf Me.ItemModel.WasDeleted Then
      Dim LKS As ServerReplyContext = Await TeacherActivityTypeProxy.DeleteTeacherActivityTypeToSyncAsync(True, Me.TeacherActivityType)
    End If

  End Function

  Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
    ' No lookups are needed, so loading is marked complete at once and True is returned.
    LookupsLoaded = True
    Return Await Task.FromResult(True)
  End Function

#End Region

End Class
