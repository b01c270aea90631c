Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' Screen model for one report level. Each field reads from the loaded ItemModel first and falls
''' back to the lookup row, and a save keeps the shared lookup list in step with the server.
''' </summary>
Public Class ReportLevelViewModel
  Inherits RecordCardBaseViewModel(Of ReportLevelModel)

#Region "Defaults"

  Private _ParentExtractViewModel As ReportLevelViewModel

#End Region

#Region " Xperios Properties "

  ''' <summary>
  ''' The editor limits this field to 9 characters. The default "#FFFFFF" uses 7.
  ''' </summary>
  <VSEditor("tblReportLevel", "ColourHex", MaxLength:=9)>
  Public Property ColourHex() As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(ColourHex Value)"
      If ItemModel IsNot Nothing Then Return ItemModel.ColourHex
      ' With no ItemModel, the value comes from the lookup row. With neither, the result is
      ' Nothing.
      If LKReportLevelViewModel IsNot Nothing Then Return LKReportLevelViewModel.GetValue(Of String)("ColourHex")

      Return Nothing
    End Get
    Set(value As String)
      ' A Nothing value is ignored, so this field can never be cleared to Nothing through the
      ' setter. The same holds when no ItemModel is loaded.
      If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
        Dim OldValue = ItemModel.ColourHex

        If ChangePropertyValue(ItemModel.ColourHex, value, NameOf(ColourHex)) Then
          RaisePropertyChanged(NameOf(ColourHex))
        End If
        ' PropertyModified runs even when ChangePropertyValue reports no change.
        PropertyModified(NameOf(ColourHex), OldValue)
      End If
    End Set
  End Property
  ''' <summary>
  ''' Returns Label Description for ColourHex
  ''' </summary>
  ''' <value>Label Value (String)</value>
  ''' <returns></returns>
  ''' <remarks>The following conditions have been set for the return of this value<list type="bullet">
  '''    <item>Form: hexColourHex</item>
  ''' <item>Text: Label.LabelDsc LKSYSLanguageItem</item>
  ''' </list></remarks>
  Public ReadOnly Property ColourHex_Label() As String
    Get
      Dim ColourHex_LabelDsc = ""

      ' The language string with the shown default text is used only when UserGetLabelDsc returns
      ' False.
      If Not UserGetLabelDsc(NameOf(ColourHex), ColourHex_LabelDsc) Then
        ColourHex_LabelDsc = XperiosLanguage.GetLanguageString(NameOf(ColourHex), "Colour Hex")
      End If
      Return ColourHex_LabelDsc
    End Get
  End Property
  ''' <summary>
  ''' Returns Visibility for Component ColourHex
  ''' </summary>
  ''' <value>Visibility Value (Boolean)</value>
  ''' <returns></returns>
  ''' <remarks>The following conditions have been set for the return of this value<list type="bullet">
  '''    <item>Form: hexColourHex</item>
  ''' <item>Visibility Value: Required Field OR Text is not missing</item>
  ''' </list></remarks>
  Public ReadOnly Property ColourHex_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(ColourHex))
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        ' When user code gives no ruling, the field is hidden in view-only mode if it is empty or
        ' Nothing, and shown in every other mode.
        Case CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case rtViewMode.ViewOnly
              If ColourHex = "" Then
                Return False
              End If
              Return True
            Case Else
              Return True
          End Select
      End Select
      ' Any other visibility result hides the field.
      Return False

    End Get
  End Property
  ''' <summary>
  ''' Returns ToolTip for ColourHex
  ''' </summary>
  ''' <value>ToolTip Value (String)</value>
  ''' <returns></returns>
  ''' <remarks>The following conditions have been set for the return of this value<list type="bullet">
  '''   <item>User Defined ToolTip String OR LKSYSLanguageItem</item>
  ''' </list></remarks>
  Public ReadOnly Property ColourHex_ToolTip() As String
    Get
      Dim ColourHex_ToolTipDsc As String = UserDefinedToolTip(NameOf(ColourHex))
      ' A user tooltip that is Nothing also compares equal to "" here, so it falls back to the
      ' language string.
      If ColourHex_ToolTipDsc = "" Then
        ColourHex_ToolTipDsc = XperiosLanguage.GetLanguageString("ColourHex_ToolTip", "Enter Colour Hex")
      End If
      Return ColourHex_ToolTipDsc
    End Get
  End Property

#Disable Warning IDE1006 ' Naming Styles
  ''' <summary>
  ''' The editor limits this field to 30 characters.
  ''' </summary>
  <VSEditor("tblReportLevel", "LevelDsc", MaxLength:=30)>
  Public Property LevelDsc() As String
