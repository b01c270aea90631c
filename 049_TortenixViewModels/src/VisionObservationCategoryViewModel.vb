' Exposes one observation-category record to data binding: each field reads from ItemModel, or
' from the lookup view model when no ItemModel is loaded, and writes through change tracking. Each
' field also has label, visibility and tooltip properties that honour user overrides before
' falling back to defaults. The parent section is a foreign key resolved against
' VisionObservationSectionLK, which LoadLookups fills; GetItem, GetLookupItem and SetLookupValues
' depend on that list being loaded first. GetItem loads lookups, fetches the model through the
' proxy and refreshes every binding. Save runs user hooks, sends the model, then UpdateLKData
' pushes a sync copy and patches the console's lookup list.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.Models

''' <summary>
''' Members used here but not declared in this class, such as ItemModel, LKViewModel,
''' ChangePropertyValue, PropertyModified, the User* hooks, ViewMode and Modified, are reached
''' through the generic record-card base this class inherits.
''' </summary>
Public Class VisionObservationCategoryViewModel
  Inherits RecordCardBaseViewModel(Of VisionObservationCategoryModel)

#Region "Property Bindings"

#Region "Record Class Bindings"

      ''' <summary>
      ''' Record key. The attribute carries the table name "tblVisionObservationCategory" and the
      ''' column name. The getter prefers the loaded ItemModel and falls back to the lookup row. The
      ''' setter dereferences ItemModel without a check, so a model must be loaded before anything
      ''' assigns this value.
      ''' </summary>
      <VSEditor("tblVisionObservationCategory", "VisionObservationCategory")>
      Public Property VisionObservationCategory As Guid
          Get

              ' The design-time check returns before ItemModel or the lookup view model is
              ' touched, so the designer never needs a loaded record.
              If (Bootstrapper.isDesignMode = True) Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

              If Not ItemModel Is Nothing Then
                  Return ItemModel.VisionObservationCategory
              ElseIf Not Me.LKVisionObservationCategoryViewModel Is Nothing Then
                  ' The lookup row stores the key under the column name "ID", not under the
                  ' property name, so the fallback reads "ID".
                  Return Me.LKVisionObservationCategoryViewModel.GetValue(Of Guid)("ID")
              Else
                  ' With neither a model nor a lookup row, the getter returns the default value of
                  ' Guid instead of throwing.
                  Return CType(Nothing, Guid)
              End If
          End Get
          Set(value As Guid)
              ' The old value is captured before the change so PropertyModified receives the value
              ' the field held before this assignment.
              Dim oldValue As Guid = ItemModel.VisionObservationCategory
              If ChangePropertyValue(ItemModel.VisionObservationCategory, value, "VisionObservationCategory") Then RaisePropertyChanged("VisionObservationCategory")
              ' PropertyModified runs whether or not ChangePropertyValue reported a change, so
              ' assigning the same value still reports the old value to the base.
              PropertyModified(Of Guid)("VisionObservationCategory", oldValue, True)
          End Set
      End Property

      Public ReadOnly Property VisionObservationCategory_Label() As String
          Get
              ' UserGetLabelDsc fills label through its second argument and returns True when a
              ' user label exists. Otherwise GetTextString is asked for the text under this key,
              ' with the English caption as the second argument.
              Dim label As String = ""
              If UserGetLabelDsc("VisionObservationCategory", label) <> True Then label = GetTextString("VisionObservationCategory", "Vision Observation Category")
              Return label
          End Get
      End Property

      Public ReadOnly Property VisionObservationCategory_Visible() As Boolean
          Get
              ' User overrides win: Hide gives False and Show gives True. Default defers to the
              ' current view mode, and any other enum value hides the field. For this key field,
              ' both view-mode branches show it.
              Select Case UserCodeCheckVisibility("VisionObservationCategory")
                  Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.Show
                      Return True
                  Case TortenixCoreEnums.CheckVisibilityEnum.Default
                      Select Case ViewMode()
                          Case TortenixCoreEnums.ViewModeEnum.Normal
                              Return True
                          Case Else
                              Return True
                      End Select
                  Case Else
                      Return False
              End Select
          End Get
      End Property

      Public ReadOnly Property VisionObservationCategory_ToolTip() As String
          Get
              ' VB's string "=" treats Nothing as equal to "", so if UserDefinedToolTip returns
              ' Nothing or "", the generic "Enter VisionObservationCategory" prompt is used.
              Dim ToolTip As String = UserDefinedToolTip("VisionObservationCategory")
              If ToolTip = "" Then ToolTip = "Enter VisionObservationCategory"
              Return ToolTip
          End Get
      End Property

      ''' <summary>
      ''' Description text. The attribute limits it to 100 characters. Like the key, it falls back
      ''' to the lookup row's column of the same name when ItemModel is Nothing.
      ''' </summary>
      <VSEditor("tblVisionObservationCategory", "VisionObservationCategoryDsc", MaxLength:=100)>
      Public Property VisionObservationCategoryDsc As String
          Get

              If (Bootstrapper.isDesignMode = True) Then Return "(VisionObservationCategoryDsc Value)"

              If Not ItemModel Is Nothing Then
                  Return ItemModel.VisionObservationCategoryDsc
              ElseIf Not Me.LKVisionObservationCategoryViewModel Is Nothing Then
                  Return Me.LKVisionObservationCategoryViewModel.GetValue(Of String)("VisionObservationCategoryDsc")
              Else
                  Return Nothing
              End If
          End Get
          Set(value As String)
              ' A Nothing coming from the binding is ignored, so the stored description is never
              ' cleared to null here, and no PropertyModified call is made in that case.
              If Not value Is Nothing Then
                  Dim oldValue As String = ItemModel.VisionObservationCategoryDsc
                  If ChangePropertyValue(ItemModel.VisionObservationCategoryDsc, value, "VisionObservationCategoryDsc") Then RaisePropertyChanged("VisionObservationCategoryDsc")
                  PropertyModified(Of String)("VisionObservationCategoryDsc", oldValue, True)
              End If
          End Set
      End Property

      Public ReadOnly Property VisionObservationCategoryDsc_Label() As String
          Get
              Dim label As String = ""
              ' The label key and the fallback caption match those of the key field, so both
              ' fields show the same default caption.
              If UserGetLabelDsc("VisionObservationCategoryDsc", label) <> True Then label = GetTextString("VisionObservationCategoryDsc", "Vision Observation Category")
              Return label
          End Get
      End Property

      Public ReadOnly Property VisionObservationCategoryDsc_Visible() As Boolean
          Get
              Select Case UserCodeCheckVisibility("VisionObservationCategoryDsc")
                  Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.Show
                      Return True
                  Case TortenixCoreEnums.CheckVisibilityEnum.Default
                      Select Case ViewMode()
                          Case TortenixCoreEnums.ViewModeEnum.Normal
                              ' In Normal view an empty description hides the field. Because "="
                              ' treats Nothing as "", a null description also hides it. Every
                              ' other view mode shows the field so the value can be entered.
                              If VisionObservationCategoryDsc = "" Then Return False Else Return True
                          Case Else
                              Return True
                      End Select
                  Case Else
                      Return False
              End Select
          End Get
      End Property

      Public ReadOnly Property VisionObservationCategoryDsc_ToolTip() As String
          Get
              Dim ToolTip As String = UserDefinedToolTip("VisionObservationCategoryDsc")
              If ToolTip = "" Then ToolTip = "Enter VisionObservationCategoryDsc"
              Return ToolTip
          End Get
      End Property

      ''' <summary>
      ''' Numeric ordinal stored as a Byte, so it is limited to 0 through 255. It reads and writes
      ''' the same way as the key field, including the requirement that ItemModel is set before
      ''' assignment.
      ''' </summary>
      <VSEditor("tblVisionObservationCategory", "VisionObservationCategoryNo")>
      Public Property VisionObservationCategoryNo As Byte
          Get

              ' The designer gets the value 1 without touching any model.
              If (Bootstrapper.isDesignMode = True) Then Return 1

              If Not ItemModel Is Nothing Then
                  Return ItemModel.VisionObservationCategoryNo
              ElseIf Not Me.LKVisionObservationCategoryViewModel Is Nothing Then
                  Return Me.LKVisionObservationCategoryViewModel.GetValue(Of Byte)("VisionObservationCategoryNo")
              Else
                  ' CType(Nothing, Byte) yields 0 when neither a model nor a lookup row is
                  ' available.
                  Return CType(Nothing, Byte)
              End If
          End Get
          Set(value As Byte)
              ' The prior value is taken before the change so PropertyModified can report it, as
              ' in the other setters.
              Dim oldValue As Byte = ItemModel.VisionObservationCategoryNo
              If ChangePropertyValue(ItemModel.VisionObservationCategoryNo, value, "VisionObservationCategoryNo") Then RaisePropertyChanged("VisionObservationCategoryNo")
              PropertyModified(Of Byte)("VisionObservationCategoryNo", oldValue, True)
          End Set
      End Property

      Public ReadOnly Property VisionObservationCategoryNo_Label() As String
          Get
              Dim label As String = ""
              ' Label lookup uses the key "VisionObservationCategoryNo", with "Vision Observation
              ' Category No" passed as the caption.
              If UserGetLabelDsc("VisionObservationCategoryNo", label) <> True Then label = GetTextString("VisionObservationCategoryNo", "Vision Observation Category No")
              Return label
          End Get
      End Property

      Public ReadOnly Property VisionObservationCategoryNo_Visible() As Boolean
          Get
              ' Same decision table as the key field: the user override decides first, and under
              ' Default the field shows in every view mode.
              Select Case UserCodeCheckVisibility("VisionObservationCategoryNo")
                  Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.Show
                      Return True
                  Case TortenixCoreEnums.CheckVisibilityEnum.Default
                      Select Case ViewMode()
                          Case TortenixCoreEnums.ViewModeEnum.Normal
                              Return True
                          Case Else
                              Return True
                      End Select
                  Case Else
                      Return False
              End Select
          End Get
      End Property

      Public ReadOnly Property VisionObservationCategoryNo_ToolTip() As String
          Get
              Dim ToolTip As String = UserDefinedToolTip("VisionObservationCategoryNo")
              If ToolTip = "" Then ToolTip = "Enter VisionObservationCategoryNo"
              Return ToolTip
          End Get
      End Property

      ''' <summary>
      ''' Long explanation text; the attribute gives a MaxLength of 4000. The trailing underscore
      ''' continues the attribute onto the property line.
      ''' </summary>
      <VSEditor("tblVisionObservationCategory", "CategoryExplanation", MaxLength:=4000)> _
      Public Property CategoryExplanation As String
          Get

              If (Bootstrapper.isDesignMode = True) Then Return "(CategoryExplanation Value)"

              If Not ItemModel Is Nothing Then
                  Return ItemModel.CategoryExplanation
              ElseIf Not Me.LKVisionObservationCategoryViewModel Is Nothing Then
                  Return Me.LKVisionObservationCategoryViewModel.GetValue(Of String)("CategoryExplanation")
              Else
                  Return Nothing
              End If
          End Get
          Set(value As String)
              ' Null assignments are skipped here as in the description setter, so the stored
              ' explanation keeps its previous value.
              If Not value Is Nothing Then
                  Dim oldValue As String = ItemModel.CategoryExplanation
                  If ChangePropertyValue(ItemModel.CategoryExplanation, value, "CategoryExplanation") Then RaisePropertyChanged("CategoryExplanation")
                  PropertyModified(Of String)("CategoryExplanation", oldValue, True)
              End If
          End Set
      End Property

      Public ReadOnly Property CategoryExplanation_Label() As String
          Get
              Dim label As String = ""
              If UserGetLabelDsc("CategoryExplanation", label) <> True Then label = GetTextString("CategoryExplanation", "Category Explanation")
              Return label
          End Get
      End Property

      Public ReadOnly Property CategoryExplanation_Visible() As Boolean
          Get
              Select Case UserCodeCheckVisibility("CategoryExplanation")
                  Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.Show
                      Return True
                  Case TortenixCoreEnums.CheckVisibilityEnum.Default
                      Select Case ViewMode()
                          Case TortenixCoreEnums.ViewModeEnum.Normal
                              ' Under Default visibility in Normal view, an empty or null
                              ' explanation hides the field. In other view modes it stays visible
                              ' for entry.
                              If CategoryExplanation = "" Then Return False Else Return True
                          Case Else
                              Return True
                      End Select
                  Case Else
                      Return False
              End Select
          End Get
      End Property

      Public ReadOnly Property CategoryExplanation_ToolTip() As String
          Get
              Dim ToolTip As String = UserDefinedToolTip("CategoryExplanation")
              If ToolTip = "" Then ToolTip = "Enter CategoryExplanation"
              Return ToolTip
          End Get
      End Property

      ''' <summary>
      ''' Question count, stored as a Byte, so values range from 0 to 255. The getter falls back to
      ''' the lookup row's "NoOfQuestions" column when ItemModel is Nothing.
      ''' </summary>
      <VSEditor("tblVisionObservationCategory", "NoOfQuestions")>
      Public Property NoOfQuestions As Byte
          Get

              If (Bootstrapper.isDesignMode = True) Then Return 1

              If Not ItemModel Is Nothing Then
                  Return ItemModel.NoOfQuestions
              ElseIf Not Me.LKVisionObservationCategoryViewModel Is Nothing Then
                  Return Me.LKVisionObservationCategoryViewModel.GetValue(Of Byte)("NoOfQuestions")
              Else
                  Return CType(Nothing, Byte)
              End If
          End Get
          Set(value As Byte)
              ' The old count is captured first so the modification record carries the pre-change
              ' number. For example, changing 5 to 7 passes 5 to PropertyModified.
              Dim oldValue As Byte = ItemModel.NoOfQuestions
              If ChangePropertyValue(ItemModel.NoOfQuestions, value, "NoOfQuestions") Then RaisePropertyChanged("NoOfQuestions")
              PropertyModified(Of Byte)("NoOfQuestions", oldValue, True)
          End Set
      End Property

      Public ReadOnly Property NoOfQuestions_Label() As String
          Get
              Dim label As String = ""
              If UserGetLabelDsc("NoOfQuestions", label) <> True Then label = GetTextString("NoOfQuestions", "No Of Questions")
              Return label
          End Get
      End Property

      Public ReadOnly Property NoOfQuestions_Visible() As Boolean
          Get
              ' The field is hidden only by a user Hide or by an enum value outside Hide, Show and
              ' Default.
              Select Case UserCodeCheckVisibility("NoOfQuestions")
                  Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.Show
                      Return True
                  Case TortenixCoreEnums.CheckVisibilityEnum.Default
                      Select Case ViewMode()
                          Case TortenixCoreEnums.ViewModeEnum.Normal
                              Return True
                          Case Else
                              Return True
                      End Select
                  Case Else
                      Return False
              End Select
          End Get
      End Property

      Public ReadOnly Property NoOfQuestions_ToolTip() As String
          Get
              Dim ToolTip As String = UserDefinedToolTip("NoOfQuestions")
              If ToolTip = "" Then ToolTip = "Enter NoOfQuestions"
              Return ToolTip
          End Get
      End Property

      ''' <summary>
      ''' Foreign key to the parent section. SetLookupValues and the
      ''' VisionObservationSection_VisionObservationSectionLK setter write through this property,
      ''' and the section-derived properties further down resolve against its current value.
      ''' </summary>
      <VSEditor("tblVisionObservationCategory", "VisionObservationSection")>
      Public Property VisionObservationSection As Guid
          Get

              If (Bootstrapper.isDesignMode = True) Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

              If Not ItemModel Is Nothing Then
                  Return ItemModel.VisionObservationSection
              ElseIf Not Me.LKVisionObservationCategoryViewModel Is Nothing Then
                  Return Me.LKVisionObservationCategoryViewModel.GetValue(Of Guid)("VisionObservationSection")
              Else
                  Return CType(Nothing, Guid)
              End If
          End Get
          Set(value As Guid)
              ' The setter needs ItemModel, so SetLookupValues can only default this key after a
              ' model has been attached.
              Dim oldValue As Guid = ItemModel.VisionObservationSection
              If ChangePropertyValue(ItemModel.VisionObservationSection, value, "VisionObservationSection") Then RaisePropertyChanged("VisionObservationSection")
              PropertyModified(Of Guid)("VisionObservationSection", oldValue, True)
          End Set
      End Property

      Public ReadOnly Property VisionObservationSection_Label() As String
          Get
              Dim label As String = ""
              ' Caption for the section key; the section-derived fields below use their own
              ' prefixed keys.
              If UserGetLabelDsc("VisionObservationSection", label) <> True Then label = GetTextString("VisionObservationSection", "Vision Observation Section")
              Return label
          End Get
      End Property

      Public ReadOnly Property VisionObservationSection_Visible() As Boolean
          Get
              ' The key is shown under Default in every view mode; only a user Hide or an unknown
              ' enum value hides it.
              Select Case UserCodeCheckVisibility("VisionObservationSection")
                  Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.Show
                      Return True
                  Case TortenixCoreEnums.CheckVisibilityEnum.Default
                      Select Case ViewMode()
                          Case TortenixCoreEnums.ViewModeEnum.Normal
                              Return True
                          Case Else
                              Return True
                      End Select
                  Case Else
                      Return False
              End Select
          End Get
      End Property

      Public ReadOnly Property VisionObservationSection_ToolTip() As String
          Get
              Dim ToolTip As String = UserDefinedToolTip("VisionObservationSection")
              If ToolTip = "" Then ToolTip = "Enter VisionObservationSection"
              Return ToolTip
          End Get
      End Property

#End Region


#Region "LK Class Binding"
      ''' <summary>
      ''' Abbreviation for display. It tries GetAbbrv first. If that is empty, it uses the lookup
      ''' row's abbreviation, or else derives one from DisplayName.
      ''' </summary>
      Public ReadOnly Property AbbrvDsc As String
          Get

              If (Bootstrapper.isDesignMode = True) Then Return "AB"

              ' An empty result from GetAbbrv is what triggers the fallbacks below. With no lookup
              ' row, the abbreviation comes from the display name computed by DisplayName.
              Dim ABDsc = GetAbbrv()
              If ABDsc = "" Then
                  If LKViewModel Is Nothing Then
                      ABDsc = CoreFunctions.GetAbbreviation(DisplayName)
                  Else
                      ABDsc = LKViewModel.AbbrvDsc
                  End If
              End If

              Return ABDsc

          End Get
      End Property

      ''' <summary>
      ''' Title for the record. A non-empty GetDisplayName result wins. Otherwise, with no lookup
      ''' row, the description is used, with Nothing mapped to "". With a lookup row, the lookup's
      ''' DisplayName is used.
      ''' </summary>
      Public ReadOnly Property DisplayName As String
          Get

              Dim Name = GetDisplayName()
              If Name = "" Then
                  If LKViewModel Is Nothing Then
                      Name = CoreFunctions.IIf(Of String)(VisionObservationCategoryDsc Is Nothing, "", VisionObservationCategoryDsc)
                      ' AndAlso short-circuits, so ItemModel.IsAdded is read only when a model
                      ' exists. A new record with an empty description is titled "Adding New
                      ' Record".
                      If Name = "" AndAlso Not ItemModel Is Nothing AndAlso ItemModel.IsAdded Then Name = "Adding New Record"
                  Else
                      Name = LKViewModel.DisplayName
                  End If
              End If

              Return Name

          End Get
      End Property