#Enable Warning IDE1006 ' Naming Styles
    Get
      If Bootstrapper.IsDesignMode Then Return "(LevelDsc Value)"
      If ItemModel IsNot Nothing Then Return ItemModel.LevelDsc
      If LKReportLevelViewModel IsNot Nothing Then Return LKReportLevelViewModel.GetValue(Of String)("LevelDsc")

      Return Nothing
    End Get
    Set(value As String)
      If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
        Dim OldValue = ItemModel.LevelDsc

        If ChangePropertyValue(ItemModel.LevelDsc, value, NameOf(LevelDsc)) Then
          RaisePropertyChanged(NameOf(LevelDsc))
        End If
        PropertyModified(NameOf(LevelDsc), OldValue)
      End If
    End Set
  End Property
  ''' <summary>
  ''' Returns Label Description for LevelDsc
  ''' </summary>
  ''' <value>Label Value (String)</value>
  ''' <returns></returns>
  ''' <remarks>The following conditions have been set for the return of this value<list type="bullet">
  '''    <item>Form: hexLevelDsc</item>
  ''' <item>Text: Label.LabelDsc LKSYSLanguageItem</item>
  ''' </list></remarks>
  Public ReadOnly Property LevelDsc_Label() As String
    Get
      Dim LevelDsc_LabelDsc = ""

      If Not UserGetLabelDsc(NameOf(LevelDsc), LevelDsc_LabelDsc) Then
        LevelDsc_LabelDsc = XperiosLanguage.GetLanguageString(NameOf(LevelDsc), "Level")
      End If
      Return LevelDsc_LabelDsc
    End Get
  End Property
  ''' <summary>
  ''' Returns Visibility for Component LevelDsc
  ''' </summary>
  ''' <value>Visibility Value (Boolean)</value>
  ''' <returns></returns>
  ''' <remarks>The following conditions have been set for the return of this value<list type="bullet">
  '''    <item>Form: hexLevelDsc</item>
  ''' <item>Visibility Value: Required Field OR Text is not missing</item>
  ''' </list></remarks>
  Public ReadOnly Property LevelDsc_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(LevelDsc))
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case rtViewMode.ViewOnly
              If LevelDsc = "" Then
                Return False
              End If
              Return True
            Case Else
              Return True
          End Select
      End Select
      Return False

    End Get
  End Property
  ''' <summary>
  ''' Returns ToolTip for LevelDsc
  ''' </summary>
  ''' <value>ToolTip Value (String)</value>
  ''' <returns></returns>
  ''' <remarks>The following conditions have been set for the return of this value<list type="bullet">
  '''   <item>User Defined ToolTip String OR LKSYSLanguageItem</item>
  ''' </list></remarks>
  Public ReadOnly Property LevelDsc_ToolTip() As String
    Get
      Dim LevelDsc_ToolTipDsc As String = UserDefinedToolTip(NameOf(LevelDsc))
      If LevelDsc_ToolTipDsc = "" Then
        LevelDsc_ToolTipDsc = XperiosLanguage.GetLanguageString("LevelDsc_ToolTip", "Enter Level")
      End If
      Return LevelDsc_ToolTipDsc
    End Get
  End Property

  <VSEditor("tblReportLevel", "NumericValue")>
  Public Property NumericValue() As Integer
    Get
      If Bootstrapper.IsDesignMode Then Return 1
      If ItemModel IsNot Nothing Then Return ItemModel.NumericValue
      If LKReportLevelViewModel IsNot Nothing Then Return LKReportLevelViewModel.GetValue(Of Integer)("NumericValue")

      Return 0
    End Get
    Set(value As Integer)
      ' Any integer is accepted, including 0 and negatives. The value is dropped only when no
      ' ItemModel is loaded.
      If ItemModel IsNot Nothing Then
        Dim OldValue = ItemModel.NumericValue

        If ChangePropertyValue(ItemModel.NumericValue, value, NameOf(NumericValue)) Then
          RaisePropertyChanged(NameOf(NumericValue))
        End If
        PropertyModified(NameOf(NumericValue), OldValue)
      End If
    End Set
  End Property
  ''' <summary>
  ''' Returns Label Description for NumericValue
  ''' </summary>
  ''' <value>Label Value (String)</value>
  ''' <returns></returns>
  ''' <remarks>The following conditions have been set for the return of this value<list type="bullet">
  '''    <item>Form: hexNumericValue</item>
  ''' <item>Text: Label.LabelDsc LKSYSLanguageItem</item>
  ''' </list></remarks>
  Public ReadOnly Property NumericValue_Label() As String
    Get
      Dim NumericValue_LabelDsc = ""

      If Not UserGetLabelDsc(NameOf(NumericValue), NumericValue_LabelDsc) Then
        NumericValue_LabelDsc = XperiosLanguage.GetLanguageString(NameOf(NumericValue), "Numeric Value")
      End If
      Return NumericValue_LabelDsc
    End Get
  End Property
  ''' <summary>
  ''' Returns Visibility for Component NumericValue
  ''' </summary>
  ''' <value>Visibility Value (Boolean)</value>
  ''' <returns></returns>
  ''' <remarks>The following conditions have been set for the return of this value<list type="bullet">
  '''    <item>Form: hexNumericValue</item>
  ''' <item>Visibility Value: Required Field OR Text is not missing</item>
  ''' </list></remarks>
  Public ReadOnly Property NumericValue_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(NumericValue))
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case rtViewMode.ViewOnly
              ' In view-only mode a value of 0 counts as missing, so the field is hidden.
              If NumericValue = 0 Then
                Return False
              End If
              Return True
            Case Else
              Return True
          End Select
      End Select
      Return False

    End Get
  End Property
  ''' <summary>
  ''' Returns ToolTip for NumericValue
  ''' </summary>
  ''' <value>ToolTip Value (String)</value>
  ''' <returns></returns>
  ''' <remarks>The following conditions have been set for the return of this value<list type="bullet">
  '''   <item>User Defined ToolTip String OR LKSYSLanguageItem</item>
  ''' </list></remarks>
  Public ReadOnly Property NumericValue_ToolTip() As String
    Get
      Dim NumericValue_ToolTipDsc As String = UserDefinedToolTip(NameOf(NumericValue))
      If NumericValue_ToolTipDsc = "" Then
        NumericValue_ToolTipDsc = XperiosLanguage.GetLanguageString("NumericValue_ToolTip", "Enter Numeric Value")
      End If
      Return NumericValue_ToolTipDsc
    End Get
  End Property

  <VSEditor("tblReportLevel", "Position")>
  Public Property Position() As Integer
    Get
      If Bootstrapper.IsDesignMode Then Return 1
      If ItemModel IsNot Nothing Then Return ItemModel.Position
      If LKReportLevelViewModel IsNot Nothing Then Return LKReportLevelViewModel.GetValue(Of Integer)("Position")

      Return 0
    End Get
    Set(value As Integer)
      If ItemModel IsNot Nothing Then
        Dim OldValue = ItemModel.Position

        If ChangePropertyValue(ItemModel.Position, value, NameOf(Position)) Then
          RaisePropertyChanged(NameOf(Position))
        End If
        PropertyModified(NameOf(Position), OldValue)
      End If
    End Set
  End Property
  ''' <summary>
  ''' Returns Label Description for Position
  ''' </summary>
  ''' <value>Label Value (String)</value>
  ''' <returns></returns>
  ''' <remarks>The following conditions have been set for the return of this value<list type="bullet">
  '''    <item>Form: hexPosition</item>
  ''' <item>Text: Label.LabelDsc LKSYSLanguageItem</item>
  ''' </list></remarks>
  Public ReadOnly Property Position_Label() As String
    Get
      Dim Position_LabelDsc = ""

      If Not UserGetLabelDsc(NameOf(Position), Position_LabelDsc) Then
        Position_LabelDsc = XperiosLanguage.GetLanguageString(NameOf(Position), "Position")
      End If
      Return Position_LabelDsc
    End Get
  End Property
  ''' <summary>
  ''' Returns Visibility for Component Position
  ''' </summary>
  ''' <value>Visibility Value (Boolean)</value>
  ''' <returns></returns>
  ''' <remarks>The following conditions have been set for the return of this value<list type="bullet">
  '''    <item>Form: hexPosition</item>
  ''' <item>Visibility Value: Required Field OR Text is not missing</item>
  ''' </list></remarks>
  Public ReadOnly Property Position_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Position))
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case rtViewMode.ViewOnly
              If Position = 0 Then
                Return False
              End If
              Return True
            Case Else
              Return True
          End Select
      End Select
      Return False

    End Get
  End Property
  ''' <summary>
  ''' Returns ToolTip for Position
  ''' </summary>
  ''' <value>ToolTip Value (String)</value>
  ''' <returns></returns>
  ''' <remarks>The following conditions have been set for the return of this value<list type="bullet">
  '''   <item>User Defined ToolTip String OR LKSYSLanguageItem</item>
  ''' </list></remarks>
  Public ReadOnly Property Position_ToolTip() As String
    Get
      Dim Position_ToolTipDsc As String = UserDefinedToolTip(NameOf(Position))
      If Position_ToolTipDsc = "" Then
        Position_ToolTipDsc = XperiosLanguage.GetLanguageString("Position_ToolTip", "Enter Position")
      End If
      Return Position_ToolTipDsc
    End Get
  End Property

  <VSEditor("tblReportLevel", "ReportLevel")>
  Public Property ReportLevel() As Guid
    Get
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If ItemModel IsNot Nothing Then Return ItemModel.ReportLevel
      ' The lookup row keeps this key under "ID", not "ReportLevel".
      If LKReportLevelViewModel IsNot Nothing Then Return LKReportLevelViewModel.GetValue(Of Guid)("ID")

      ' Nothing in a Guid property yields Guid.Empty.
      Return Nothing
    End Get
    Set(value As Guid)
      If ItemModel IsNot Nothing Then
        Dim OldValue = ItemModel.ReportLevel

        If ChangePropertyValue(ItemModel.ReportLevel, value, NameOf(ReportLevel)) Then
          RaisePropertyChanged(NameOf(ReportLevel))
        End If
        PropertyModified(NameOf(ReportLevel), OldValue)
      End If
    End Set
  End Property
  ''' <summary>
  ''' Returns Label Description for ReportLevel
  ''' </summary>
  ''' <value>Label Value (String)</value>
  ''' <returns></returns>
  ''' <remarks>The following conditions have been set for the return of this value<list type="bullet">
  '''    <item>Form: hexReportLevel</item>
  ''' <item>Text: Label.LabelDsc LKSYSLanguageItem</item>
  ''' </list></remarks>
  Public ReadOnly Property ReportLevel_Label() As String
    Get
      Dim ReportLevel_LabelDsc = ""

      If Not UserGetLabelDsc(NameOf(ReportLevel), ReportLevel_LabelDsc) Then
        ReportLevel_LabelDsc = XperiosLanguage.GetLanguageString(NameOf(ReportLevel), "Report Level")
      End If
      Return ReportLevel_LabelDsc
    End Get
  End Property
  ''' <summary>
  ''' Returns Visibility for Component ReportLevel
  ''' </summary>
  ''' <value>Visibility Value (Boolean)</value>
  ''' <returns></returns>
  ''' <remarks>The following conditions have been set for the return of this value<list type="bullet">
  '''    <item>Form: hexReportLevel</item>
  ''' <item>Visibility Value: Required Field OR Text is not missing</item>
  ''' </list></remarks>
  Public ReadOnly Property ReportLevel_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(ReportLevel))
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          ' The key field is shown in every mode, even when it is Guid.Empty.
          Select Case ViewMode
            Case rtViewMode.ViewOnly
            Case Else
          End Select
          Return True
      End Select
      Return False

    End Get
  End Property
  ''' <summary>
  ''' Returns ToolTip for ReportLevel
  ''' </summary>
  ''' <value>ToolTip Value (String)</value>
  ''' <returns></returns>
  ''' <remarks>The following conditions have been set for the return of this value<list type="bullet">
  '''   <item>User Defined ToolTip String OR LKSYSLanguageItem</item>
  ''' </list></remarks>
  Public ReadOnly Property ReportLevel_ToolTip() As String
    Get
      Dim ReportLevel_ToolTipDsc As String = UserDefinedToolTip(NameOf(ReportLevel))
      If ReportLevel_ToolTipDsc = "" Then
        ReportLevel_ToolTipDsc = XperiosLanguage.GetLanguageString("ReportLevel_ToolTip", "Enter Report Level")
      End If
      Return ReportLevel_ToolTipDsc
    End Get
  End Property

#End Region

#Region "View Only"
  ''' <summary>
  ''' The order is GetAbbrv, then the lookup row, then an abbreviation built from DisplayName.
  ''' </summary>
  Public ReadOnly Property AbbrvDsc As String
    Get
      If Bootstrapper.IsDesignMode Then Return "AB"

      Dim FinalResult As String = GetAbbrv()
      If FinalResult = "" Then
        If LKViewModel Is Nothing Then
          FinalResult = Core.CoreFunctions.GetAbbreviation(DisplayName)
        Else
          FinalResult = LKViewModel.AbbrvDsc
        End If
      End If
      Return FinalResult
    End Get


  End Property

  ''' <summary>
  ''' The order is GetDisplayName, then the lookup row, then LevelDsc. An added record with no name
  ''' shows "Adding New Record". Any other case gives "".
  ''' </summary>
  Public Overrides ReadOnly Property DisplayName As String
    Get
      Dim FinalResult As String = GetDisplayName()

      If FinalResult = "" Then
        If LKViewModel Is Nothing Then
          FinalResult = If(LevelDsc, "")

          If FinalResult = "" Then
            If ItemModel IsNot Nothing Then
              If ItemModel.IsAdded Then
                FinalResult = "Adding New Record"
              End If
            End If
          End If
        Else
          FinalResult = LKViewModel.DisplayName
        End If
      End If
      Return FinalResult
    End Get
  End Property

  Public ReadOnly Property LKReportLevelViewModel() As LKReportLevelViewModel
    Get
      ' CType fails when LKViewModel holds a different type. A Nothing value gives Nothing.
      Return CType(LKViewModel, LKReportLevelViewModel)
    End Get
  End Property

  Private Property ParentExtractViewModel As ReportLevelViewModel
    Get
      Return _ParentExtractViewModel
    End Get
    Set(value As ReportLevelViewModel)
      _ParentExtractViewModel = value

    End Set
  End Property

#End Region

#Region "Construction / Setup"
  ''' <summary>
  ''' This constructor skips InitialiseViewModel.
  ''' </summary>
  Public Sub New()
  End Sub

  ''' <summary>
  ''' Root, parent and the complex flag must be set before InitialiseViewModel runs.
  ''' </summary>
  Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional ComplexViewModel As Boolean = True)
    SetRootViewModel(RootViewModel)
    Me.ParentViewModel = ParentViewModel
    Me.ComplexViewModel = ComplexViewModel
    InitialiseViewModel()
  End Sub

  Protected Overrides Function SetLookupValues() As Boolean
    ' There are no lookup values to copy, so this always succeeds.
    Return True
  End Function

  ''' <summary>
  ''' Required Method used So Linked Lists can be refreshed against ParentExtract Changes
  ''' </summary>
  Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
    ' The interface value is narrowed to ReportLevelViewModel, so callers must pass one of those
    ' or Nothing.
    Me.ParentExtractViewModel = ParentExtractViewModel
  End Sub

  Protected Overrides Sub ClearDependencyLists()

  End Sub