#End Region

#End Region

      ''' <summary>
      ''' Form width: a positive user value is used, otherwise 800. For example, a user value of 0
      ''' or -1 gives 800. UserGetFormWidth is called twice when its value is positive.
      ''' </summary>
      Public ReadOnly Property FormWidth() As Integer
          Get
              If UserGetFormWidth() > 0 Then
                  Return UserGetFormWidth()
              Else
                  Return 800
              End If
          End Get
      End Property

      ''' <summary>
      ''' Form height: a positive user value is used, otherwise 410.
      ''' </summary>
      Public ReadOnly Property FormHeight() As Integer
          Get
              If UserGetFormHeight() > 0 Then
                  Return UserGetFormHeight()
              Else
                  Return 410
              End If
          End Get
      End Property

#Region "Declarations"

      Private Property vmLK As Collections.ObjectModel.ObservableCollection(Of ILKVisionObservationCategoryViewModel)


      ''' <summary>
      ''' Gives the base LKViewModel under its concrete lookup type. The fallback getters above read
      ''' lookup columns by name through this property.
      ''' </summary>
      ReadOnly Property LKVisionObservationCategoryViewModel As LKVisionObservationCategoryViewModel
          Get
              Return LKViewModel
          End Get
      End Property

#End Region

#Region "Constructor"

      ''' <summary>
      ''' A parameterless constructor lets the design-mode factory below create an instance without
      ''' parent view models.
      ''' </summary>
      Public Sub New()

      End Sub

      ''' <summary>
      ''' Wires the view model into its parents. When no separate ViewModel is given,
      ''' ParentViewModel is the same object as the parent record card.
      ''' </summary>
      Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ByVal ViewModel As ICommonViewModel = Nothing)
          Me.ParentRecordCardViewModel = ParentRecordCardViewModel
          Me.ParentContainerViewModel = ParentContainerViewModel
          If ViewModel Is Nothing Then
              Me.ParentViewModel = ParentRecordCardViewModel
          Else
              Me.ParentViewModel = ViewModel
          End If
      End Sub

      ''' <summary>
      ''' Defaults lookup-driven fields for a new record. It picks the first entry of the full
      ''' section list, which can include archived sections, because it does not use
      ''' AvailableVisionObservationSectionLK. With an empty list it shows an error and returns
      ''' False. The list must already be loaded: LoadLookups replaces a failed fetch with an empty
      ''' list, so Count is safe after LoadLookups has run.
      ''' </summary>
      Protected Overrides Function SetLookupValues() As Boolean
          Dim ok As Boolean = True
          If Me.VisionObservationSectionLK.Count > 0 Then
              ' Assigning through the property, not the ItemModel field, records the change with
              ' PropertyModified and raises change notifications.
              Me.VisionObservationSection = Me.VisionObservationSectionLK.First.ID
          Else
              DisplayErrorMessage("Add New VisionObservationCategory", "Cannot create VisionObservationCategory As no entries In tblVisionObservationSection list")
              ok = False
          End If
          Return ok
      End Function

      ''' <summary>
      ''' No dependent lists hang off this record, so there is nothing to clear.
      ''' </summary>
      Protected Overrides Sub ClearDependencyLists()
      End Sub

      ''' <summary>
      ''' No linked tables are loaded, yet GetItem still calls this after assigning ItemModel, so an
      ''' override placed here would run on every load.
      ''' </summary>
      Protected Overrides Sub LoadLinkedTables()
      End Sub

      ''' <summary>
      ''' Writing the ID through the property setter means ItemModel must exist, and the ID
      ''' assignment is reported to PropertyModified like any other edit.
      ''' </summary>
      Public Overrides Sub SetRecordID(ID As Guid)
          Me.VisionObservationCategory = ID
      End Sub

      ''' <summary>
      ''' Section lookup rows. The list stays Nothing until LoadLookups sets it, either to the
      ''' fetched rows or to an empty list.
      ''' </summary>
      Public Property VisionObservationSectionLK As List(Of LKVisionObservationSectionViewModel)


      ''' <summary>
      ''' Filtered view for pickers that leaves out archived sections. It builds a new list on every
      ''' read and returns Nothing before lookups are loaded.
      ''' </summary>
      ReadOnly Property AvailableVisionObservationSectionLK() As List(Of LKVisionObservationSectionViewModel)
          Get
              If Not VisionObservationSectionLK Is Nothing Then
                  Return VisionObservationSectionLK.Where(Function(c) c.Archive = False).ToList
              Else
                  Return Nothing
              End If
          End Get
      End Property


      ''' <summary>
      ''' Cache for the resolved section lookup row, reused while its ID still matches
      ''' VisionObservationSection.
      ''' </summary>
      Private m_VisionObservationSection_VisionObservationSectionLK As LKVisionObservationSectionViewModel
      ''' <summary>
      ''' Resolves the section key to its lookup row. It returns Nothing before lookups are loaded.
      ''' When the cache is empty or holds a different ID, it scans the list linearly and caches the
      ''' first row whose ID matches. For example, if the key changes from section A to section B,
      ''' the next read sees the cached ID A differ from B and scans again.
      ''' </summary>
      Public Property VisionObservationSection_VisionObservationSectionLK() As LKVisionObservationSectionViewModel
          Get

              If VisionObservationSectionLK Is Nothing Then Return Nothing

              If m_VisionObservationSection_VisionObservationSectionLK Is Nothing OrElse m_VisionObservationSection_VisionObservationSectionLK.ID <> VisionObservationSection Then
                  For Each sio In VisionObservationSectionLK
                      If sio.ID = VisionObservationSection Then
                          m_VisionObservationSection_VisionObservationSectionLK = sio
                          Exit For
                      End If
                  Next
              End If
              Return m_VisionObservationSection_VisionObservationSectionLK
          End Get
          Set(value As LKVisionObservationSectionViewModel)
              ' The setter stores the picked row first. If that row's ID differs from the current
              ' key, the key is rewritten and Modified is set. Assigning Nothing only clears the
              ' cache, so the next read resolves again from the key.
              m_VisionObservationSection_VisionObservationSectionLK = value
              If Not m_VisionObservationSection_VisionObservationSectionLK Is Nothing AndAlso VisionObservationSection <> m_VisionObservationSection_VisionObservationSectionLK.ID Then
                  VisionObservationSection = m_VisionObservationSection_VisionObservationSectionLK.ID
                  Modified = True
              End If
          End Set
      End Property

      ''' <summary>
      ''' All the section-derived read-only properties below go through the same resolver and return
      ''' Nothing when the key matches no loaded row.
      ''' </summary>
      Public ReadOnly Property VisionObservationSection_DisplayName As String
          Get

              If (Bootstrapper.isDesignMode = True) Then Return "(DisplayName)"
              Dim LK As LKVisionObservationSectionViewModel = VisionObservationSection_VisionObservationSectionLK
              If LK Is Nothing Then
                  Return Nothing
              Else
                  Return LK.DisplayName
              End If
          End Get
      End Property

      ''' <summary>
      ''' The attribute names the section table and its description column with a MaxLength of 100.
      ''' The value comes from the resolved lookup row, not from ItemModel.
      ''' </summary>
      <VSEditor("tblVisionObservationSection", "VisionObservationSectionDsc", MaxLength:=100)>
      Public ReadOnly Property VisionObservationSection_VisionObservationSectionDsc As String
          Get

              If (Bootstrapper.isDesignMode = True) Then Return "(VisionObservationSectionDsc Value)"

              Dim LK As LKVisionObservationSectionViewModel = VisionObservationSection_VisionObservationSectionLK
              If LK Is Nothing Then
                  Return Nothing
              Else
                  Return LK.VisionObservationSectionDsc
              End If
          End Get
      End Property

      Public ReadOnly Property VisionObservationSection_VisionObservationSectionDsc_Label() As String
          Get
              Dim label As String = ""
              ' The user override key is the prefixed name, while the text lookup uses the plain
              ' column name "VisionObservationSectionDsc", so both forms must be kept when
              ' renaming.
              If UserGetLabelDsc("VisionObservationSection_VisionObservationSectionDsc", label) <> True Then label = GetTextString("VisionObservationSectionDsc", "Vision Observation Section")
              Return label
          End Get
      End Property

      Public ReadOnly Property VisionObservationSection_VisionObservationSectionDsc_Visible() As Boolean
          Get
              Select Case UserCodeCheckVisibility("VisionObservationSection_VisionObservationSectionDsc")
                  Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.Show
                      Return True
                  Case TortenixCoreEnums.CheckVisibilityEnum.Default
                      Select Case ViewMode()
                          Case TortenixCoreEnums.ViewModeEnum.Normal
                              ' In Normal view an unresolved section gives Nothing, which "="
                              ' treats as "", so the description field hides. It also hides when
                              ' the description is empty.
                              If VisionObservationSection_VisionObservationSectionDsc = "" Then Return False Else Return True
                          Case Else
                              Return True
                      End Select
                  Case Else
                      Return False
              End Select
          End Get
      End Property

      <VSEditor("tblVisionObservationSection", "VisionObservationSectionNo")>
      Public ReadOnly Property VisionObservationSection_VisionObservationSectionNo As Byte
          Get

              If (Bootstrapper.isDesignMode = True) Then Return 1

              Dim LK As LKVisionObservationSectionViewModel = VisionObservationSection_VisionObservationSectionLK
              If LK Is Nothing Then
                  ' Returning Nothing from a Byte property yields 0, so an unresolved section
                  ' reads as number 0.
                  Return Nothing
              Else
                  Return LK.VisionObservationSectionNo
              End If
          End Get
      End Property

      Public ReadOnly Property VisionObservationSection_VisionObservationSectionNo_Label() As String
          Get
              Dim label As String = ""
              ' The user key is "VisionObservationSection_VisionObservationSectionNo", but the
              ' text key is the plain column name, as with the other section labels.
              If UserGetLabelDsc("VisionObservationSection_VisionObservationSectionNo", label) <> True Then label = GetTextString("VisionObservationSectionNo", "Vision Observation Section No")
              Return label
          End Get
      End Property

      Public ReadOnly Property VisionObservationSection_VisionObservationSectionNo_Visible() As Boolean
          Get
              Select Case UserCodeCheckVisibility("VisionObservationSection_VisionObservationSectionNo")
                  Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.Show
                      Return True
                  Case TortenixCoreEnums.CheckVisibilityEnum.Default
                      Select Case ViewMode()
                          Case TortenixCoreEnums.ViewModeEnum.Normal
                              Return True
                          Case Else
                              Return True
                      End Select
                  Case Else
                      Return False
              End Select
          End Get
      End Property

      <VSEditor("tblVisionObservationSection", "VisionObservation")>
      Public ReadOnly Property VisionObservationSection_VisionObservation As Guid
          Get

              If (Bootstrapper.isDesignMode = True) Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

              Dim LK As LKVisionObservationSectionViewModel = VisionObservationSection_VisionObservationSectionLK
              If LK Is Nothing Then
                  ' Nothing converts to the default Guid value for this Guid property when the
                  ' section cannot be resolved.
                  Return Nothing
              Else
                  Return LK.VisionObservation
              End If
          End Get
      End Property

      Public ReadOnly Property VisionObservationSection_VisionObservation_Label() As String
          Get
              Dim label As String = ""
              ' The text key "VisionObservation" and the caption "Vision Observation" label the
              ' section's own parent key.
              If UserGetLabelDsc("VisionObservationSection_VisionObservation", label) <> True Then label = GetTextString("VisionObservation", "Vision Observation")
              Return label
          End Get
      End Property

      Public ReadOnly Property VisionObservationSection_VisionObservation_Visible() As Boolean
          Get
              Select Case UserCodeCheckVisibility("VisionObservationSection_VisionObservation")
                  Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.Show
                      Return True
                  Case TortenixCoreEnums.CheckVisibilityEnum.Default
                      Select Case ViewMode()
                          Case TortenixCoreEnums.ViewModeEnum.Normal
                              Return True
                          Case Else
                              Return True
                      End Select
                  Case Else
                      Return False
              End Select
          End Get
      End Property

      <VSEditor("tblVisionObservationSection", "SectionExplanation", MaxLength:=4000)>
      Public ReadOnly Property VisionObservationSection_SectionExplanation As String
          Get

              ' Section explanation text from the lookup row. The attribute allows 4000
              ' characters, matching this record's own explanation column.
              If (Bootstrapper.isDesignMode = True) Then Return "(SectionExplanation Value)"

              Dim LK As LKVisionObservationSectionViewModel = VisionObservationSection_VisionObservationSectionLK
              If LK Is Nothing Then
                  Return Nothing
              Else
                  Return LK.SectionExplanation
              End If
          End Get
      End Property

      Public ReadOnly Property VisionObservationSection_SectionExplanation_Label() As String
          Get
              Dim label As String = ""
              If UserGetLabelDsc("VisionObservationSection_SectionExplanation", label) <> True Then label = GetTextString("SectionExplanation", "Section Explanation")
              Return label
          End Get
      End Property

      Public ReadOnly Property VisionObservationSection_SectionExplanation_Visible() As Boolean
          Get
              Select Case UserCodeCheckVisibility("VisionObservationSection_SectionExplanation")
                  Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.Show
                      Return True
                  Case TortenixCoreEnums.CheckVisibilityEnum.Default
                      Select Case ViewMode()
                          Case TortenixCoreEnums.ViewModeEnum.Normal
                              ' In Normal view, the explanation field is hidden when the section
                              ' explanation is empty or unresolved, the same rule as the other
                              ' text fields.
                              If VisionObservationSection_SectionExplanation = "" Then Return False Else Return True
                          Case Else
                              Return True
                      End Select
                  Case Else
                      Return False
              End Select
          End Get
      End Property

      ''' <summary>
      ''' Section colour text from the lookup row. The attribute limits it to 7 characters.
      ''' </summary>
      <VSEditor("tblVisionObservationSection", "ColourHex", MaxLength:=7)>
      Public ReadOnly Property VisionObservationSection_ColourHex As String
          Get

              If (Bootstrapper.isDesignMode = True) Then Return "(ColourHex Value)"

              Dim LK As LKVisionObservationSectionViewModel = VisionObservationSection_VisionObservationSectionLK
              If LK Is Nothing Then
                  Return Nothing
              Else
                  Return LK.ColourHex
              End If
          End Get
      End Property

      Public ReadOnly Property VisionObservationSection_ColourHex_Label() As String
          Get
              Dim label As String = ""
              If UserGetLabelDsc("VisionObservationSection_ColourHex", label) <> True Then label = GetTextString("ColourHex", "Colour Hex")
              Return label
          End Get
      End Property

      Public ReadOnly Property VisionObservationSection_ColourHex_Visible() As Boolean
          Get
              Select Case UserCodeCheckVisibility("VisionObservationSection_ColourHex")
                  Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.Show
                      Return True
                  Case TortenixCoreEnums.CheckVisibilityEnum.Default
                      Select Case ViewMode()
                          Case TortenixCoreEnums.ViewModeEnum.Normal
                              ' In Normal view, an empty or unresolved colour hides the field.
                              If VisionObservationSection_ColourHex = "" Then Return False Else Return True
                          Case Else
                              Return True
                      End Select
                  Case Else
                      Return False
              End Select
          End Get
      End Property

      <VSEditor("tblVisionObservationSection", "Archive")>
      Public ReadOnly Property VisionObservationSection_Archive As Boolean
          Get

              If (Bootstrapper.isDesignMode = True) Then Return False

              Dim LK As LKVisionObservationSectionViewModel = VisionObservationSection_VisionObservationSectionLK
              If LK Is Nothing Then
                  ' Nothing converts to False for this Boolean, so an unresolved section reads as
                  ' not archived.
                  Return Nothing
              Else
                  Return LK.Archive
              End If
          End Get
      End Property

      Public ReadOnly Property VisionObservationSection_Archive_Label() As String
          Get
              Dim label As String = ""
              ' Both the text key and the fallback caption are "Archive", with the prefixed name
              ' used only for the user override.
              If UserGetLabelDsc("VisionObservationSection_Archive", label) <> True Then label = GetTextString("Archive", "Archive")
              Return label
          End Get
      End Property

      Public ReadOnly Property VisionObservationSection_Archive_Visible() As Boolean
          Get
              ' Under Default visibility the archive flag shows in every view mode.
              Select Case UserCodeCheckVisibility("VisionObservationSection_Archive")
                  Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.Show
                      Return True
                  Case TortenixCoreEnums.CheckVisibilityEnum.Default
                      Select Case ViewMode()
                          Case TortenixCoreEnums.ViewModeEnum.Normal
                              Return True
                          Case Else
                              Return True
                      End Select
                  Case Else
                      Return False
              End Select
          End Get
      End Property