#End Region

  Public Overrides Sub SetRecordID(ID As Guid)
    ' The ID goes through the ReportLevel setter, so it is stored only when an ItemModel is loaded
    ' and it marks the key as modified.
    ReportLevel = ID
  End Sub

  Public ReadOnly Property HexOpacity As Decimal
    Get
      ' An archived level is drawn at half opacity, for example 0.5, against 1 for an active
      ' level.
      Return If(Archive, 0.5, 1)
    End Get
  End Property

  Public Overrides Sub PropertyModified(Of P)(PropertyName As String, OldValue As P, Optional SetModified As Boolean = True)
    ' HexOpacity depends on Archive, so bindings to it are refreshed whenever Archive changes.
    If PropertyName = "Archive" Then
      RaisePropertyChanged(NameOf(HexOpacity))
    End If
    ' The base call must stay, or modified tracking stops for every field.
    MyBase.PropertyModified(PropertyName, OldValue, SetModified)
  End Sub

#Region "Default Values"
  Public Overrides Async Function SetDefaultsAsync() As Task(Of Boolean)
    ' White is set before the base defaults run. The setter drops it when no ItemModel is loaded.
    Me.ColourHex = "#FFFFFF"

    Return Await MyBase.SetDefaultsAsync()

  End Function

#End Region