#End Region

      ''' <summary>
      ''' Builds a fresh instance for the designer each time it is read, with an empty record model
      ''' and an empty lookup model attached, so bindings have objects to read from.
      ''' </summary>
      Public Shared ReadOnly Property VisionObservationCategoryViewModel_DesignMode As VisionObservationCategoryViewModel
          Get
              Dim viovm As New VisionObservationCategoryViewModel
              Dim viom As New VisionObservationCategoryModel
              viovm.ItemModel = viom

              Dim LKiom As New LKVisionObservationCategoryModel
              Dim LKviovm As New LKVisionObservationCategoryViewModel
              LKviovm.LKVisionObservationCategoryModel = LKiom
              viovm.LKViewModel = LKviovm
              Return viovm
          End Get
      End Property

#Region "Functions"

      ''' <summary>
      ''' Sets the record ID, then delegates to the parameterless overload, which fetches by Me.ID.
      ''' </summary>
      Public Overrides Async Function GetItem(ByVal ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

          Me.ID = ID

          Return Await Me.GetItem(IncludeDependantsMask)

      End Function

      ''' <summary>
      ''' Loads one record. It stores the dependants mask and returns an empty reply without any
      ''' server call when UpdateRequired is False. Lookups are loaded before the fetch so the
      ''' section key can resolve as soon as the model arrives. A successful call with no model is
      ''' turned into a not-found failure.
      ''' </summary>
      Public Overrides Async Function GetItem(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

          Me.IncludeDependantsMask = IncludeDependantsMask

          If (Not UpdateRequired()) Then Return New ServerReplyContext

          ' LoadLookups always returns True, so LookupsLoaded ends as True whether or not the
          ' section fetch succeeded.
          LookupsLoaded = Await LoadLookups()

          ' The BeforeGetItem hook runs after lookups are loaded and before the proxy fetch.
          Me.BeforeGetItem()

          Dim VisionObservationCategoryProxy As New VisionObservationCategoryProxy

          Dim ReplyContext As ServerModelReplyContext(Of VisionObservationCategoryModel) = Await VisionObservationCategoryProxy.GetVisionObservationCategoryAsync(ID, False)

          If ReplyContext.Success Then
              If ReplyContext.Model Is Nothing Then
                  ReplyContext.ResultInformation = ""
                  ReplyContext.Success = False
                  ' The message embeds the requested ID, giving "VisionObservationCategory with ID
                  ' " followed by that ID and " not found". ResultInformation is cleared and
                  ' Success set to False first so callers see only this error.
                  ReplyContext.ErrorContext = New ErrorContext(String.Format("VisionObservationCategory with ID {0} not found", ID), "", "")
                  Return ReplyContext.ToServerReplyContext
              Else
                  ' Assigning ItemModel switches every getter above from the lookup-row fallback
                  ' to the loaded model.
                  ItemModel = ReplyContext.Model
                  Me.LoadLinkedTables()
                  Me.AfterGetItem()
                  ' An empty property name tells INotifyPropertyChanged listeners to re-read all
                  ' properties, covering every field and its derived label and visibility values
                  ' at once.
                  RaisePropertyChanged("")
                  ' Modified is cleared last, after the hooks and the refresh, so the load itself
                  ' is not treated as an unsaved edit.
                  Me.Modified = False
              End If
          End If

          ' A failed proxy reply falls through and is returned unchanged, and ItemModel keeps
          ' whatever it held before.
          Return ReplyContext.ToServerReplyContext

      End Function

      ''' <summary>
      ''' Fetches the lookup row for Me.ID only when none is attached. On success it wraps the row
      ''' in a lookup view model and loads the section lists. If a row is already attached, it
      ''' returns an empty reply without calling the server.
      ''' </summary>
      Public Overrides Async Function GetLookupItem() As Task(Of ServerReplyContext)
          If Me.LKViewModel Is Nothing Then
              ' The Using block disposes the proxy once the reply has been returned.
              Using VisionObservationCategoryProxy As New VisionObservationCategoryProxy
                  Dim reply As ServerLKModelReplyContext(Of LKVisionObservationCategoryModel) = Await VisionObservationCategoryProxy.VisionObservationCategoryLookupItemAsync(Me.ID, False)
                  If reply.Success Then
                      Me.LKViewModel = New LKVisionObservationCategoryViewModel With {.LKVisionObservationCategoryModel = reply.Model}
                      ' LoadLookups runs only after a successful fetch. A failed reply is passed
                      ' back without loading lookups.
                      Await Me.LoadLookups()
                  End If
                  Return reply
              End Using
          Else
              Return New ServerReplyContext
          End If
      End Function

      ''' <summary>
      ''' DebuggerStepThrough makes the debugger step over this method. Save runs, in order:
      ''' OKToSave, the screen-update banner, BeforeUpdateUserCode, the proxy update,
      ''' AfterUpdateUserCode, and then sync and lookup-list maintenance. Any failed step skips the
      ''' rest but still ends the screen update.
      ''' </summary>
      <DebuggerStepThrough()>
      Public Overrides Async Function Save() As Task(Of ServerReplyContext)

          Dim reply As ServerReplyContext = Me.OKToSave()

          If reply.Success Then
              ' The banner uses DisplayName, so a new record with no description shows "Updating
              ' Adding New Record".
              Me.StartScreenUpdate("Updating " & Me.DisplayName, 0)

              reply = Await Me.BeforeUpdateUserCode

              If reply.Success Then
                  Dim VisionObservationCategoryProxy = New Tortenix.DataProxy.VisionObservationCategoryProxy
                  ' Without pending adds, edits or deletes there is no server call, and the reply
                  ' stays the one returned by BeforeUpdateUserCode.
                  If Me.ItemModel.IsAddedOrModifiedOrDeleted Then
                      ' UpdateStages is raised before the call and UpdateProgress after it, so a
                      ' progress display advances one step per server update.
                      Me.UpdateStages += 1
                      reply = Await VisionObservationCategoryProxy.UpdateVisionObservationCategoryAsync(Me.ItemModel, False)
                      Me.UpdateProgress += 1
                      If reply.Success Then
                          Dim LKDataProxy As LKVisionObservationCategoryViewModelCollection = Nothing

                          ' The console's current lookup list is patched only when it is the
                          ' category lookup collection. For any other collection type LKDataProxy
                          ' stays Nothing, and UpdateLKData only syncs without touching a list.
                          If TypeOf EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection Is LKVisionObservationCategoryViewModelCollection Then LKDataProxy = EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection

                          reply = Await AfterUpdateUserCode()
                          If reply.Success Then
                              ' Modified is cleared and the sync copy is written before
                              ' AcceptAllChanges. UpdateLKData branches on ItemModel's
                              ' WasAddedOrModified and WasDeleted state, so it must run before the
                              ' model's change state is accepted.
                              Me.Modified = False
                              Await UpdateLKData(VisionObservationCategoryProxy, LKDataProxy)
                              ' RefreshLookupList runs only when a matching collection was found
                              ' above.
                              If Not LKDataProxy Is Nothing Then LKDataProxy.RefreshLookupList()
                              RaisePropertyChanged("LKViewModel")
                              Me.ItemModel.AcceptAllChanges()
                          End If
                      End If
                  End If
              End If
              ' EndScreenUpdate runs whenever OKToSave succeeded, including after a failed hook or
              ' proxy call, so the banner opened above is always closed.
              Me.EndScreenUpdate()

          End If

          Return reply

      End Function

      ''' <summary>
      ''' Mirrors a saved change into the sync store and the given lookup collection. For an add or
      ''' edit, it pushes a sync copy and then re-fetches the lookup row to append or replace it in
      ''' vmLK. For a delete, it removes the row from vmLK and then sends the sync delete.
      ''' </summary>
      Public Overloads Async Function UpdateLKData(VisionObservationCategoryProxy As VisionObservationCategoryProxy, LKVisionObservationCategoryViewModelCollection As LKVisionObservationCategoryViewModelCollection) As Task

          If ItemModel.WasAddedOrModified Then

              ' The sync copy is built from this view model's properties, so the getters above
              ' supply the values, including Archive from the base.
              Dim syncItem = New syncVisionObservationCategoryModel
              With syncItem
                  .VisionObservationCategory = Me.VisionObservationCategory
                  .VisionObservationCategoryDsc = Me.VisionObservationCategoryDsc
                  .VisionObservationCategoryNo = Me.VisionObservationCategoryNo
                  .CategoryExplanation = Me.CategoryExplanation
                  .NoOfQuestions = Me.NoOfQuestions
                  .VisionObservationSection = Me.VisionObservationSection
                  .Archive = Me.Archive
              End With

              Await VisionObservationCategoryProxy.UpdateVisionObservationCategoryToSyncAsync(True, syncItem, False)

              If Not LKVisionObservationCategoryViewModelCollection Is Nothing Then
                  ' The lookup row is fetched after the sync update so the collection receives the
                  ' server's current form of the row.
                  Dim reply As ServerLKModelReplyContext(Of LKVisionObservationCategoryModel) = Await VisionObservationCategoryProxy.VisionObservationCategoryLookupItemAsync(Me.VisionObservationCategory, False)
                  If reply.Success AndAlso Not reply.Model Is Nothing Then
                      Dim LKmodel As LKVisionObservationCategoryModel = reply.Model
                      ' A new record gets a new lookup view model appended, provided vmLK exists.
                      ' An edited record has its existing entry matched by ID and given the fresh
                      ' model, so bound items update in place.
                      If ItemModel.WasAdded Then
                          If Not LKVisionObservationCategoryViewModelCollection.vmLK Is Nothing Then
                              LKVisionObservationCategoryViewModelCollection.vmLK.Add(New LKVisionObservationCategoryViewModel With {.LKVisionObservationCategoryModel = LKmodel})
                          End If
                      Else
                          Dim LK As LKVisionObservationCategoryViewModel = LKVisionObservationCategoryViewModelCollection.vmLK.Where(Function(lk1) lk1.ID = Me.VisionObservationCategory).FirstOrDefault
                          If Not LK Is Nothing Then LK.LKVisionObservationCategoryModel = LKmodel
                      End If

                  End If
              End If

          ElseIf ItemModel.WasDeleted Then

              ' On delete, the lookup entry with this record's ID is taken out of the collection
              ' before the sync delete is sent.
              Dim LK As LKVisionObservationCategoryViewModel = Nothing
              If Not LKVisionObservationCategoryViewModelCollection Is Nothing Then
                  LK = LKVisionObservationCategoryViewModelCollection.vmLK.Where(Function(lk1) lk1.ID = Me.VisionObservationCategory).FirstOrDefault
                  Dim LKModel As LKVisionObservationCategoryModel = LK.LKVisionObservationCategoryModel
                  LKVisionObservationCategoryViewModelCollection.vmLK.Remove(LK)
              End If

              Await VisionObservationCategoryProxy.DeleteVisionObservationCategoryToSyncAsync(True, Me.VisionObservationCategory, False)
          End If

      End Function

      ''' <summary>
      ''' Sync-only overload: it pushes the same sync copy or sync delete as the other overload but
      ''' leaves every lookup collection alone.
      ''' </summary>
      Public Overloads Async Function UpdateLKData(VisionObservationCategoryProxy As VisionObservationCategoryProxy) As Task

          If ItemModel.WasAddedOrModified Then

              Dim syncItem = New syncVisionObservationCategoryModel
              With syncItem
                  .VisionObservationCategory = Me.VisionObservationCategory
                  .VisionObservationCategoryDsc = Me.VisionObservationCategoryDsc
                  .VisionObservationCategoryNo = Me.VisionObservationCategoryNo
                  .CategoryExplanation = Me.CategoryExplanation
                  .NoOfQuestions = Me.NoOfQuestions
                  .VisionObservationSection = Me.VisionObservationSection
                  .Archive = Me.Archive
              End With

              Await VisionObservationCategoryProxy.UpdateVisionObservationCategoryToSyncAsync(True, syncItem, False)

          ElseIf ItemModel.WasDeleted Then
              Await VisionObservationCategoryProxy.DeleteVisionObservationCategoryToSyncAsync(True, Me.VisionObservationCategory, False)
          End If

      End Function

      ''' <summary>
      ''' Loads the section lookup list at most once per instance. LookupsLoaded is set before the
      ''' first await, so a second call made while the fetch is pending skips the load instead of
      ''' starting another.
      ''' </summary>
      Public Overrides Async Function LoadLookups() As Task(Of Boolean)
          If LookupsLoaded = False Then

              LookupsLoaded = True

              'VisionObservationSectionLK
              Dim VisionObservationSectionProxy As New VisionObservationSectionProxy
              ' ConfigureAwait(False) means the rest of this method may continue on a thread-pool
              ' thread rather than the caller's context. The list assignment and the change
              ' notifications below run there.
              Dim VisionObservationSectionListReply = Await VisionObservationSectionProxy.VisionObservationSectionLookupAsync("", False).ConfigureAwait(False)
              Dim avsiovm As New List(Of LKVisionObservationSectionViewModel)

              ' Each returned section model is wrapped in its own lookup view model. The list is
              ' built completely before being assigned, so readers never see a partly filled list.
              If VisionObservationSectionListReply.Success Then

                  For Each lkmodel As LKVisionObservationSectionModel In VisionObservationSectionListReply.ModelList
                      Dim lkvmVisionObservationSection As New LKVisionObservationSectionViewModel
                      lkvmVisionObservationSection.LKVisionObservationSectionModel = lkmodel
                      avsiovm.Add(lkvmVisionObservationSection)
                  Next

                  Me.VisionObservationSectionLK = avsiovm

              Else
                  ' A failed fetch leaves an empty list rather than Nothing, so SetLookupValues
                  ' reports "no entries" instead of failing on Count.
                  Me.VisionObservationSectionLK = New List(Of LKVisionObservationSectionViewModel)
              End If


              ' Bindings to the filtered picker list and the section display name are told to
              ' re-read now that the list has changed.
              RaisePropertyChanged("AvailableVisionObservationSectionLK")
              RaisePropertyChanged("VisionObservationSection_DisplayName")
              RaisePropertyChanged("VisionObservationSection_DisplayName")
          End If

          ' The result is always True, including after a failed fetch; callers cannot tell the two
          ' cases apart from this value.
          Return True
      End Function


#End Region

  End Class