#Region "Loading"
  Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    ' The ID is stored first because the other overload loads by Me.ID.
    Me.ID = ID
    Return Await GetItemAsync(IncludeDependantsMask)
  End Function

  Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    Dim GetItemServerModelReply As ServerModelReplyContext(Of ReportLevelModel)

    Me.IncludeDependantsMask = IncludeDependantsMask
    '     <TABLEVIEWMODELGETITEM>

    If Await UpdateRequiredAsync() = False Then 'Already Reading or Writing Do Not Continue
      ' A reader or writer is already busy, so a fresh reply is returned and nothing is loaded.
      Return New ServerReplyContext
    End If

    ' Lookups are loaded before BeforeGetItem, so that hook can rely on them.
    LookupsLoaded = Await LoadLookupsAsync()
    BeforeGetItem()

    Using ReportLevelProxy As New DataProxy.ReportLevelProxy(UseMaster, False)
      GetItemServerModelReply = Await ReportLevelProxy.GetReportLevelModelAsync(Me.ID)
      With GetItemServerModelReply
        If .Success Then
          ' The call can succeed but find no row. That case is turned into a failure with a
          ' not-found error.
          If .Model Is Nothing Then
            .ResultInformation = ""
            .Success = False
            .ErrorContext = New ErrorContext($"ReportLevel with ID {ID} not found", "", "")
            Return .ToServerReplyContext
          Else
            ItemModel = .Model
            Await LoadLinkedTablesAsync()
            Await AfterGetItemAsync()
            ' Modified is cleared last, so values set while loading and in AfterGetItemAsync do
            ' not count as user edits.
            Modified = Nothing
          End If
        End If
      End With

      ' A failed reply leaves ItemModel as it was and is passed back unchanged.
      Return GetItemServerModelReply.ToServerReplyContext
    End Using

  End Function

  Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)
    ' An existing lookup row is kept, and the proxy is not called again.
    If LKViewModel IsNot Nothing Then
      Return New ServerReplyContext
    End If

    Using ReportLevelProxy As New DataProxy.ReportLevelProxy(UseMaster, False)
      '<LOADEXTRACTLOOKUPITEM>
      Dim GetLookupServerModelReply As ServerLKModelReplyContext(Of LKReportLevelModel) = Await ReportLevelProxy.ReportLevelLookupItemAsync(ID)
      With GetLookupServerModelReply
        If .Success Then
          LKViewModel = New LKReportLevelViewModel With {.LKReportLevelModel = GetLookupServerModelReply.Model}

          Await LoadLookupsAsync()
          '</LOADEXTRACTLOOKUPITEM>
        End If
        Return GetLookupServerModelReply
      End With
    End Using
  End Function
#End Region

#Region "Archive Related"

#End Region

#Region "Saving"
  ''' <summary>
  ''' There are no linked tables, so this returns an empty reply at once.
  ''' </summary>
  Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
    '<LOADLINKEDTABLES>

    '</LOADLINKEDTABLES>
    Return Await Task.FromResult(New ServerReplyContext)
  End Function

  ''' <summary>
  ''' Standard Save Process
  ''' </summary>
  ''' <returns></returns>
  Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
    Dim ServerReply As ServerReplyContext

    '<PREUPDATEUSERCODE>
    ServerReply = Await BeforeUpdateProcessUserCodeAsync()

    '</PREUPDATEUSERCODE>
    If ServerReply.Success Then
      Using ReportLevelProxy = New DataProxy.ReportLevelProxy(UseMaster, False)

        ' An unchanged record skips the server update, but AfterUpdateProcessUserCodeAsync still
        ' runs.
        If ItemModel.IsAddedOrModifiedOrDeleted Then
          ServerReply = Await BeforeUpdateUserCodeAsync()
          UpdateStages += 1

          ServerReply = Await ReportLevelProxy.UpdateReportLevelModelAsync(ItemModel)
          UpdateProgress += 1

          If ServerReply.Success Then
            '         <AFTERLKUPDATE>
            '</AFTERLKUPDATE>
            ServerReply = Await AfterUpdateUserCodeAsync() '            Update Timestamps
            If ServerReply.Success Then
              ' Modified is cleared only after both the server update and AfterUpdateUserCodeAsync
              ' succeed.
              Modified = Nothing

              Dim VM As LKReportLevelViewModelCollection = Nothing
              ' The collection is used only when the open display container holds report level
              ' lookups. Otherwise VM stays Nothing and only the sync runs.
              If TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKReportLevelViewModelCollection Then
                VM = CType(XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection, LKReportLevelViewModelCollection)
              End If

              ' This runs before AcceptAllChanges, while ItemModel still holds the change state it
              ' was saved with. UpdateLKDataAsync branches on that state.
              Await UpdateLKDataAsync(ReportLevelProxy, VM)

              If VM IsNot Nothing Then
                VM.RefreshLookupList()
              End If
              RaisePropertyChanged(NameOf(LKViewModel))

              ItemModel.AcceptAllChanges()
            End If
          End If
        End If

        If ServerReply.Success Then
          ServerReply = Await AfterUpdateProcessUserCodeAsync()

        End If

      End Using

    End If
    Return ServerReply
  End Function

  Public Async Function UpdateLKDataAsync(ReportLevelProxy As DataProxy.ReportLevelProxy, LKReportLevelViewModelCollection As LKReportLevelViewModelCollection) As Task
    If ItemModel.WasAddedOrModified Then
      ' The sync copy is built from this model's own properties, so it carries the current values
      ' and not a reference to ItemModel.
      Dim item As New ReportLevelModel With {
              .ReportLevel = ReportLevel,
              .LevelDsc = LevelDsc,
              .Position = Position,
              .NumericValue = NumericValue,
              .ColourHex = ColourHex
      }

      ' Archive is set after the initialiser, so the copy holds the same archive state as this
      ' record.
      item.Archive = Archive

      Await ReportLevelProxy.UpdateReportLevelToSyncAsync(True, item)

      If LKReportLevelViewModelCollection IsNot Nothing Then
        ' The lookup row is fetched again after the sync, so the list holds the server's version
        ' and not the local values.
        Dim RLServerReply = Await ReportLevelProxy.ReportLevelLookupItemAsync(ReportLevel)

        If RLServerReply.Success Then
          If RLServerReply.Model IsNot Nothing Then
            Dim RLModel As LKReportLevelModel = RLServerReply.Model

            ' A new record is appended to the list and made current. This happens only when the
            ' list already exists.
            If ItemModel.WasAdded Then
              If LKReportLevelViewModelCollection.VMLK IsNot Nothing Then
                Dim NewVMLK As New LKReportLevelViewModel With {.LKReportLevelModel = RLModel}
                LKReportLevelViewModelCollection.VMLK.Add(NewVMLK)
                Await LKReportLevelViewModelCollection.SetCurrentLKViewModelAsync(NewVMLK)
              End If
            Else
              If LKReportLevelViewModelCollection IsNot Nothing Then
                If LKReportLevelViewModelCollection.VMLK IsNot Nothing Then
                  ' An edited record is matched on the ReportLevel key. When no row matches, the
                  ' list is left unchanged.
                  Dim ReportLevelVM As LKReportLevelViewModel = LKReportLevelViewModelCollection.VMLK.Where(Function(FirstLKVM) FirstLKVM.ID = ReportLevel).FirstOrDefault
                  If ReportLevelVM IsNot Nothing Then
                    ReportLevelVM.LKReportLevelModel = RLModel
                  End If
                End If
              End If
            End If

          End If

        End If

      End If

    ElseIf ItemModel.WasDeleted Then

      Dim VMLK As LKReportLevelViewModel = Nothing

      ' On delete the row leaves the list before the sync delete is sent. When the filtered list
      ' is then empty, the current item is cleared; otherwise the selection is reset to -1.
      If LKReportLevelViewModelCollection IsNot Nothing Then
        VMLK = LKReportLevelViewModelCollection.VMLK.Where(Function(FirstLKVM) FirstLKVM.ID = ReportLevel).FirstOrDefault
        Dim ReportLevelList = VMLK.LKReportLevelModel 'ReportLevel List
        LKReportLevelViewModelCollection.VMLK.Remove(VMLK)

        If LKReportLevelViewModelCollection.VMFilteredLK.Count = 0 Then
          Await LKReportLevelViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
        Else
          Await LKReportLevelViewModelCollection.SetSelectedAsync(-1)
        End If
      End If

      Await ReportLevelProxy.DeleteReportLevelToSyncAsync(True, ReportLevel)
    End If

  End Function

  ''' <summary>
  ''' This overload only syncs the record. It never touches a lookup list.
  ''' </summary>
  Public Async Function UpdateLKDataAsync(ReportLevelProxy As DataProxy.ReportLevelProxy) As Task
    If ItemModel.WasAddedOrModified Then
      Dim item As New ReportLevelModel With {
              .ReportLevel = ReportLevel,
              .LevelDsc = LevelDsc,
              .Position = Position,
              .NumericValue = NumericValue,
              .ColourHex = ColourHex
      }

      item.Archive = Archive

      Await ReportLevelProxy.UpdateReportLevelToSyncAsync(True, item)

    ElseIf ItemModel.WasDeleted Then

      Await ReportLevelProxy.DeleteReportLevelToSyncAsync(True, ReportLevel)
    End If

  End Function
#End Region

#Region "Set Defaults / Mandatory Field Processing"

  ''' <summary> Before Save checking and setting any defaults etc.          </summary>
  Public Overrides Async Function OKToSaveAsync() As Task(Of ServerReplyContext)
    Dim ServerReply As ServerReplyContext

    ' Nothing also compares equal to "" here, so a missing colour blocks the save too. When this
    ' check fails, the base checks never run.
    If ColourHex = "" Then
      ServerReply = New ServerReplyContext
      ServerReply.SetError(XperiosLanguage.GetLanguageString("ColourHexError", "Colour Hex Error"),
                           XperiosLanguage.GetLanguageString("ColourHexMessage", "Colour Hex cannot be nothing"), "")
      Return ServerReply
    End If

    ServerReply = Await MyBase.OKToSaveAsync()
    Return ServerReply
  End Function

  Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
    ' There are no lookups to load, so this always reports success.
    LookupsLoaded = True
    Return Await Task.FromResult(True)
  End Function
#End Region

End Class
