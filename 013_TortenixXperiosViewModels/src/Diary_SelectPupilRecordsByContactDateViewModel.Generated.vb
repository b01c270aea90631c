Imports Tortenix.Xperios.Core

''' <summary>
''' Inherits ParentListCollection, ItemModelBase, Attached, Modified, ViewMode,
''' RaisePropertyChanged, ChangePropertyValue, PropertyModified and the User* hooks from
''' ListItemBaseViewModel; this class adds typed, per-field access on top of those members,
''' repeating one getter/setter/companion pattern for each model column.
''' </summary>
Public Class Diary_SelectPupilRecordsByContactDateViewModel
    Inherits ListItemBaseViewModel

       ''' <summary>
       ''' Typed view of the inherited ParentListCollection. Setters use it to flag the collection
       ''' as modified, RootViewModel uses it to reach the root, and the constructor uses it to add
       ''' the item to VmList, so its value must be set before any of those run.
       ''' </summary>
       Public ReadOnly Property ParentCollection as Diary_SelectPupilRecordsByContactDateViewModelCollection
           Get
               ' CType yields Nothing when ParentListCollection is Nothing and throws
               ' InvalidCastException when it holds a collection of some other type, so only this
               ' collection type may be stored there.
               Return CType(ParentListCollection, Diary_SelectPupilRecordsByContactDateViewModelCollection)
           End Get
       End Property

           ''' <summary>
           ''' Typed view of the inherited ItemModelBase; every field property below reads and
           ''' writes through it. While it is Nothing, getters return Nothing (or the type default)
           ''' and setters drop the assignment without raising any notification.
           ''' </summary>
           Public Property ItemModel As Tortenix.Xperios.Models.Diary_SelectPupilRecordsByContactDateModel
           Get
               ' CType returns Nothing for an unset ItemModelBase and throws if a model of another
               ' class was stored in the base slot.
               Return CType(ItemModelBase, Tortenix.Xperios.Models.Diary_SelectPupilRecordsByContactDateModel)
           End Get
           Set(value As Tortenix.Xperios.Models.Diary_SelectPupilRecordsByContactDateModel)
               ' Assigning a new model only replaces the reference: no PropertyChanged events are
               ' raised here and nothing is marked modified, so bound views keep showing old
               ' values until something else raises notifications for the fields.
               ItemModelBase = value
           End Set
           End Property

       ''' <summary>
       ''' Nullable Guid key field. The getter returns Nothing when the model is absent or holds no
       ''' value; the setter can store Nothing to clear it, which also changes AcademicYear_Visible
       ''' in ViewMode 0.
       ''' </summary>
       <VSEditor("", "AcademicYear")> _
       Public Property AcademicYear As Guid?
           Get
               ' In design mode the getter returns a fixed Guid parsed from a literal and never
               ' touches ItemModel, which is not created there because the constructor skips
               ' collection wiring in that mode.
               If Bootstrapper.IsDesignMode Then
                   Return Guid.Parse("00000000-0000-0000-0000-000000000000")
               End If
               ' Without a model there is nothing to read, so the property reports Nothing; for a
               ' Guid? that is a null nullable, which HasValue reports as False.
               If ItemModel IsNot Nothing Then
                   ' Both branches return what the model holds: the value when present, a null
                   ' Guid? otherwise, so the result always equals ItemModel.AcademicYear.
                   If ItemModel.AcademicYear.HasValue Then
                       Return ItemModel.AcademicYear
                   Else
                       Return Nothing
                   End If
               Else
                   Return Nothing
               End If

           End Get

           Set(value As Guid?)
               ' A write with no model attached is silently ignored: no change, no notification
               ' and no modified flags. Callers that need the value stored must assign ItemModel
               ' first.
               If ItemModel IsNot Nothing Then
                   ' The previous value is captured before ChangePropertyValue runs so
                   ' PropertyModified can be told what the field held; for example, moving from
                   ' Nothing to a key G passes Nothing as the old value.
                   Dim oldVal As Guid? = ItemModel.AcademicYear
                   ' ChangePropertyValue receives the model property, the new value and the
                   ' property name; only when it returns True are the change notifications below
                   ' raised.
                   If ChangePropertyValue(ItemModel.AcademicYear, value, NameOf(AcademicYear)) Then
                       RaisePropertyChanged(NameOf(AcademicYear))
                       ' AcademicYear_Visible is derived from AcademicYear.HasValue in ViewMode 0,
                       ' so it must be re-queried whenever the value changes; without this line a
                       ' field that gains a value could stay hidden.
                       RaisePropertyChanged(NameOf(AcademicYear_Visible))
                   End If
                   ' The modified bookkeeping sits outside the If, so it runs whether or not
                   ' ChangePropertyValue reported a change.
                   DirectCast(ItemModel, BaseModel).MarkAsModified()
           ' Only an attached item propagates its modified state to the collection; a detached
           ' item flags itself alone. ParentCollection must be non-Nothing when Attached is True
           ' or this line throws.
           If Attached Then ParentCollection.Modified = True
           ' The item's own flag is set after the collection's, so both are already True by the
           ' time PropertyModified runs.
           Modified = True
                   ' PropertyModified runs last with the field name and the value captured before
                   ' the change, so any handling it does sees the model, item and collection flags
                   ' already set.
                   PropertyModified(Of Guid?)(NameOf(AcademicYear), oldVal, True)
               End If
           End Set

       End Property


       ''' <summary>
       ''' Display label for the field: a user-code label when one is supplied, otherwise the
       ''' language string keyed by the field name.
       ''' </summary>
       Public ReadOnly Property AcademicYear_Label As String
           Get
               ' Starts empty so UserGetLabelDsc can fill it; if user code returns False the value
               ' is replaced below anyway.
               Dim sDsc As String = ""

               ' UserGetLabelDsc returns True when user code has supplied its own label in sDsc;
               ' on False the label comes from XperiosLanguage with key "AcademicYear" and the
               ' English wording passed as the second argument.
               If Not UserGetLabelDsc("AcademicYear", sDsc) Then
                   sDsc = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
               End If
               Return sDsc
           End Get
       End Property

       ''' <summary>
       ''' Checkbox view of the nullable field: checked exactly when AcademicYear has a value.
       ''' Reading it therefore goes through the design-mode and null-model rules of the
       ''' AcademicYear getter.
       ''' </summary>
       Public Property AcademicYear_IsChecked As Boolean
           Get
               Return AcademicYear.HasValue
           End Get
           Set(value As Boolean)
               ' Captured from HasValue before the field is assigned, so PropertyModified below
               ' receives the checkbox's state prior to this call.
               Dim oldVal As Boolean = AcademicYear.HasValue
               If value = False Then
                   AcademicYear = Nothing
               Else
                   AcademicYear = Nothing
               End If
               ' The checkbox's own notification and AcademicYear_Visible are raised
               ' unconditionally, even when the field was already Nothing and its setter raised
               ' nothing.
               RaisePropertyChanged(NameOf(AcademicYear_IsChecked))
               RaisePropertyChanged(NameOf(AcademicYear_Visible))
               ' Reported under the _IsChecked name with the old Boolean; the AcademicYear setter
               ' has already made its own PropertyModified report for the value change.
               PropertyModified(Of Boolean)(NameOf(AcademicYear_IsChecked), oldVal, True)
           End Set
       End Property

       ''' <summary>
       ''' Visibility resolves in order: user code may force Hide or Show; when it returns
       ''' Notspecified, ViewMode 0 shows the field only if it has a value, and any other ViewMode
       ''' always shows it. Example: ViewMode 0 with AcademicYear Nothing gives False; after a key
       ''' is assigned, the setter raises this property and it re-evaluates to True.
       ''' </summary>
       Public ReadOnly Property AcademicYear_Visible As Boolean
           Get

               ' Visibility is decided by user code first; the field-value test below applies only
               ' when that returns Notspecified.
               Select Case UserCodeCheckVisibility("AcademicYear")

                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False

                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True

                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       ' ViewMode 0 hides empty fields; with ViewMode 1 the same empty field is
                       ' shown.
                       If ViewMode = 0 Then
                           If Not AcademicYear.HasValue Then
                               Return False
                           Else
                               Return True
                           End If
                       Else
                           ' Outside ViewMode 0 the field is shown whether or not it has a value.
                           Return True
                       End If
               End Select

               ' Reached only when UserCodeCheckVisibility returns a value outside the three
               ' handled cases, and such values hide the field.
               Return False
           End Get
       End Property

       ''' <summary>
       ''' Tooltip text: user-defined text when present, otherwise the language string keyed
       ''' "AcademicYear_ToolTip".
       ''' </summary>
       Public ReadOnly Property AcademicYear_ToolTip As String
           Get
               Dim sDsc As String = UserDefinedToolTip("AcademicYear")
               ' The VB = comparison treats Nothing as equal to "", so a hook that returns either
               ' one falls through to the language lookup.
               If sDsc = "" Then
                   sDsc = XperiosLanguage.GetLanguageString("AcademicYear_ToolTip", "Enter Academic Year")
               End If
               Return sDsc
           End Get
       End Property


       ''' <summary>
       ''' Nullable Guid field using the same pattern as AcademicYear: design-mode fixed value,
       ''' Nothing when the model is missing or empty, write-through setter that also refreshes
       ''' AcademicYearTerm_Visible.
       ''' </summary>
       <VSEditor("", "AcademicYearTerm")> _
       Public Property AcademicYearTerm As Guid?
           Get
               If Bootstrapper.IsDesignMode Then
                   Return Guid.Parse("00000000-0000-0000-0000-000000000000")
               End If
               If ItemModel IsNot Nothing Then
                   If ItemModel.AcademicYearTerm.HasValue Then
                       Return ItemModel.AcademicYearTerm
                   Else
                       Return Nothing
                   End If
               Else
                   Return Nothing
               End If

           End Get

           Set(value As Guid?)
               If ItemModel IsNot Nothing Then
                   ' Old value taken before the write so PropertyModified can report the
                   ' transition, for example a term key replaced by Nothing when cleared.
                   Dim oldVal As Guid? = ItemModel.AcademicYearTerm
                   If ChangePropertyValue(ItemModel.AcademicYearTerm, value, NameOf(AcademicYearTerm)) Then
                       RaisePropertyChanged(NameOf(AcademicYearTerm))
                       ' Needed because AcademicYearTerm_Visible tests HasValue in ViewMode 0;
                       ' clearing the term hides the field there.
                       RaisePropertyChanged(NameOf(AcademicYearTerm_Visible))
                   End If
                   DirectCast(ItemModel, BaseModel).MarkAsModified()
           ' Collection-level modified flag only for attached items, matching how the constructor
           ' added only attached items to VmList.
           If Attached Then ParentCollection.Modified = True
           Modified = True
                   PropertyModified(Of Guid?)(NameOf(AcademicYearTerm), oldVal, True)
               End If
           End Set

       End Property


       Public ReadOnly Property AcademicYearTerm_Label As String
           Get
               Dim sDsc As String = ""

               ' A user-code label wins; otherwise the key "AcademicYearTerm" is looked up with
               ' "Academic Year Term" passed as the English wording.
               If Not UserGetLabelDsc("AcademicYearTerm", sDsc) Then
                   sDsc = XperiosLanguage.GetLanguageString("AcademicYearTerm", "Academic Year Term")
               End If
               Return sDsc
           End Get
       End Property

       ''' <summary>
       ''' Checked mirrors AcademicYearTerm.HasValue, so the checkbox and the visibility rule read
       ''' the same underlying state.
       ''' </summary>
       Public Property AcademicYearTerm_IsChecked As Boolean
           Get
               Return AcademicYearTerm.HasValue
           End Get
           Set(value As Boolean)
               Dim oldVal As Boolean = AcademicYearTerm.HasValue
               If value = False Then
                   AcademicYearTerm = Nothing
               Else
                   AcademicYearTerm = Nothing
               End If
               ' Raised even when the field did not change, so bound checkboxes are re-read after
               ' every assignment.
               RaisePropertyChanged(NameOf(AcademicYearTerm_IsChecked))
               RaisePropertyChanged(NameOf(AcademicYearTerm_Visible))
               PropertyModified(Of Boolean)(NameOf(AcademicYearTerm_IsChecked), oldVal, True)
           End Set
       End Property

       ''' <summary>
       ''' Same resolution order as the other nullable fields: user-code Hide/Show first, then in
       ''' ViewMode 0 only a term with a value is visible, and in other modes it is always visible.
       ''' </summary>
       Public ReadOnly Property AcademicYearTerm_Visible As Boolean
           Get

               Select Case UserCodeCheckVisibility("AcademicYearTerm")

                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False

                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True

                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       If ViewMode = 0 Then
                           If Not AcademicYearTerm.HasValue Then
                               Return False
                           Else
                               Return True
                           End If
                       Else
                           Return True
                       End If
               End Select

               Return False
           End Get
       End Property

       Public ReadOnly Property AcademicYearTerm_ToolTip As String
           Get
               ' An empty or Nothing result from UserDefinedToolTip selects the language text
               ' keyed "AcademicYearTerm_ToolTip".
               Dim sDsc As String = UserDefinedToolTip("AcademicYearTerm")
               If sDsc = "" Then
                   sDsc = XperiosLanguage.GetLanguageString("AcademicYearTerm_ToolTip", "Enter Academic Year Term")
               End If
               Return sDsc
           End Get
       End Property


       ''' <summary>
       ''' Nullable Guid field; reads and writes go through ItemModel.ActivityPlanYear, and a change
       ''' also refreshes ActivityPlanYear_Visible because visibility in ViewMode 0 follows
       ''' HasValue.
       ''' </summary>
       <VSEditor("", "ActivityPlanYear")> _
       Public Property ActivityPlanYear As Guid?
           Get
               If Bootstrapper.IsDesignMode Then
                   Return Guid.Parse("00000000-0000-0000-0000-000000000000")
               End If
               If ItemModel IsNot Nothing Then
                   If ItemModel.ActivityPlanYear.HasValue Then
                       Return ItemModel.ActivityPlanYear
                   Else
                       Return Nothing
                   End If
               Else
                   Return Nothing
               End If

           End Get

           Set(value As Guid?)
               ' Assignments made before ItemModel is set are lost, since nothing is buffered on
               ' the view model.
               If ItemModel IsNot Nothing Then
                   Dim oldVal As Guid? = ItemModel.ActivityPlanYear
                   If ChangePropertyValue(ItemModel.ActivityPlanYear, value, NameOf(ActivityPlanYear)) Then
                       RaisePropertyChanged(NameOf(ActivityPlanYear))
                       RaisePropertyChanged(NameOf(ActivityPlanYear_Visible))
                   End If
                   ' Marks the underlying model even if ChangePropertyValue returned False, so
                   ' assigning any value counts as an edit for save logic that reads the model's
                   ' modified state.
                   DirectCast(ItemModel, BaseModel).MarkAsModified()
           If Attached Then ParentCollection.Modified = True
           Modified = True
                   PropertyModified(Of Guid?)(NameOf(ActivityPlanYear), oldVal, True)
               End If
           End Set

       End Property


       Public ReadOnly Property ActivityPlanYear_Label As String
           Get
               Dim sDsc As String = ""

               If Not UserGetLabelDsc("ActivityPlanYear", sDsc) Then
                   sDsc = XperiosLanguage.GetLanguageString("ActivityPlanYear", "Activity Plan Year")
               End If
               Return sDsc
           End Get
       End Property

       ''' <summary>
       ''' Checkbox front for ActivityPlanYear; reading it is equivalent to testing the field for a
       ''' value.
       ''' </summary>
       Public Property ActivityPlanYear_IsChecked As Boolean
           Get
               Return ActivityPlanYear.HasValue
           End Get
           Set(value As Boolean)
               Dim oldVal As Boolean = ActivityPlanYear.HasValue
               If value = False Then
                   ActivityPlanYear = Nothing
               Else
                   ActivityPlanYear = Nothing
               End If
               RaisePropertyChanged(NameOf(ActivityPlanYear_IsChecked))
               RaisePropertyChanged(NameOf(ActivityPlanYear_Visible))
               PropertyModified(Of Boolean)(NameOf(ActivityPlanYear_IsChecked), oldVal, True)
           End Set
       End Property

       Public ReadOnly Property ActivityPlanYear_Visible As Boolean
           Get

               ' The hook is keyed by the property name string "ActivityPlanYear", so user code
               ' must use the same spelling to override this field's visibility.
               Select Case UserCodeCheckVisibility("ActivityPlanYear")

                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False

                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True

                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       ' Example: in ViewMode 0 an empty plan year is hidden, and once a key is
                       ' stored it becomes visible after the setter's _Visible notification.
                       If ViewMode = 0 Then
                           If Not ActivityPlanYear.HasValue Then
                               Return False
                           Else
                               Return True
                           End If
                       Else
                           Return True
                       End If
               End Select

               Return False
           End Get
       End Property

       Public ReadOnly Property ActivityPlanYear_ToolTip As String
           Get
               Dim sDsc As String = UserDefinedToolTip("ActivityPlanYear")
               If sDsc = "" Then
                   sDsc = XperiosLanguage.GetLanguageString("ActivityPlanYear_ToolTip", "Enter Activity Plan Year")
               End If
               Return sDsc
           End Get
       End Property


       ''' <summary>
       ''' Integer field. Returning Nothing from an Integer getter yields 0, so 0 means both "no
       ''' model" and "stored zero"; there is no separate null state and no _IsChecked companion.
       ''' </summary>
       <VSEditor("", "ActivityRateDuration")> _
       Public Property ActivityRateDuration As Integer
           Get
               ' Design mode returns 1, a non-zero value, so ActivityRateDuration_Visible
               ' evaluates as visible in ViewMode 0 in the designer.
               If Bootstrapper.IsDesignMode Then
                   Return 1
               End If
               If ItemModel IsNot Nothing Then
                   Return ItemModel.ActivityRateDuration
               Else
                   ' For an Integer, Nothing converts to 0.
                   Return Nothing
               End If

           End Get

           Set(value As Integer)
               If ItemModel IsNot Nothing Then
                   Dim oldVal As Integer = ItemModel.ActivityRateDuration
                   ' Integer comparison and update are delegated to ChangePropertyValue; only a
                   ' True result raises the ActivityRateDuration notification.
                   If ChangePropertyValue(ItemModel.ActivityRateDuration, value, NameOf(ActivityRateDuration)) Then
                       RaisePropertyChanged(NameOf(ActivityRateDuration))
                   End If
                   DirectCast(ItemModel, BaseModel).MarkAsModified()
           If Attached Then ParentCollection.Modified = True
           Modified = True
                   ' PropertyModified is instantiated for Integer here, matching the field type,
                   ' with the pre-change value, for example 30 when changing 30 to 45.
                   PropertyModified(Of Integer)(NameOf(ActivityRateDuration), oldVal, True)
               End If
           End Set

       End Property


       Public ReadOnly Property ActivityRateDuration_Label As String
           Get
               Dim sDsc As String = ""

               If Not UserGetLabelDsc("ActivityRateDuration", sDsc) Then
                   sDsc = XperiosLanguage.GetLanguageString("ActivityRateDuration", "Activity Rate Duration")
               End If
               Return sDsc
           End Get
       End Property

       ''' <summary>
       ''' Visibility for this Integer field treats 0 as empty. Example in ViewMode 0 with
       ''' Notspecified: 0 gives False, 45 gives True, and -5 gives True because only equality with
       ''' 0 is tested.
       ''' </summary>
       Public ReadOnly Property ActivityRateDuration_Visible As Boolean
           Get

               Select Case UserCodeCheckVisibility("ActivityRateDuration")

                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False

                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True

                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       If ViewMode = 0 Then
                           ' Comparing an Integer with Nothing is a comparison with 0.
                           If ActivityRateDuration = Nothing Then
                               Return False
                           Else
                               Return True
                           End If
                       Else
                           Return True
                       End If
               End Select

               Return False
           End Get
       End Property

       Public ReadOnly Property ActivityRateDuration_ToolTip As String
           Get
               ' Tooltip lookup order is the same as for the other fields: user-defined text
               ' first, then the key "ActivityRateDuration_ToolTip".
               Dim sDsc As String = UserDefinedToolTip("ActivityRateDuration")
               If sDsc = "" Then
                   sDsc = XperiosLanguage.GetLanguageString("ActivityRateDuration_ToolTip", "Enter Activity Rate Duration")
               End If
               Return sDsc
           End Get
       End Property


       ''' <summary>
       ''' Decimal money field with a formatted companion. With no model the getter gives 0D,
       ''' indistinguishable from a stored zero payment.
       ''' </summary>
       <VSEditor("", "AdhocPayment")> _
       Public Property AdhocPayment As Decimal
           Get
               If Bootstrapper.IsDesignMode Then
                   ' Decimal.One in design mode gives a non-zero amount, so the formatted and
                   ' visibility companions show a value in the designer.
                   Return Decimal.One
               End If
               If ItemModel IsNot Nothing Then
                   Return ItemModel.AdhocPayment
               Else
                   Return Nothing
               End If

           End Get

           Set(value As Decimal)
               If ItemModel IsNot Nothing Then
                   Dim oldVal As Decimal = ItemModel.AdhocPayment
                   ' When the amount changes, both the raw value and AdhocPayment_Formatted are
                   ' notified, since the formatted string is computed from AdhocPayment on every
                   ' read.
                   If ChangePropertyValue(ItemModel.AdhocPayment, value, NameOf(AdhocPayment)) Then
                       RaisePropertyChanged(NameOf(AdhocPayment))
                       ' There is no AdhocPayment_Visible notification here, so visibility bound
                       ' to this field is re-read only when something else raises it.
                       RaisePropertyChanged(NameOf(AdhocPayment_Formatted))
                   End If
                   DirectCast(ItemModel, BaseModel).MarkAsModified()
           If Attached Then ParentCollection.Modified = True
           Modified = True
                   PropertyModified(Of Decimal)(NameOf(AdhocPayment), oldVal, True)
               End If
           End Set

       End Property


       ''' <summary>
       ''' Formatted text for display: user code may supply its own string; otherwise the amount is
       ''' formatted with the "c" currency specifier.
       ''' </summary>
       Public ReadOnly Property AdhocPayment_Formatted As String
           Get
               Dim sDsc As String = ""

               ' UserGetFormattedValue returns True when it has produced the display text in sDsc;
               ' only on False is the built-in currency format applied.
               If Not UserGetFormattedValue("AdhocPayment", sDsc) Then
                   ' String.Format without a provider uses the current culture, so 12.5 renders as
                   ' "$12.50" under en-US and with that culture's own symbol and separators
                   ' elsewhere; 0 (including the no-model case) renders as a zero amount, not as
                   ' an empty string.
                   sDsc = String.Format("{0:c}", AdhocPayment)
               End If
               Return sDsc
           End Get
       End Property
       Public ReadOnly Property AdhocPayment_Label As String
           Get
               Dim sDsc As String = ""

               If Not UserGetLabelDsc("AdhocPayment", sDsc) Then
                   sDsc = XperiosLanguage.GetLanguageString("AdhocPayment", "Adhoc Payment")
               End If
               Return sDsc
           End Get
       End Property

       ''' <summary>
       ''' Decimal visibility treats 0 as empty in ViewMode 0; a negative adjustment such as -3.50
       ''' counts as a value and is shown.
       ''' </summary>
       Public ReadOnly Property AdhocPayment_Visible As Boolean
           Get

               Select Case UserCodeCheckVisibility("AdhocPayment")

                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False

                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True

                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       If ViewMode = 0 Then
                           ' Decimal comparison with Nothing is a comparison with 0D.
                           If AdhocPayment = Nothing Then
                               Return False
                           Else
                               Return True
                           End If
                       Else
                           Return True
                       End If
               End Select

               Return False
           End Get
       End Property

       Public ReadOnly Property AdhocPayment_ToolTip As String
           Get
               Dim sDsc As String = UserDefinedToolTip("AdhocPayment")
               If sDsc = "" Then
                   sDsc = XperiosLanguage.GetLanguageString("AdhocPayment_ToolTip", "Enter Adhoc Payment")
               End If
               Return sDsc
           End Get
       End Property


       ''' <summary>
       ''' Boolean flag field. False and "no model" look the same to callers, since Nothing converts
       ''' to False for Boolean.
       ''' </summary>
       <VSEditor("", "AllDayEvent")> _
       Public Property AllDayEvent As Boolean
           Get
               If Bootstrapper.IsDesignMode Then
                   ' Design mode returns Nothing, which for Boolean is False, unlike the Integer
                   ' and Decimal fields that return 1.
                   Return Nothing
               End If
               If ItemModel IsNot Nothing Then
                   Return ItemModel.AllDayEvent
               Else
                   Return Nothing
               End If

           End Get

           Set(value As Boolean)
               If ItemModel IsNot Nothing Then
                   Dim oldVal As Boolean = ItemModel.AllDayEvent
                   ' Only the AllDayEvent notification is raised on change; the visibility of
                   ' Boolean fields does not depend on their value, so no _Visible notification is
                   ' needed.
                   If ChangePropertyValue(ItemModel.AllDayEvent, value, NameOf(AllDayEvent)) Then
                       RaisePropertyChanged(NameOf(AllDayEvent))
                   End If
                   DirectCast(ItemModel, BaseModel).MarkAsModified()
           If Attached Then ParentCollection.Modified = True
           Modified = True
                   PropertyModified(Of Boolean)(NameOf(AllDayEvent), oldVal, True)
               End If
           End Set

       End Property


       Public ReadOnly Property AllDayEvent_Label As String
           Get
               Dim sDsc As String = ""

               If Not UserGetLabelDsc("AllDayEvent", sDsc) Then
                   sDsc = XperiosLanguage.GetLanguageString("AllDayEvent", "All Day Event")
               End If
               Return sDsc
           End Get
       End Property

       ''' <summary>
       ''' For Boolean fields the Notspecified case is visible in every ViewMode, since False is a
       ''' meaningful answer rather than an empty value; only the user-code hook can hide the field.
       ''' </summary>
       Public ReadOnly Property AllDayEvent_Visible As Boolean
           Get

               Select Case UserCodeCheckVisibility("AllDayEvent")

                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False

                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True

                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       ' Both ViewMode branches return True, so for this field the mode has no
                       ' effect on visibility.
                       If ViewMode = 0 Then
                           Return True
                       Else
                           Return True
                       End If
               End Select

               Return False
           End Get
       End Property

       Public ReadOnly Property AllDayEvent_ToolTip As String
           Get
               Dim sDsc As String = UserDefinedToolTip("AllDayEvent")
               If sDsc = "" Then
                   sDsc = XperiosLanguage.GetLanguageString("AllDayEvent_ToolTip", "Enter All Day Event")
               End If
               Return sDsc
           End Get
       End Property


       ''' <summary>
       ''' Nullable Guid reference field following the AcademicYear pattern, including the paired
       ''' Assessment_IsChecked and the HasValue-based visibility in ViewMode 0.
       ''' </summary>
       <VSEditor("", "Assessment")> _
       Public Property Assessment As Guid?
           Get
               If Bootstrapper.IsDesignMode Then
                   Return Guid.Parse("00000000-0000-0000-0000-000000000000")
               End If
               If ItemModel IsNot Nothing Then
                   If ItemModel.Assessment.HasValue Then
                       Return ItemModel.Assessment
                   Else
                       Return Nothing
                   End If
               Else
                   Return Nothing
               End If

           End Get

           Set(value As Guid?)
               If ItemModel IsNot Nothing Then
                   ' The captured value may be Nothing when no assessment was linked, and it is
                   ' passed as such to PropertyModified.
                   Dim oldVal As Guid? = ItemModel.Assessment
                   If ChangePropertyValue(ItemModel.Assessment, value, NameOf(Assessment)) Then
                       RaisePropertyChanged(NameOf(Assessment))
                       RaisePropertyChanged(NameOf(Assessment_Visible))
                   End If
                   DirectCast(ItemModel, BaseModel).MarkAsModified()
           If Attached Then ParentCollection.Modified = True
           Modified = True
                   PropertyModified(Of Guid?)(NameOf(Assessment), oldVal, True)
               End If
           End Set

       End Property


       Public ReadOnly Property Assessment_Label As String
           Get
               Dim sDsc As String = ""

               If Not UserGetLabelDsc("Assessment", sDsc) Then
                   sDsc = XperiosLanguage.GetLanguageString("Assessment", "Assessment")
               End If
               Return sDsc
           End Get
       End Property

       ''' <summary>
       ''' Checkbox reports whether an assessment key is present; its setter raises both its own
       ''' notification and Assessment_Visible so bound views re-evaluate together.
       ''' </summary>
       Public Property Assessment_IsChecked As Boolean
           Get
               Return Assessment.HasValue
           End Get
           Set(value As Boolean)
               Dim oldVal As Boolean = Assessment.HasValue
               If value = False Then
                   Assessment = Nothing
               Else
                   Assessment = Nothing
               End If
               RaisePropertyChanged(NameOf(Assessment_IsChecked))
               RaisePropertyChanged(NameOf(Assessment_Visible))
               PropertyModified(Of Boolean)(NameOf(Assessment_IsChecked), oldVal, True)
           End Set
       End Property

       Public ReadOnly Property Assessment_Visible As Boolean
           Get

               Select Case UserCodeCheckVisibility("Assessment")

                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False

                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True

                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       If ViewMode = 0 Then
                           ' A missing assessment hides the field only in ViewMode 0 when user
                           ' code has not forced visibility.
                           If Not Assessment.HasValue Then
                               Return False
                           Else
                               Return True
                           End If
                       Else
                           Return True
                       End If
               End Select

               Return False
           End Get
       End Property

       Public ReadOnly Property Assessment_ToolTip As String
           Get
               Dim sDsc As String = UserDefinedToolTip("Assessment")
               If sDsc = "" Then
                   sDsc = XperiosLanguage.GetLanguageString("Assessment_ToolTip", "Enter Assessment")
               End If
               Return sDsc
           End Get
       End Property


       ''' <summary>
       ''' Nullable Guid field for the centre key; Nothing covers both an unset value and a missing
       ''' model.
       ''' </summary>
       <VSEditor("", "CentreID")> _
       Public Property CentreID As Guid?
           Get
               If Bootstrapper.IsDesignMode Then
                   Return Guid.Parse("00000000-0000-0000-0000-000000000000")
               End If
               If ItemModel IsNot Nothing Then
                   If ItemModel.CentreID.HasValue Then
                       Return ItemModel.CentreID
                   Else
                       Return Nothing
                   End If
               Else
                   Return Nothing
               End If

           End Get

           Set(value As Guid?)
               If ItemModel IsNot Nothing Then
                   Dim oldVal As Guid? = ItemModel.CentreID
                   ' ChangePropertyValue decides whether the value changed and the two
                   ' notifications are due; the modified flags that follow do not depend on its
                   ' result.
                   If ChangePropertyValue(ItemModel.CentreID, value, NameOf(CentreID)) Then
                       RaisePropertyChanged(NameOf(CentreID))
                       RaisePropertyChanged(NameOf(CentreID_Visible))
                   End If
                   DirectCast(ItemModel, BaseModel).MarkAsModified()
           If Attached Then ParentCollection.Modified = True
           Modified = True
                   PropertyModified(Of Guid?)(NameOf(CentreID), oldVal, True)
               End If
           End Set

       End Property


       Public ReadOnly Property CentreID_Label As String
           Get
               Dim sDsc As String = ""

               If Not UserGetLabelDsc("CentreID", sDsc) Then
                   sDsc = XperiosLanguage.GetLanguageString("CentreID", "Centre ID")
               End If
               Return sDsc
           End Get
       End Property

       ''' <summary>
       ''' Mirrors CentreID.HasValue; every read runs the CentreID getter, including its design-mode
       ''' branch.
       ''' </summary>
       Public Property CentreID_IsChecked As Boolean
           Get
               Return CentreID.HasValue
           End Get
           Set(value As Boolean)
               Dim oldVal As Boolean = CentreID.HasValue
               If value = False Then
                   CentreID = Nothing
               Else
                   CentreID = Nothing
               End If
               RaisePropertyChanged(NameOf(CentreID_IsChecked))
               RaisePropertyChanged(NameOf(CentreID_Visible))
               PropertyModified(Of Boolean)(NameOf(CentreID_IsChecked), oldVal, True)
           End Set
       End Property

       ''' <summary>
       ''' Visible unless user code hides it, except that in ViewMode 0 a missing centre key hides
       ''' it.
       ''' </summary>
       Public ReadOnly Property CentreID_Visible As Boolean
           Get

               Select Case UserCodeCheckVisibility("CentreID")

                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False

                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True

                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       If ViewMode = 0 Then
                           If Not CentreID.HasValue Then
                               Return False
                           Else
                               Return True
                           End If
                       Else
                           Return True
                       End If
               End Select

               Return False
           End Get
       End Property

       Public ReadOnly Property CentreID_ToolTip As String
           Get
               Dim sDsc As String = UserDefinedToolTip("CentreID")
               If sDsc = "" Then
                   sDsc = XperiosLanguage.GetLanguageString("CentreID_ToolTip", "Enter Centre ID")
               End If
               Return sDsc
           End Get
       End Property


       ''' <summary>
       ''' Nullable Guid field; same read, write, checkbox and visibility rules as the other Guid?
       ''' fields above.
       ''' </summary>
       <VSEditor("", "ConsultationEventBooking")> _
       Public Property ConsultationEventBooking As Guid?
           Get
               If Bootstrapper.IsDesignMode Then
                   Return Guid.Parse("00000000-0000-0000-0000-000000000000")
               End If
               If ItemModel IsNot Nothing Then
                   If ItemModel.ConsultationEventBooking.HasValue Then
                       Return ItemModel.ConsultationEventBooking
                   Else
                       Return Nothing
                   End If
               Else
                   Return Nothing
               End If

           End Get

           Set(value As Guid?)
               If ItemModel IsNot Nothing Then
                   Dim oldVal As Guid? = ItemModel.ConsultationEventBooking
                   If ChangePropertyValue(ItemModel.ConsultationEventBooking, value, NameOf(ConsultationEventBooking)) Then
                       RaisePropertyChanged(NameOf(ConsultationEventBooking))
                       RaisePropertyChanged(NameOf(ConsultationEventBooking_Visible))
                   End If
                   ' Model, item and (when attached) collection are flagged in that order on every
                   ' assignment that reaches this point.
                   DirectCast(ItemModel, BaseModel).MarkAsModified()
           If Attached Then ParentCollection.Modified = True
           Modified = True
                   PropertyModified(Of Guid?)(NameOf(ConsultationEventBooking), oldVal, True)
               End If
           End Set

       End Property


       Public ReadOnly Property ConsultationEventBooking_Label As String
           Get
               Dim sDsc As String = ""

               If Not UserGetLabelDsc("ConsultationEventBooking", sDsc) Then
                   sDsc = XperiosLanguage.GetLanguageString("ConsultationEventBooking", "Consultation Event Booking")
               End If
               Return sDsc
           End Get
       End Property

       ''' <summary>
       ''' Checkbox state is derived on each read from ConsultationEventBooking, so it is never out
       ''' of step with the field itself.
       ''' </summary>
       Public Property ConsultationEventBooking_IsChecked As Boolean
           Get
               Return ConsultationEventBooking.HasValue
           End Get
           Set(value As Boolean)
               Dim oldVal As Boolean = ConsultationEventBooking.HasValue
               If value = False Then
                   ConsultationEventBooking = Nothing
               Else
                   ConsultationEventBooking = Nothing
               End If
               RaisePropertyChanged(NameOf(ConsultationEventBooking_IsChecked))
               RaisePropertyChanged(NameOf(ConsultationEventBooking_Visible))
               PropertyModified(Of Boolean)(NameOf(ConsultationEventBooking_IsChecked), oldVal, True)
           End Set
       End Property

       Public ReadOnly Property ConsultationEventBooking_Visible As Boolean
           Get

               Select Case UserCodeCheckVisibility("ConsultationEventBooking")

                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False

                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True

                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       ' Example: ViewMode 0 with no booking key gives False; ViewMode 2 gives
                       ' True whatever the key.
                       If ViewMode = 0 Then
                           If Not ConsultationEventBooking.HasValue Then
                               Return False
                           Else
                               Return True
                           End If
                       Else
                           Return True
                       End If
               End Select

               Return False
           End Get
       End Property

       Public ReadOnly Property ConsultationEventBooking_ToolTip As String
           Get
               Dim sDsc As String = UserDefinedToolTip("ConsultationEventBooking")
               If sDsc = "" Then
                   sDsc = XperiosLanguage.GetLanguageString("ConsultationEventBooking_ToolTip", "Enter Consultation Event Booking")
               End If
               Return sDsc
           End Get
       End Property


       ''' <summary>
       ''' Nullable Guid field for the consultation session, built the same way as
       ''' ConsultationEventBooking.
       ''' </summary>
       <VSEditor("", "ConsultationEventSession")> _
       Public Property ConsultationEventSession As Guid?
           Get
               If Bootstrapper.IsDesignMode Then
                   Return Guid.Parse("00000000-0000-0000-0000-000000000000")
               End If
               If ItemModel IsNot Nothing Then
                   If ItemModel.ConsultationEventSession.HasValue Then
                       Return ItemModel.ConsultationEventSession
                   Else
                       Return Nothing
                   End If
               Else
                   Return Nothing
               End If

           End Get

           Set(value As Guid?)
               If ItemModel IsNot Nothing Then
                   Dim oldVal As Guid? = ItemModel.ConsultationEventSession
                   ' On a True result the value and its _Visible companion are notified, because
                   ' the ViewMode 0 rule depends on HasValue.
                   If ChangePropertyValue(ItemModel.ConsultationEventSession, value, NameOf(ConsultationEventSession)) Then
                       RaisePropertyChanged(NameOf(ConsultationEventSession))
                       RaisePropertyChanged(NameOf(ConsultationEventSession_Visible))
                   End If
                   DirectCast(ItemModel, BaseModel).MarkAsModified()
           If Attached Then ParentCollection.Modified = True
           Modified = True
                   PropertyModified(Of Guid?)(NameOf(ConsultationEventSession), oldVal, True)
               End If
           End Set

       End Property


       Public ReadOnly Property ConsultationEventSession_Label As String
           Get
               Dim sDsc As String = ""

               If Not UserGetLabelDsc("ConsultationEventSession", sDsc) Then
                   sDsc = XperiosLanguage.GetLanguageString("ConsultationEventSession", "Consultation Event Session")
               End If
               Return sDsc
           End Get
       End Property

       ''' <summary>
       ''' Reports whether a session key is set; the setter captures that answer before writing so
       ''' PropertyModified receives the prior checkbox state.
       ''' </summary>
       Public Property ConsultationEventSession_IsChecked As Boolean
           Get
               Return ConsultationEventSession.HasValue
           End Get
           Set(value As Boolean)
               Dim oldVal As Boolean = ConsultationEventSession.HasValue
               If value = False Then
                   ConsultationEventSession = Nothing
               Else
                   ConsultationEventSession = Nothing
               End If
               RaisePropertyChanged(NameOf(ConsultationEventSession_IsChecked))
               RaisePropertyChanged(NameOf(ConsultationEventSession_Visible))
               PropertyModified(Of Boolean)(NameOf(ConsultationEventSession_IsChecked), oldVal, True)
           End Set
       End Property

       Public ReadOnly Property ConsultationEventSession_Visible As Boolean
           Get

               Select Case UserCodeCheckVisibility("ConsultationEventSession")

                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False

                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True

                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       If ViewMode = 0 Then
                           If Not ConsultationEventSession.HasValue Then
                               Return False
                           Else
                               Return True
                           End If
                       Else
                           Return True
                       End If
               End Select

               Return False
           End Get
       End Property

       Public ReadOnly Property ConsultationEventSession_ToolTip As String
           Get
               Dim sDsc As String = UserDefinedToolTip("ConsultationEventSession")
               If sDsc = "" Then
                   sDsc = XperiosLanguage.GetLanguageString("ConsultationEventSession_ToolTip", "Enter Consultation Event Session")
               End If
               Return sDsc
           End Get
       End Property


       ''' <summary>
       ''' Integer field; 0 stands for both a missing model and a stored zero category, and the
       ''' visibility rule treats 0 as empty.
       ''' </summary>
       <VSEditor("", "ContactCategory")> _
       Public Property ContactCategory As Integer
           Get
               If Bootstrapper.IsDesignMode Then
                   Return 1
               End If
               If ItemModel IsNot Nothing Then
                   Return ItemModel.ContactCategory
               Else
                   Return Nothing
               End If

           End Get

           Set(value As Integer)
               If ItemModel IsNot Nothing Then
                   Dim oldVal As Integer = ItemModel.ContactCategory
                   ' Only ContactCategory itself is notified when ChangePropertyValue reports a
                   ' change.
                   If ChangePropertyValue(ItemModel.ContactCategory, value, NameOf(ContactCategory)) Then
                       RaisePropertyChanged(NameOf(ContactCategory))
                   End If
                   DirectCast(ItemModel, BaseModel).MarkAsModified()
           If Attached Then ParentCollection.Modified = True
           Modified = True
                   PropertyModified(Of Integer)(NameOf(ContactCategory), oldVal, True)
               End If
           End Set

       End Property


       Public ReadOnly Property ContactCategory_Label As String
           Get
               Dim sDsc As String = ""

               If Not UserGetLabelDsc("ContactCategory", sDsc) Then
                   sDsc = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
               End If
               Return sDsc
           End Get
       End Property

       ''' <summary>
       ''' In ViewMode 0 a category of 0 hides the field unless user code returns Show; any non-zero
       ''' category, including negatives, shows it.
       ''' </summary>
       Public ReadOnly Property ContactCategory_Visible As Boolean
           Get

               Select Case UserCodeCheckVisibility("ContactCategory")

                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False

                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True

                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       If ViewMode = 0 Then
                           If ContactCategory = Nothing Then
                               Return False
                           Else
                               Return True
                           End If
                       Else
                           Return True
                       End If
               End Select

               Return False
           End Get
       End Property

       Public ReadOnly Property ContactCategory_ToolTip As String
           Get
               Dim sDsc As String = UserDefinedToolTip("ContactCategory")
               If sDsc = "" Then
                   sDsc = XperiosLanguage.GetLanguageString("ContactCategory_ToolTip", "Enter Contact Category")
               End If
               Return sDsc
           End Get
       End Property


       ''' <summary>
       ''' Decimal field with a currency-formatted companion, built like AdhocPayment: design value
       ''' Decimal.One, 0 when there is no model.
       ''' </summary>
       <VSEditor("", "Cost")> _
       Public Property Cost As Decimal
           Get
               If Bootstrapper.IsDesignMode Then
                   Return Decimal.One
               End If
               If ItemModel IsNot Nothing Then
                   Return ItemModel.Cost
               Else
                   Return Nothing
               End If

           End Get

           Set(value As Decimal)
               If ItemModel IsNot Nothing Then
                   Dim oldVal As Decimal = ItemModel.Cost
                   ' Cost_Formatted is recomputed from Cost on each read, so it is notified
                   ' together with the raw value on a change.
                   If ChangePropertyValue(ItemModel.Cost, value, NameOf(Cost)) Then
                       RaisePropertyChanged(NameOf(Cost))
                       RaisePropertyChanged(NameOf(Cost_Formatted))
                   End If
                   DirectCast(ItemModel, BaseModel).MarkAsModified()
           If Attached Then ParentCollection.Modified = True
           Modified = True
                   PropertyModified(Of Decimal)(NameOf(Cost), oldVal, True)
               End If
           End Set

       End Property


       ''' <summary>
       ''' User-code formatting takes precedence; otherwise "{0:c}" applies current-culture currency
       ''' formatting, so a cost of 0 still produces a zero currency string.
       ''' </summary>
       Public ReadOnly Property Cost_Formatted As String
           Get
               Dim sDsc As String = ""

               If Not UserGetFormattedValue("Cost", sDsc) Then
                   ' Uses the current culture implicitly, whereas StartDateTime_Formatted passes
                   ' CurrentUICulture explicitly, so the two can differ when the cultures are set
                   ' differently.
                   sDsc = String.Format("{0:c}", Cost)
               End If
               Return sDsc
           End Get
       End Property
       Public ReadOnly Property Cost_Label As String
           Get
               Dim sDsc As String = ""

               If Not UserGetLabelDsc("Cost", sDsc) Then
                   sDsc = XperiosLanguage.GetLanguageString("Cost", "Cost")
               End If
               Return sDsc
           End Get
       End Property

       ''' <summary>
       ''' Example for ViewMode 0 with Notspecified: Cost 0 gives False and Cost 15.75 gives True;
       ''' in other ViewModes it is always True.
       ''' </summary>
       Public ReadOnly Property Cost_Visible As Boolean
           Get

               Select Case UserCodeCheckVisibility("Cost")

                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False

                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True

                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       If ViewMode = 0 Then
                           If Cost = Nothing Then
                               Return False
                           Else
                               Return True
                           End If
                       Else
                           Return True
                       End If
               End Select

               Return False
           End Get
       End Property

       Public ReadOnly Property Cost_ToolTip As String
           Get
               Dim sDsc As String = UserDefinedToolTip("Cost")
               If sDsc = "" Then
                   sDsc = XperiosLanguage.GetLanguageString("Cost_ToolTip", "Enter Cost")
               End If
               Return sDsc
           End Get
       End Property


       ''' <summary>
       ''' Text field. The VSEditor attribute carries MaxLength 1000, but the setter itself does not
       ''' check length, so any enforcement must come from whatever reads the attribute.
       ''' </summary>
       <VSEditor("", "Description", MaxLength:=1000)> _
       Public Property Description As String
           Get
               If Bootstrapper.IsDesignMode Then
                   ' Design mode returns a fixed literal string so bound text shows content in the
                   ' designer.
                   Return "(Description Value)"
               End If
               If ItemModel IsNot Nothing Then
                   Return ItemModel.Description
               Else
                   Return Nothing
               End If

           End Get

           Set(value As String)
               ' Assigning Nothing is ignored before any other check, so this property can never
               ' be set to Nothing through the view model; use "" to blank it. No notifications or
               ' modified flags are raised for a Nothing assignment.
               If value Is Nothing Then Return
               If ItemModel IsNot Nothing Then
                   Dim oldVal As String = ItemModel.Description
                   ' Non-Nothing strings, including "", go through ChangePropertyValue; only a
                   ' True result raises the Description notification.
                   If ChangePropertyValue(ItemModel.Description, value, NameOf(Description)) Then
                       RaisePropertyChanged(NameOf(Description))
                   End If
                   DirectCast(ItemModel, BaseModel).MarkAsModified()
           If Attached Then ParentCollection.Modified = True
           Modified = True
                   PropertyModified(Of String)(NameOf(Description), oldVal, True)
               End If
           End Set

       End Property


       Public ReadOnly Property Description_Label As String
           Get
               Dim sDsc As String = ""

               If Not UserGetLabelDsc("Description", sDsc) Then
                   sDsc = XperiosLanguage.GetLanguageString("Description", "Description")
               End If
               Return sDsc
           End Get
       End Property

       ''' <summary>
       ''' Text fields count as empty when equal to "". In ViewMode 0, "" or Nothing hides the
       ''' field, while " " (a single space) shows it because it is not equal to "".
       ''' </summary>
       Public ReadOnly Property Description_Visible As Boolean
           Get

               Select Case UserCodeCheckVisibility("Description")

                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False

                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True

                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       If ViewMode = 0 Then
                           ' The VB string = operator treats Nothing as "", so a missing model
                           ' also hides the field here.
                           If Description = "" Then
                               Return False
                           Else
                               Return True
                           End If
                       Else
                           Return True
                       End If
               End Select

               Return False
           End Get
       End Property

       Public ReadOnly Property Description_ToolTip As String
           Get
               Dim sDsc As String = UserDefinedToolTip("Description")
               If sDsc = "" Then
                   sDsc = XperiosLanguage.GetLanguageString("Description_ToolTip", "Enter Description")
               End If
               Return sDsc
           End Get
       End Property


       ''' <summary>
       ''' Text field with MaxLength 1 in its VSEditor attribute; the setter does not trim or
       ''' validate length itself.
       ''' </summary>
       <VSEditor("", "DiaryEntryType", MaxLength:=1)> _
       Public Property DiaryEntryType As String
           Get
               If Bootstrapper.IsDesignMode Then
                   Return "(DiaryEntryType Value)"
               End If
               If ItemModel IsNot Nothing Then
                   Return ItemModel.DiaryEntryType
               Else
                   Return Nothing
               End If

           End Get

           Set(value As String)
               ' Nothing is rejected before the model check, so the entry type can only be blanked
               ' with "".
               If value Is Nothing Then Return
               If ItemModel IsNot Nothing Then
                   Dim oldVal As String = ItemModel.DiaryEntryType
                   If ChangePropertyValue(ItemModel.DiaryEntryType, value, NameOf(DiaryEntryType)) Then
                       RaisePropertyChanged(NameOf(DiaryEntryType))
                   End If
                   DirectCast(ItemModel, BaseModel).MarkAsModified()
           If Attached Then ParentCollection.Modified = True
           Modified = True
                   PropertyModified(Of String)(NameOf(DiaryEntryType), oldVal, True)
               End If
           End Set

       End Property


       Public ReadOnly Property DiaryEntryType_Label As String
           Get
               Dim sDsc As String = ""

               If Not UserGetLabelDsc("DiaryEntryType", sDsc) Then
                   sDsc = XperiosLanguage.GetLanguageString("DiaryEntryType", "Diary Entry Type")
               End If
               Return sDsc
           End Get
       End Property

       ''' <summary>
       ''' A blank entry type hides the field in ViewMode 0 unless user code returns Show.
       ''' </summary>
       Public ReadOnly Property DiaryEntryType_Visible As Boolean
           Get

               Select Case UserCodeCheckVisibility("DiaryEntryType")

                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False

                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True

                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       If ViewMode = 0 Then
                           If DiaryEntryType = "" Then
                               Return False
                           Else
                               Return True
                           End If
                       Else
                           Return True
                       End If
               End Select

               Return False
           End Get
       End Property

       Public ReadOnly Property DiaryEntryType_ToolTip As String
           Get
               Dim sDsc As String = UserDefinedToolTip("DiaryEntryType")
               If sDsc = "" Then
                   sDsc = XperiosLanguage.GetLanguageString("DiaryEntryType_ToolTip", "Enter Diary Entry Type")
               End If
               Return sDsc
           End Get
       End Property


       ''' <summary>
       ''' Non-nullable Guid key. The getter returns Nothing when there is no model, which for Guid
       ''' is the structure's default value, and there is no _IsChecked companion because the field
       ''' cannot be null.
       ''' </summary>
       <VSEditor("", "DiaryID")> _
       Public Property DiaryID As Guid
           Get
               If Bootstrapper.IsDesignMode Then
                   Return Guid.Parse("00000000-0000-0000-0000-000000000000")
               End If
               If ItemModel IsNot Nothing Then
                   Return ItemModel.DiaryID
               Else
                   Return Nothing
               End If

           End Get

           Set(value As Guid)
               If ItemModel IsNot Nothing Then
                   Dim oldVal As Guid = ItemModel.DiaryID
                   ' Only DiaryID is notified on change; its visibility does not depend on its
                   ' value.
                   If ChangePropertyValue(ItemModel.DiaryID, value, NameOf(DiaryID)) Then
                       RaisePropertyChanged(NameOf(DiaryID))
                   End If
                   DirectCast(ItemModel, BaseModel).MarkAsModified()
           If Attached Then ParentCollection.Modified = True
           Modified = True
                   ' PropertyModified is instantiated for Guid (not Guid?) to match the field
                   ' type.
                   PropertyModified(Of Guid)(NameOf(DiaryID), oldVal, True)
               End If
           End Set

       End Property


       Public ReadOnly Property DiaryID_Label As String
           Get
               Dim sDsc As String = ""

               If Not UserGetLabelDsc("DiaryID", sDsc) Then
                   sDsc = XperiosLanguage.GetLanguageString("DiaryID", "Diary ID")
               End If
               Return sDsc
           End Get
       End Property

       ''' <summary>
       ''' Unless user code hides it, the key is always visible, in every ViewMode and whatever
       ''' value it holds.
       ''' </summary>
       Public ReadOnly Property DiaryID_Visible As Boolean
           Get

               Select Case UserCodeCheckVisibility("DiaryID")

                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False

                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True

                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       If ViewMode = 0 Then
                           Return True
                       Else
                           Return True
                       End If
               End Select

               Return False
           End Get
       End Property

       Public ReadOnly Property DiaryID_ToolTip As String
           Get
               Dim sDsc As String = UserDefinedToolTip("DiaryID")
               If sDsc = "" Then
                   sDsc = XperiosLanguage.GetLanguageString("DiaryID_ToolTip", "Enter Diary ID")
               End If
               Return sDsc
           End Get
       End Property


       ''' <summary>
       ''' Integer field handled like ActivityRateDuration: 0 for no model, 1 in design mode, and 0
       ''' treated as empty for visibility.
       ''' </summary>
       <VSEditor("", "Duration")> _
       Public Property Duration As Integer
           Get
               If Bootstrapper.IsDesignMode Then
                   Return 1
               End If
               If ItemModel IsNot Nothing Then
                   Return ItemModel.Duration
               Else
                   Return Nothing
               End If

           End Get

           Set(value As Integer)
               If ItemModel IsNot Nothing Then
                   Dim oldVal As Integer = ItemModel.Duration
                   ' A True result raises only the Duration notification; Duration_Visible is not
                   ' re-raised here.
                   If ChangePropertyValue(ItemModel.Duration, value, NameOf(Duration)) Then
                       RaisePropertyChanged(NameOf(Duration))
                   End If
                   DirectCast(ItemModel, BaseModel).MarkAsModified()
           If Attached Then ParentCollection.Modified = True
           Modified = True
                   PropertyModified(Of Integer)(NameOf(Duration), oldVal, True)
               End If
           End Set

       End Property


       Public ReadOnly Property Duration_Label As String
           Get
               Dim sDsc As String = ""

               If Not UserGetLabelDsc("Duration", sDsc) Then
                   sDsc = XperiosLanguage.GetLanguageString("Duration", "Duration")
               End If
               Return sDsc
           End Get
       End Property

       ''' <summary>
       ''' Example in ViewMode 0 with Notspecified: Duration 0 gives False and Duration 60 gives
       ''' True; other ViewModes give True.
       ''' </summary>
       Public ReadOnly Property Duration_Visible As Boolean
           Get

               Select Case UserCodeCheckVisibility("Duration")

                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False

                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True

                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       If ViewMode = 0 Then
                           If Duration = Nothing Then
                               Return False
                           Else
                               Return True
                           End If
                       Else
                           Return True
                       End If
               End Select

               Return False
           End Get
       End Property

       Public ReadOnly Property Duration_ToolTip As String
           Get
               Dim sDsc As String = UserDefinedToolTip("Duration")
               If sDsc = "" Then
                   sDsc = XperiosLanguage.GetLanguageString("Duration_ToolTip", "Enter Duration")
               End If
               Return sDsc
           End Get
       End Property


       ''' <summary>
       ''' Text field with MaxLength 30 in its attribute. Unlike most text fields here, a change
       ''' also refreshes FirstName_Visible.
       ''' </summary>
       <VSEditor("", "FirstName", MaxLength:=30)> _
       Public Property FirstName As String
           Get
               If Bootstrapper.IsDesignMode Then
                   Return "(FirstName Value)"
               End If
               If ItemModel IsNot Nothing Then
                   Return ItemModel.FirstName
               Else
                   Return Nothing
               End If

           End Get

           Set(value As String)
               ' Nothing assignments are discarded up front; "" is accepted and stored.
               If value Is Nothing Then Return
               If ItemModel IsNot Nothing Then
                   Dim oldVal As String = ItemModel.FirstName
                   If ChangePropertyValue(ItemModel.FirstName, value, NameOf(FirstName)) Then
                       RaisePropertyChanged(NameOf(FirstName))
                       ' Raised because FirstName_Visible in ViewMode 0 depends on the name being
                       ' non-empty; clearing the name to "" hides it immediately.
                       RaisePropertyChanged(NameOf(FirstName_Visible))
                   End If
                   DirectCast(ItemModel, BaseModel).MarkAsModified()
           If Attached Then ParentCollection.Modified = True
           Modified = True
                   PropertyModified(Of String)(NameOf(FirstName), oldVal, True)
               End If
           End Set

       End Property


       Public ReadOnly Property FirstName_Label As String
           Get
               Dim sDsc As String = ""

               If Not UserGetLabelDsc("FirstName", sDsc) Then
                   sDsc = XperiosLanguage.GetLanguageString("FirstName", "First Name")
               End If
               Return sDsc
           End Get
       End Property

       ''' <summary>
       ''' Example: ViewMode 0, name "" gives False; after it is set to a non-empty name, the
       ''' setter's notification makes it re-evaluate to True.
       ''' </summary>
       Public ReadOnly Property FirstName_Visible As Boolean
           Get

               Select Case UserCodeCheckVisibility("FirstName")

                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False

                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True

                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       If ViewMode = 0 Then
                           If FirstName = "" Then
                               Return False
                           Else
                               Return True
                           End If
                       Else
                           Return True
                       End If
               End Select

               Return False
           End Get
       End Property

       Public ReadOnly Property FirstName_ToolTip As String
           Get
               Dim sDsc As String = UserDefinedToolTip("FirstName")
               If sDsc = "" Then
                   sDsc = XperiosLanguage.GetLanguageString("FirstName_ToolTip", "Enter First Name")
               End If
               Return sDsc
           End Get
       End Property


       ''' <summary>
       ''' Text field with MaxLength 30 in its attribute, paired with FirstName; its setter likewise
       ''' refreshes LastName_Visible.
       ''' </summary>
       <VSEditor("", "LastName", MaxLength:=30)> _
       Public Property LastName As String
           Get
               If Bootstrapper.IsDesignMode Then
                   Return "(LastName Value)"
               End If
               If ItemModel IsNot Nothing Then
                   Return ItemModel.LastName
               Else
                   Return Nothing
               End If

           End Get

           Set(value As String)
               If value Is Nothing Then Return
               If ItemModel IsNot Nothing Then
                   Dim oldVal As String = ItemModel.LastName
                   If ChangePropertyValue(ItemModel.LastName, value, NameOf(LastName)) Then
                       RaisePropertyChanged(NameOf(LastName))
                       ' Keeps visibility in step with the value, since LastName_Visible compares
                       ' the name with "" in ViewMode 0.
                       RaisePropertyChanged(NameOf(LastName_Visible))
                   End If
                   DirectCast(ItemModel, BaseModel).MarkAsModified()
           If Attached Then ParentCollection.Modified = True
           Modified = True
                   PropertyModified(Of String)(NameOf(LastName), oldVal, True)
               End If
           End Set

       End Property


       Public ReadOnly Property LastName_Label As String
           Get
               Dim sDsc As String = ""

               If Not UserGetLabelDsc("LastName", sDsc) Then
                   sDsc = XperiosLanguage.GetLanguageString("LastName", "Last Name")
               End If
               Return sDsc
           End Get
       End Property

       ''' <summary>
       ''' Nothing and "" both count as empty here because of VB string equality rules.
       ''' </summary>
       Public ReadOnly Property LastName_Visible As Boolean
           Get

               Select Case UserCodeCheckVisibility("LastName")

                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False

                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True

                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       If ViewMode = 0 Then
                           If LastName = "" Then
                               Return False
                           Else
                               Return True
                           End If
                       Else
                           Return True
                       End If
               End Select

               Return False
           End Get
       End Property

       Public ReadOnly Property LastName_ToolTip As String
           Get
               Dim sDsc As String = UserDefinedToolTip("LastName")
               If sDsc = "" Then
                   sDsc = XperiosLanguage.GetLanguageString("LastName_ToolTip", "Enter Last Name")
               End If
               Return sDsc
           End Get
       End Property


       ''' <summary>
       ''' Text field with MaxLength 250 in its attribute; Nothing assignments are ignored and ""
       ''' clears it.
       ''' </summary>
       <VSEditor("", "Location", MaxLength:=250)> _
       Public Property Location As String
           Get
               If Bootstrapper.IsDesignMode Then
                   Return "(Location Value)"
               End If
               If ItemModel IsNot Nothing Then
                   Return ItemModel.Location
               Else
                   Return Nothing
               End If

           End Get

           Set(value As String)
               If value Is Nothing Then Return
               If ItemModel IsNot Nothing Then
                   Dim oldVal As String = ItemModel.Location
                   ' Only Location is notified when the value changes; Location_Visible is re-read
                   ' only when something else notifies it.
                   If ChangePropertyValue(ItemModel.Location, value, NameOf(Location)) Then
                       RaisePropertyChanged(NameOf(Location))
                   End If
                   DirectCast(ItemModel, BaseModel).MarkAsModified()
           If Attached Then ParentCollection.Modified = True
           Modified = True
                   PropertyModified(Of String)(NameOf(Location), oldVal, True)
               End If
           End Set

       End Property


       Public ReadOnly Property Location_Label As String
           Get
               Dim sDsc As String = ""

               If Not UserGetLabelDsc("Location", sDsc) Then
                   sDsc = XperiosLanguage.GetLanguageString("Location", "Location")
               End If
               Return sDsc
           End Get
       End Property

       ''' <summary>
       ''' A blank location hides the field in ViewMode 0 unless user code forces Show; any other
       ''' mode shows it.
       ''' </summary>
       Public ReadOnly Property Location_Visible As Boolean
           Get

               Select Case UserCodeCheckVisibility("Location")

                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False

                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True

                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       If ViewMode = 0 Then
                           If Location = "" Then
                               Return False
                           Else
                               Return True
                           End If
                       Else
                           Return True
                       End If
               End Select

               Return False
           End Get
       End Property

       Public ReadOnly Property Location_ToolTip As String
           Get
               Dim sDsc As String = UserDefinedToolTip("Location")
               If sDsc = "" Then
                   sDsc = XperiosLanguage.GetLanguageString("Location_ToolTip", "Enter Location")
               End If
               Return sDsc
           End Get
       End Property


       ''' <summary>
       ''' Boolean flag; False is returned both for a stored False and when there is no model, and
       ''' design mode also returns False.
       ''' </summary>
       <VSEditor("", "MadeUp")> _
       Public Property MadeUp As Boolean
           Get
               If Bootstrapper.IsDesignMode Then
                   Return Nothing
               End If
               If ItemModel IsNot Nothing Then
                   Return ItemModel.MadeUp
               Else
                   Return Nothing
               End If

           End Get

           Set(value As Boolean)
               If ItemModel IsNot Nothing Then
                   Dim oldVal As Boolean = ItemModel.MadeUp
                   ' ChangePropertyValue decides whether MadeUp is notified; the modified
                   ' bookkeeping below runs either way.
                   If ChangePropertyValue(ItemModel.MadeUp, value, NameOf(MadeUp)) Then
                       RaisePropertyChanged(NameOf(MadeUp))
                   End If
                   DirectCast(ItemModel, BaseModel).MarkAsModified()
           If Attached Then ParentCollection.Modified = True
           Modified = True
                   PropertyModified(Of Boolean)(NameOf(MadeUp), oldVal, True)
               End If
           End Set

       End Property


       Public ReadOnly Property MadeUp_Label As String
           Get
               Dim sDsc As String = ""

               If Not UserGetLabelDsc("MadeUp", sDsc) Then
                   sDsc = XperiosLanguage.GetLanguageString("MadeUp", "Made Up")
               End If
               Return sDsc
           End Get
       End Property

       ''' <summary>
       ''' Boolean fields are visible in both ViewMode branches; only UserCodeCheckVisibility
       ''' returning Hide, or an unhandled value, hides this one.
       ''' </summary>
       Public ReadOnly Property MadeUp_Visible As Boolean
           Get

               Select Case UserCodeCheckVisibility("MadeUp")

                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False

                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True

                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       If ViewMode = 0 Then
                           Return True
                       Else
                           Return True
                       End If
               End Select

               Return False
           End Get
       End Property

       Public ReadOnly Property MadeUp_ToolTip As String
           Get
               Dim sDsc As String = UserDefinedToolTip("MadeUp")
               If sDsc = "" Then
                   sDsc = XperiosLanguage.GetLanguageString("MadeUp_ToolTip", "Enter Made Up")
               End If
               Return sDsc
           End Get
       End Property


       ''' <summary>
       ''' Non-nullable Guid field for the owner key, handled like DiaryID: the default Guid when
       ''' there is no model, and no checkbox companion.
       ''' </summary>
       <VSEditor("", "Owner")> _
       Public Property Owner As Guid
           Get
               If Bootstrapper.IsDesignMode Then
                   Return Guid.Parse("00000000-0000-0000-0000-000000000000")
               End If
               If ItemModel IsNot Nothing Then
                   Return ItemModel.Owner
               Else
                   Return Nothing
               End If

           End Get

           Set(value As Guid)
               If ItemModel IsNot Nothing Then
                   Dim oldVal As Guid = ItemModel.Owner
                   If ChangePropertyValue(ItemModel.Owner, value, NameOf(Owner)) Then
                       RaisePropertyChanged(NameOf(Owner))
                   End If
                   DirectCast(ItemModel, BaseModel).MarkAsModified()
           If Attached Then ParentCollection.Modified = True
           Modified = True
                   ' Old owner key captured before the write is passed to PropertyModified with
                   ' the Guid type argument.
                   PropertyModified(Of Guid)(NameOf(Owner), oldVal, True)
               End If
           End Set

       End Property


       Public ReadOnly Property Owner_Label As String
           Get
               Dim sDsc As String = ""

               If Not UserGetLabelDsc("Owner", sDsc) Then
                   sDsc = XperiosLanguage.GetLanguageString("Owner", "Owner")
               End If
               Return sDsc
           End Get
       End Property

       ''' <summary>
       ''' Always visible unless user code hides it, whatever the owner value or ViewMode.
       ''' </summary>
       Public ReadOnly Property Owner_Visible As Boolean
           Get

               Select Case UserCodeCheckVisibility("Owner")

                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False

                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True

                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       If ViewMode = 0 Then
                           Return True
                       Else
                           Return True
                       End If
               End Select

               Return False
           End Get
       End Property

       Public ReadOnly Property Owner_ToolTip As String
           Get
               Dim sDsc As String = UserDefinedToolTip("Owner")
               If sDsc = "" Then
                   sDsc = XperiosLanguage.GetLanguageString("Owner_ToolTip", "Enter Owner")
               End If
               Return sDsc
           End Get
       End Property


       ''' <summary>
       ''' Single-character text field per its VSEditor MaxLength of 1; Nothing assignments are
       ''' ignored.
       ''' </summary>
       <VSEditor("", "PaymentType", MaxLength:=1)> _
       Public Property PaymentType As String
           Get
               If Bootstrapper.IsDesignMode Then
                   Return "(PaymentType Value)"
               End If
               If ItemModel IsNot Nothing Then
                   Return ItemModel.PaymentType
               Else
                   Return Nothing
               End If

           End Get

           Set(value As String)
               If value Is Nothing Then Return
               If ItemModel IsNot Nothing Then
                   Dim oldVal As String = ItemModel.PaymentType
                   ' On a True result only the PaymentType notification is raised.
                   If ChangePropertyValue(ItemModel.PaymentType, value, NameOf(PaymentType)) Then
                       RaisePropertyChanged(NameOf(PaymentType))
                   End If
                   DirectCast(ItemModel, BaseModel).MarkAsModified()
           If Attached Then ParentCollection.Modified = True
           Modified = True
                   PropertyModified(Of String)(NameOf(PaymentType), oldVal, True)
               End If
           End Set

       End Property


       Public ReadOnly Property PaymentType_Label As String
           Get
               Dim sDsc As String = ""

               If Not UserGetLabelDsc("PaymentType", sDsc) Then
                   sDsc = XperiosLanguage.GetLanguageString("PaymentType", "Payment Type")
               End If
               Return sDsc
           End Get
       End Property

       ''' <summary>
       ''' In ViewMode 0 an empty payment type is hidden; a one-character value such as a code
       ''' letter is shown.
       ''' </summary>
       Public ReadOnly Property PaymentType_Visible As Boolean
           Get

               Select Case UserCodeCheckVisibility("PaymentType")

                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False

                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True

                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       If ViewMode = 0 Then
                           If PaymentType = "" Then
                               Return False
                           Else
                               Return True
                           End If
                       Else
                           Return True
                       End If
               End Select

               Return False
           End Get
       End Property

       Public ReadOnly Property PaymentType_ToolTip As String
           Get
               Dim sDsc As String = UserDefinedToolTip("PaymentType")
               If sDsc = "" Then
                   sDsc = XperiosLanguage.GetLanguageString("PaymentType_ToolTip", "Enter Payment Type")
               End If
               Return sDsc
           End Get
       End Property


       ''' <summary>
       ''' Integer field; 0 for no model and 1 in design mode, with 0 treated as empty when deciding
       ''' visibility.
       ''' </summary>
       <VSEditor("", "PupilOffset")> _
       Public Property PupilOffset As Integer
           Get
               If Bootstrapper.IsDesignMode Then
                   Return 1
               End If
               If ItemModel IsNot Nothing Then
                   Return ItemModel.PupilOffset
               Else
                   Return Nothing
               End If

           End Get

           Set(value As Integer)
               If ItemModel IsNot Nothing Then
                   Dim oldVal As Integer = ItemModel.PupilOffset
                   ' Notification is limited to PupilOffset itself on a True result.
                   If ChangePropertyValue(ItemModel.PupilOffset, value, NameOf(PupilOffset)) Then
                       RaisePropertyChanged(NameOf(PupilOffset))
                   End If
                   DirectCast(ItemModel, BaseModel).MarkAsModified()
           If Attached Then ParentCollection.Modified = True
           Modified = True
                   PropertyModified(Of Integer)(NameOf(PupilOffset), oldVal, True)
               End If
           End Set

       End Property


       Public ReadOnly Property PupilOffset_Label As String
           Get
               Dim sDsc As String = ""

               If Not UserGetLabelDsc("PupilOffset", sDsc) Then
                   sDsc = XperiosLanguage.GetLanguageString("PupilOffset", "Pupil Offset")
               End If
               Return sDsc
           End Get
       End Property

       ''' <summary>
       ''' Only equality with 0 is tested, so a negative offset such as -1 is visible in ViewMode 0
       ''' while 0 is hidden.
       ''' </summary>
       Public ReadOnly Property PupilOffset_Visible As Boolean
           Get

               Select Case UserCodeCheckVisibility("PupilOffset")

                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False

                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True

                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       If ViewMode = 0 Then
                           If PupilOffset = Nothing Then
                               Return False
                           Else
                               Return True
                           End If
                       Else
                           Return True
                       End If
               End Select

               Return False
           End Get
       End Property

       Public ReadOnly Property PupilOffset_ToolTip As String
           Get
               Dim sDsc As String = UserDefinedToolTip("PupilOffset")
               If sDsc = "" Then
                   sDsc = XperiosLanguage.GetLanguageString("PupilOffset_ToolTip", "Enter Pupil Offset")
               End If
               Return sDsc
           End Get
       End Property


       ''' <summary>
       ''' Nullable Guid field for the register key, with checkbox and HasValue-driven visibility
       ''' like the other Guid? fields.
       ''' </summary>
       <VSEditor("", "RegisterKey")> _
       Public Property RegisterKey As Guid?
           Get
               If Bootstrapper.IsDesignMode Then
                   Return Guid.Parse("00000000-0000-0000-0000-000000000000")
               End If
               If ItemModel IsNot Nothing Then
                   If ItemModel.RegisterKey.HasValue Then
                       Return ItemModel.RegisterKey
                   Else
                       Return Nothing
                   End If
               Else
                   Return Nothing
               End If

           End Get

           Set(value As Guid?)
               If ItemModel IsNot Nothing Then
                   Dim oldVal As Guid? = ItemModel.RegisterKey
                   ' Both RegisterKey and RegisterKey_Visible are notified when
                   ' ChangePropertyValue reports a change.
                   If ChangePropertyValue(ItemModel.RegisterKey, value, NameOf(RegisterKey)) Then
                       RaisePropertyChanged(NameOf(RegisterKey))
                       RaisePropertyChanged(NameOf(RegisterKey_Visible))
                   End If
                   DirectCast(ItemModel, BaseModel).MarkAsModified()
           If Attached Then ParentCollection.Modified = True
           Modified = True
                   PropertyModified(Of Guid?)(NameOf(RegisterKey), oldVal, True)
               End If
           End Set

       End Property


       Public ReadOnly Property RegisterKey_Label As String
           Get
               Dim sDsc As String = ""

               If Not UserGetLabelDsc("RegisterKey", sDsc) Then
                   sDsc = XperiosLanguage.GetLanguageString("RegisterKey", "Register Key")
               End If
               Return sDsc
           End Get
       End Property

       ''' <summary>
       ''' True exactly when a register key is stored; the setter raises both this notification and
       ''' RegisterKey_Visible.
       ''' </summary>
       Public Property RegisterKey_IsChecked As Boolean
           Get
               Return RegisterKey.HasValue
           End Get
           Set(value As Boolean)
               Dim oldVal As Boolean = RegisterKey.HasValue
               If value = False Then
                   RegisterKey = Nothing
               Else
                   RegisterKey = Nothing
               End If
               RaisePropertyChanged(NameOf(RegisterKey_IsChecked))
               RaisePropertyChanged(NameOf(RegisterKey_Visible))
               PropertyModified(Of Boolean)(NameOf(RegisterKey_IsChecked), oldVal, True)
           End Set
       End Property

       ''' <summary>
       ''' Register key visibility in ViewMode 0 follows HasValue; other modes show it unless user
       ''' code hides it.
       ''' </summary>
       Public ReadOnly Property RegisterKey_Visible As Boolean
           Get

               Select Case UserCodeCheckVisibility("RegisterKey")

                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False

                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True

                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       If ViewMode = 0 Then
                           If Not RegisterKey.HasValue Then
                               Return False
                           Else
                               Return True
                           End If
                       Else
                           Return True
                       End If
               End Select

               Return False
           End Get
       End Property

       Public ReadOnly Property RegisterKey_ToolTip As String
           Get
               Dim sDsc As String = UserDefinedToolTip("RegisterKey")
               If sDsc = "" Then
                   sDsc = XperiosLanguage.GetLanguageString("RegisterKey_ToolTip", "Enter Register Key")
               End If
               Return sDsc
           End Get
       End Property


       ''' <summary>
       ''' Boolean flag; design mode and the no-model case both give False.
       ''' </summary>
       <VSEditor("", "Reminder")> _
       Public Property Reminder As Boolean
           Get
               If Bootstrapper.IsDesignMode Then
                   Return Nothing
               End If
               If ItemModel IsNot Nothing Then
                   Return ItemModel.Reminder
               Else
                   Return Nothing
               End If

           End Get

           Set(value As Boolean)
               If ItemModel IsNot Nothing Then
                   Dim oldVal As Boolean = ItemModel.Reminder
                   ' Only Reminder is notified; ReminderMinutesBeforeStart is not re-raised when
                   ' the flag changes.
                   If ChangePropertyValue(ItemModel.Reminder, value, NameOf(Reminder)) Then
                       RaisePropertyChanged(NameOf(Reminder))
                   End If
                   DirectCast(ItemModel, BaseModel).MarkAsModified()
           If Attached Then ParentCollection.Modified = True
           Modified = True
                   PropertyModified(Of Boolean)(NameOf(Reminder), oldVal, True)
               End If
           End Set

       End Property


       Public ReadOnly Property Reminder_Label As String
           Get
               Dim sDsc As String = ""

               If Not UserGetLabelDsc("Reminder", sDsc) Then
                   sDsc = XperiosLanguage.GetLanguageString("Reminder", "Reminder")
               End If
               Return sDsc
           End Get
       End Property

       ''' <summary>
       ''' Visible in every ViewMode under Notspecified, so an unset reminder still shows its
       ''' checkbox.
       ''' </summary>
       Public ReadOnly Property Reminder_Visible As Boolean
           Get

               Select Case UserCodeCheckVisibility("Reminder")

                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False

                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True

                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       If ViewMode = 0 Then
                           Return True
                       Else
                           Return True
                       End If
               End Select

               Return False
           End Get
       End Property

       Public ReadOnly Property Reminder_ToolTip As String
           Get
               Dim sDsc As String = UserDefinedToolTip("Reminder")
               If sDsc = "" Then
                   sDsc = XperiosLanguage.GetLanguageString("Reminder_ToolTip", "Enter Reminder")
               End If
               Return sDsc
           End Get
       End Property


       ''' <summary>
       ''' Integer field; 0 means no model or a zero-minute value, and it is shown in ViewMode 0
       ''' only when non-zero.
       ''' </summary>
       <VSEditor("", "ReminderMinutesBeforeStart")> _
       Public Property ReminderMinutesBeforeStart As Integer
           Get
               If Bootstrapper.IsDesignMode Then
                   Return 1
               End If
               If ItemModel IsNot Nothing Then
                   Return ItemModel.ReminderMinutesBeforeStart
               Else
                   Return Nothing
               End If

           End Get

           Set(value As Integer)
               If ItemModel IsNot Nothing Then
                   Dim oldVal As Integer = ItemModel.ReminderMinutesBeforeStart
                   ' A True result from ChangePropertyValue raises only this property's
                   ' notification.
                   If ChangePropertyValue(ItemModel.ReminderMinutesBeforeStart, value, NameOf(ReminderMinutesBeforeStart)) Then
                       RaisePropertyChanged(NameOf(ReminderMinutesBeforeStart))
                   End If
                   DirectCast(ItemModel, BaseModel).MarkAsModified()
           If Attached Then ParentCollection.Modified = True
           Modified = True
                   PropertyModified(Of Integer)(NameOf(ReminderMinutesBeforeStart), oldVal, True)
               End If
           End Set

       End Property


       Public ReadOnly Property ReminderMinutesBeforeStart_Label As String
           Get
               Dim sDsc As String = ""

               If Not UserGetLabelDsc("ReminderMinutesBeforeStart", sDsc) Then
                   sDsc = XperiosLanguage.GetLanguageString("ReminderMinutesBeforeStart", "Reminder Minutes Before Start")
               End If
               Return sDsc
           End Get
       End Property

       ''' <summary>
       ''' Example: ViewMode 0 with Notspecified and a value of 15 gives True; a value of 0 gives
       ''' False, so a zero-minute reminder lead time is hidden in that mode.
       ''' </summary>
       Public ReadOnly Property ReminderMinutesBeforeStart_Visible As Boolean
           Get

               Select Case UserCodeCheckVisibility("ReminderMinutesBeforeStart")

                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False

                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True

                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       If ViewMode = 0 Then
                           If ReminderMinutesBeforeStart = Nothing Then
                               Return False
                           Else
                               Return True
                           End If
                       Else
                           Return True
                       End If
               End Select

               Return False
           End Get
       End Property

       Public ReadOnly Property ReminderMinutesBeforeStart_ToolTip As String
           Get
               Dim sDsc As String = UserDefinedToolTip("ReminderMinutesBeforeStart")
               If sDsc = "" Then
                   sDsc = XperiosLanguage.GetLanguageString("ReminderMinutesBeforeStart_ToolTip", "Enter Reminder Minutes Before Start")
               End If
               Return sDsc
           End Get
       End Property


       ''' <summary>
       ''' Nullable Guid field for the school key, following the standard Guid? pattern with
       ''' checkbox and visibility companions.
       ''' </summary>
       <VSEditor("", "SchoolID")> _
       Public Property SchoolID As Guid?
           Get
               If Bootstrapper.IsDesignMode Then
                   Return Guid.Parse("00000000-0000-0000-0000-000000000000")
               End If
               If ItemModel IsNot Nothing Then
                   If ItemModel.SchoolID.HasValue Then
                       Return ItemModel.SchoolID
                   Else
                       Return Nothing
                   End If
               Else
                   Return Nothing
               End If

           End Get

           Set(value As Guid?)
               If ItemModel IsNot Nothing Then
                   Dim oldVal As Guid? = ItemModel.SchoolID
                   ' On change the value and SchoolID_Visible are both notified so a cleared
                   ' school key can be hidden in ViewMode 0.
                   If ChangePropertyValue(ItemModel.SchoolID, value, NameOf(SchoolID)) Then
                       RaisePropertyChanged(NameOf(SchoolID))
                       RaisePropertyChanged(NameOf(SchoolID_Visible))
                   End If
                   DirectCast(ItemModel, BaseModel).MarkAsModified()
           If Attached Then ParentCollection.Modified = True
           Modified = True
                   PropertyModified(Of Guid?)(NameOf(SchoolID), oldVal, True)
               End If
           End Set

       End Property


       Public ReadOnly Property SchoolID_Label As String
           Get
               Dim sDsc As String = ""

               If Not UserGetLabelDsc("SchoolID", sDsc) Then
                   sDsc = XperiosLanguage.GetLanguageString("SchoolID", "School ID")
               End If
               Return sDsc
           End Get
       End Property

       ''' <summary>
       ''' Reports HasValue of SchoolID on each read; the setter notifies this property and
       ''' SchoolID_Visible after writing.
       ''' </summary>
       Public Property SchoolID_IsChecked As Boolean
           Get
               Return SchoolID.HasValue
           End Get
           Set(value As Boolean)
               Dim oldVal As Boolean = SchoolID.HasValue
               If value = False Then
                   SchoolID = Nothing
               Else
                   SchoolID = Nothing
               End If
               RaisePropertyChanged(NameOf(SchoolID_IsChecked))
               RaisePropertyChanged(NameOf(SchoolID_Visible))
               PropertyModified(Of Boolean)(NameOf(SchoolID_IsChecked), oldVal, True)
           End Set
       End Property

       ''' <summary>
       ''' User code first; then in ViewMode 0 a school key must be present for the field to show.
       ''' </summary>
       Public ReadOnly Property SchoolID_Visible As Boolean
           Get

               Select Case UserCodeCheckVisibility("SchoolID")

                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False

                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True

                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       If ViewMode = 0 Then
                           If Not SchoolID.HasValue Then
                               Return False
                           Else
                               Return True
                           End If
                       Else
                           Return True
                       End If
               End Select

               Return False
           End Get
       End Property

       Public ReadOnly Property SchoolID_ToolTip As String
           Get
               Dim sDsc As String = UserDefinedToolTip("SchoolID")
               If sDsc = "" Then
                   sDsc = XperiosLanguage.GetLanguageString("SchoolID_ToolTip", "Enter School ID")
               End If
               Return sDsc
           End Get
       End Property


       ''' <summary>
       ''' Integer field; 0 for a missing model, 1 in design mode.
       ''' </summary>
       <VSEditor("", "SessionNo")> _
       Public Property SessionNo As Integer
           Get
               If Bootstrapper.IsDesignMode Then
                   Return 1
               End If
               If ItemModel IsNot Nothing Then
                   Return ItemModel.SessionNo
               Else
                   Return Nothing
               End If

           End Get

           Set(value As Integer)
               If ItemModel IsNot Nothing Then
                   Dim oldVal As Integer = ItemModel.SessionNo
                   ' A change raises only the SessionNo notification.
                   If ChangePropertyValue(ItemModel.SessionNo, value, NameOf(SessionNo)) Then
                       RaisePropertyChanged(NameOf(SessionNo))
                   End If
                   DirectCast(ItemModel, BaseModel).MarkAsModified()
           If Attached Then ParentCollection.Modified = True
           Modified = True
                   PropertyModified(Of Integer)(NameOf(SessionNo), oldVal, True)
               End If
           End Set

       End Property


       Public ReadOnly Property SessionNo_Label As String
           Get
               Dim sDsc As String = ""

               If Not UserGetLabelDsc("SessionNo", sDsc) Then
                   sDsc = XperiosLanguage.GetLanguageString("SessionNo", "Session No")
               End If
               Return sDsc
           End Get
       End Property

       ''' <summary>
       ''' A session number of 0 is hidden in ViewMode 0; 1 and above, or any negative number, is
       ''' shown.
       ''' </summary>
       Public ReadOnly Property SessionNo_Visible As Boolean
           Get

               Select Case UserCodeCheckVisibility("SessionNo")

                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False

                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True

                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       If ViewMode = 0 Then
                           If SessionNo = Nothing Then
                               Return False
                           Else
                               Return True
                           End If
                       Else
                           Return True
                       End If
               End Select

               Return False
           End Get
       End Property

       Public ReadOnly Property SessionNo_ToolTip As String
           Get
               Dim sDsc As String = UserDefinedToolTip("SessionNo")
               If sDsc = "" Then
                   sDsc = XperiosLanguage.GetLanguageString("SessionNo_ToolTip", "Enter Session No")
               End If
               Return sDsc
           End Get
       End Property


       ''' <summary>
       ''' Nullable DateTime field with formatted, checkbox and visibility companions. Nothing means
       ''' no date is set or there is no model.
       ''' </summary>
       <VSEditor("", "StartDateTime")> _
       Public Property StartDateTime As DateTime?
           Get
               If Bootstrapper.IsDesignMode Then
                   ' CDate parses the literal in design mode, so a designer-time date shows in
                   ' bound controls and the formatted text.
                   Return CDate("01-Jan-2000")
               End If
               If ItemModel IsNot Nothing Then
                   If ItemModel.StartDateTime.HasValue Then
                       Return ItemModel.StartDateTime
                   Else
                       Return Nothing
                   End If
               Else
                   Return Nothing
               End If

           End Get

           Set(value As DateTime?)
               If ItemModel IsNot Nothing Then
                   Dim oldVal As DateTime? = ItemModel.StartDateTime
                   ' A changed date notifies the raw value, the formatted text and the visibility,
                   ' since StartDateTime_Formatted and StartDateTime_Visible are both computed
                   ' from it on each read.
                   If ChangePropertyValue(ItemModel.StartDateTime, value, NameOf(StartDateTime)) Then
                       RaisePropertyChanged(NameOf(StartDateTime))
                       RaisePropertyChanged(NameOf(StartDateTime_Formatted))
                       RaisePropertyChanged(NameOf(StartDateTime_Visible))
                   End If
                   DirectCast(ItemModel, BaseModel).MarkAsModified()
           If Attached Then ParentCollection.Modified = True
           Modified = True
                   ' PropertyModified receives the nullable DateTime captured before the write,
                   ' which is Nothing if no date had been set.
                   PropertyModified(Of DateTime?)(NameOf(StartDateTime), oldVal, True)
               End If
           End Set

       End Property


       ''' <summary>
       ''' Display text for the date: user-code formatting first, otherwise a day-month-year short
       ''' form; with no date and no user formatting it returns "".
       ''' </summary>
       Public ReadOnly Property StartDateTime_Formatted As String
           Get
               Dim sDsc As String = ""

               ' A True result from UserGetFormattedValue means sDsc already holds the text, and
               ' the date is not formatted here.
               If Not UserGetFormattedValue("StartDateTime", sDsc) Then
                   ' Without this check a missing date would format as an empty argument; the
                   ' explicit test keeps the result "" in that case.
                   If StartDateTime.HasValue Then
                       ' "dd-MMM-yy" gives a two-digit day, the month's abbreviated name and a
                       ' two-digit year, separated by hyphens; month names come from
                       ' CurrentUICulture, so the abbreviation changes with the UI language.
                       sDsc = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDateTime)
                   End If
               End If
               Return sDsc
           End Get
       End Property
       Public ReadOnly Property StartDateTime_Label As String
           Get
               Dim sDsc As String = ""

               If Not UserGetLabelDsc("StartDateTime", sDsc) Then
                   sDsc = XperiosLanguage.GetLanguageString("StartDateTime", "Start Date Time")
               End If
               Return sDsc
           End Get
       End Property

       ''' <summary>
       ''' Checked when a date is present. Unlike the Guid? checkboxes, checking this box stores a
       ''' value rather than leaving the field empty.
       ''' </summary>
       Public Property StartDateTime_IsChecked As Boolean
           Get
               Return StartDateTime.HasValue
           End Get
           Set(value As Boolean)
               ' The previous checked state is captured before the date is changed, for
               ' PropertyModified below.
               Dim oldVal As Boolean = StartDateTime.HasValue
               If value = False Then
                   ' Unchecking clears the date through the StartDateTime setter, which also
                   ' raises its own value, formatted and visibility notifications.
                   StartDateTime = Nothing
           Else
               ' Checking stores today's local date at midnight, because Date.Now.Date drops the
               ' time-of-day; any time previously held is replaced.
               StartDateTime = Date.Now.Date
               End If
               ' Raised after the date setter has run, so the box and the visibility reflect the
               ' new date.
               RaisePropertyChanged(NameOf(StartDateTime_IsChecked))
               RaisePropertyChanged(NameOf(StartDateTime_Visible))
               PropertyModified(Of Boolean)(NameOf(StartDateTime_IsChecked), oldVal, True)
           End Set
       End Property

       ''' <summary>
       ''' In ViewMode 0 the field shows only when a date is stored; other modes show it unless user
       ''' code hides it.
       ''' </summary>
       Public ReadOnly Property StartDateTime_Visible As Boolean
           Get

               Select Case UserCodeCheckVisibility("StartDateTime")

                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False

                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True

                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       If ViewMode = 0 Then
                           If Not StartDateTime.HasValue Then
                               Return False
                           Else
                               Return True
                           End If
                       Else
                           Return True
                       End If
               End Select

               Return False
           End Get
       End Property

       Public ReadOnly Property StartDateTime_ToolTip As String
           Get
               Dim sDsc As String = UserDefinedToolTip("StartDateTime")
               If sDsc = "" Then
                   sDsc = XperiosLanguage.GetLanguageString("StartDateTime_ToolTip", "Enter Start Date Time")
               End If
               Return sDsc
           End Get
       End Property


       ''' <summary>
       ''' Text field with MaxLength 250 in its attribute; Nothing assignments are ignored and ""
       ''' clears it.
       ''' </summary>
       <VSEditor("", "Subject", MaxLength:=250)> _
       Public Property Subject As String
           Get
               If Bootstrapper.IsDesignMode Then
                   Return "(Subject Value)"
               End If
               If ItemModel IsNot Nothing Then
                   Return ItemModel.Subject
               Else
                   Return Nothing
               End If

           End Get

           Set(value As String)
               If value Is Nothing Then Return
               If ItemModel IsNot Nothing Then
                   Dim oldVal As String = ItemModel.Subject
                   ' Only Subject is notified on a True result; the modified flags are set
                   ' regardless.
                   If ChangePropertyValue(ItemModel.Subject, value, NameOf(Subject)) Then
                       RaisePropertyChanged(NameOf(Subject))
                   End If
                   DirectCast(ItemModel, BaseModel).MarkAsModified()
           If Attached Then ParentCollection.Modified = True
           Modified = True
                   PropertyModified(Of String)(NameOf(Subject), oldVal, True)
               End If
           End Set

       End Property


       Public ReadOnly Property Subject_Label As String
           Get
               Dim sDsc As String = ""

               If Not UserGetLabelDsc("Subject", sDsc) Then
                   sDsc = XperiosLanguage.GetLanguageString("Subject", "Subject")
               End If
               Return sDsc
           End Get
       End Property

       ''' <summary>
       ''' An empty subject hides the field in ViewMode 0; the VB string comparison counts Nothing
       ''' as empty too.
       ''' </summary>
       Public ReadOnly Property Subject_Visible As Boolean
           Get

               Select Case UserCodeCheckVisibility("Subject")

                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False

                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True

                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       If ViewMode = 0 Then
                           If Subject = "" Then
                               Return False
                           Else
                               Return True
                           End If
                       Else
                           Return True
                       End If
               End Select

               Return False
           End Get
       End Property

       Public ReadOnly Property Subject_ToolTip As String
           Get
               Dim sDsc As String = UserDefinedToolTip("Subject")
               If sDsc = "" Then
                   sDsc = XperiosLanguage.GetLanguageString("Subject_ToolTip", "Enter Subject")
               End If
               Return sDsc
           End Get
       End Property


       ''' <summary>
       ''' Text field with MaxLength 100 in its attribute, handled like Location.
       ''' </summary>
       <VSEditor("", "SubLocation", MaxLength:=100)> _
       Public Property SubLocation As String
           Get
               If Bootstrapper.IsDesignMode Then
                   Return "(SubLocation Value)"
               End If
               If ItemModel IsNot Nothing Then
                   Return ItemModel.SubLocation
               Else
                   Return Nothing
               End If

           End Get

           Set(value As String)
               If value Is Nothing Then Return
               If ItemModel IsNot Nothing Then
                   Dim oldVal As String = ItemModel.SubLocation
                   ' Notification is limited to SubLocation itself; SubLocation_Visible is not
                   ' raised here.
                   If ChangePropertyValue(ItemModel.SubLocation, value, NameOf(SubLocation)) Then
                       RaisePropertyChanged(NameOf(SubLocation))
                   End If
                   DirectCast(ItemModel, BaseModel).MarkAsModified()
           If Attached Then ParentCollection.Modified = True
           Modified = True
                   PropertyModified(Of String)(NameOf(SubLocation), oldVal, True)
               End If
           End Set

       End Property


       Public ReadOnly Property SubLocation_Label As String
           Get
               Dim sDsc As String = ""

               If Not UserGetLabelDsc("SubLocation", sDsc) Then
                   sDsc = XperiosLanguage.GetLanguageString("SubLocation", "Sub Location")
               End If
               Return sDsc
           End Get
       End Property

       ''' <summary>
       ''' Blank sub-location text is hidden in ViewMode 0 unless user code returns Show.
       ''' </summary>
       Public ReadOnly Property SubLocation_Visible As Boolean
           Get

               Select Case UserCodeCheckVisibility("SubLocation")

                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False

                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True

                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       If ViewMode = 0 Then
                           If SubLocation = "" Then
                               Return False
                           Else
                               Return True
                           End If
                       Else
                           Return True
                       End If
               End Select

               Return False
           End Get
       End Property

       Public ReadOnly Property SubLocation_ToolTip As String
           Get
               Dim sDsc As String = UserDefinedToolTip("SubLocation")
               If sDsc = "" Then
                   sDsc = XperiosLanguage.GetLanguageString("SubLocation_ToolTip", "Enter Sub Location")
               End If
               Return sDsc
           End Get
       End Property


       ''' <summary>
       ''' Nullable Guid field for the task result, following the standard Guid? pattern.
       ''' </summary>
       <VSEditor("", "TaskResult")> _
       Public Property TaskResult As Guid?
           Get
               If Bootstrapper.IsDesignMode Then
                   Return Guid.Parse("00000000-0000-0000-0000-000000000000")
               End If
               If ItemModel IsNot Nothing Then
                   If ItemModel.TaskResult.HasValue Then
                       Return ItemModel.TaskResult
                   Else
                       Return Nothing
                   End If
               Else
                   Return Nothing
               End If

           End Get

           Set(value As Guid?)
               If ItemModel IsNot Nothing Then
                   Dim oldVal As Guid? = ItemModel.TaskResult
                   ' A reported change notifies both the value and TaskResult_Visible.
                   If ChangePropertyValue(ItemModel.TaskResult, value, NameOf(TaskResult)) Then
                       RaisePropertyChanged(NameOf(TaskResult))
                       RaisePropertyChanged(NameOf(TaskResult_Visible))
                   End If
                   DirectCast(ItemModel, BaseModel).MarkAsModified()
           If Attached Then ParentCollection.Modified = True
           Modified = True
                   PropertyModified(Of Guid?)(NameOf(TaskResult), oldVal, True)
               End If
           End Set

       End Property


       Public ReadOnly Property TaskResult_Label As String
           Get
               Dim sDsc As String = ""

               If Not UserGetLabelDsc("TaskResult", sDsc) Then
                   sDsc = XperiosLanguage.GetLanguageString("TaskResult", "Task Result")
               End If
               Return sDsc
           End Get
       End Property

       ''' <summary>
       ''' True when a task result key is present; the setter raises its own and the visibility
       ''' notification.
       ''' </summary>
       Public Property TaskResult_IsChecked As Boolean
           Get
               Return TaskResult.HasValue
           End Get
           Set(value As Boolean)
               Dim oldVal As Boolean = TaskResult.HasValue
               If value = False Then
                   TaskResult = Nothing
               Else
                   TaskResult = Nothing
               End If
               RaisePropertyChanged(NameOf(TaskResult_IsChecked))
               RaisePropertyChanged(NameOf(TaskResult_Visible))
               PropertyModified(Of Boolean)(NameOf(TaskResult_IsChecked), oldVal, True)
           End Set
       End Property

       ''' <summary>
       ''' Visibility in ViewMode 0 follows HasValue; elsewhere the field is shown unless user code
       ''' hides it.
       ''' </summary>
       Public ReadOnly Property TaskResult_Visible As Boolean
           Get

               Select Case UserCodeCheckVisibility("TaskResult")

                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False

                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True

                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       If ViewMode = 0 Then
                           If Not TaskResult.HasValue Then
                               Return False
                           Else
                               Return True
                           End If
                       Else
                           Return True
                       End If
               End Select

               Return False
           End Get
       End Property

       Public ReadOnly Property TaskResult_ToolTip As String
           Get
               Dim sDsc As String = UserDefinedToolTip("TaskResult")
               If sDsc = "" Then
                   sDsc = XperiosLanguage.GetLanguageString("TaskResult_ToolTip", "Enter Task Result")
               End If
               Return sDsc
           End Get
       End Property


       ''' <summary>
       ''' Nullable Guid field for the teacher key, with checkbox and visibility companions.
       ''' </summary>
       <VSEditor("", "TeacherID")> _
       Public Property TeacherID As Guid?
           Get
               If Bootstrapper.IsDesignMode Then
                   Return Guid.Parse("00000000-0000-0000-0000-000000000000")
               End If
               If ItemModel IsNot Nothing Then
                   If ItemModel.TeacherID.HasValue Then
                       Return ItemModel.TeacherID
                   Else
                       Return Nothing
                   End If
               Else
                   Return Nothing
               End If

           End Get

           Set(value As Guid?)
               If ItemModel IsNot Nothing Then
                   Dim oldVal As Guid? = ItemModel.TeacherID
                   ' On change, TeacherID_Visible is raised alongside the value so the ViewMode 0
                   ' rule is re-applied.
                   If ChangePropertyValue(ItemModel.TeacherID, value, NameOf(TeacherID)) Then
                       RaisePropertyChanged(NameOf(TeacherID))
                       RaisePropertyChanged(NameOf(TeacherID_Visible))
                   End If
                   DirectCast(ItemModel, BaseModel).MarkAsModified()
           If Attached Then ParentCollection.Modified = True
           Modified = True
                   PropertyModified(Of Guid?)(NameOf(TeacherID), oldVal, True)
               End If
           End Set

       End Property


       Public ReadOnly Property TeacherID_Label As String
           Get
               Dim sDsc As String = ""

               If Not UserGetLabelDsc("TeacherID", sDsc) Then
                   sDsc = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
               End If
               Return sDsc
           End Get
       End Property

       ''' <summary>
       ''' Mirrors TeacherID.HasValue; the prior state is captured in the setter before the field is
       ''' written.
       ''' </summary>
       Public Property TeacherID_IsChecked As Boolean
           Get
               Return TeacherID.HasValue
           End Get
           Set(value As Boolean)
               Dim oldVal As Boolean = TeacherID.HasValue
               If value = False Then
                   TeacherID = Nothing
               Else
                   TeacherID = Nothing
               End If
               RaisePropertyChanged(NameOf(TeacherID_IsChecked))
               RaisePropertyChanged(NameOf(TeacherID_Visible))
               PropertyModified(Of Boolean)(NameOf(TeacherID_IsChecked), oldVal, True)
           End Set
       End Property

       ''' <summary>
       ''' In ViewMode 0 a teacher key must be present for the field to show, unless user code
       ''' decides otherwise.
       ''' </summary>
       Public ReadOnly Property TeacherID_Visible As Boolean
           Get

               Select Case UserCodeCheckVisibility("TeacherID")

                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False

                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True

                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       If ViewMode = 0 Then
                           If Not TeacherID.HasValue Then
                               Return False
                           Else
                               Return True
                           End If
                       Else
                           Return True
                       End If
               End Select

               Return False
           End Get
       End Property

       Public ReadOnly Property TeacherID_ToolTip As String
           Get
               Dim sDsc As String = UserDefinedToolTip("TeacherID")
               If sDsc = "" Then
                   sDsc = XperiosLanguage.GetLanguageString("TeacherID_ToolTip", "Enter Teacher ID")
               End If
               Return sDsc
           End Get
       End Property


       ''' <summary>
       ''' Text field with MaxLength 20 in its attribute; the setter does not shorten longer values
       ''' itself.
       ''' </summary>
       <VSEditor("", "TeachingGroup", MaxLength:=20)> _
       Public Property TeachingGroup As String
           Get
               If Bootstrapper.IsDesignMode Then
                   Return "(TeachingGroup Value)"
               End If
               If ItemModel IsNot Nothing Then
                   Return ItemModel.TeachingGroup
               Else
                   Return Nothing
               End If

           End Get

           Set(value As String)
               ' Nothing is ignored, so the group can only be cleared with "".
               If value Is Nothing Then Return
               If ItemModel IsNot Nothing Then
                   Dim oldVal As String = ItemModel.TeachingGroup
                   If ChangePropertyValue(ItemModel.TeachingGroup, value, NameOf(TeachingGroup)) Then
                       RaisePropertyChanged(NameOf(TeachingGroup))
                   End If
                   DirectCast(ItemModel, BaseModel).MarkAsModified()
           If Attached Then ParentCollection.Modified = True
           Modified = True
                   PropertyModified(Of String)(NameOf(TeachingGroup), oldVal, True)
               End If
           End Set

       End Property


       Public ReadOnly Property TeachingGroup_Label As String
           Get
               Dim sDsc As String = ""

               If Not UserGetLabelDsc("TeachingGroup", sDsc) Then
                   sDsc = XperiosLanguage.GetLanguageString("TeachingGroup", "Teaching Group")
               End If
               Return sDsc
           End Get
       End Property

       ''' <summary>
       ''' An empty teaching group is hidden in ViewMode 0; other modes show it unless user code
       ''' hides it.
       ''' </summary>
       Public ReadOnly Property TeachingGroup_Visible As Boolean
           Get

               Select Case UserCodeCheckVisibility("TeachingGroup")

                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False

                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True

                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       If ViewMode = 0 Then
                           If TeachingGroup = "" Then
                               Return False
                           Else
                               Return True
                           End If
                       Else
                           Return True
                       End If
               End Select

               Return False
           End Get
       End Property

       Public ReadOnly Property TeachingGroup_ToolTip As String
           Get
               Dim sDsc As String = UserDefinedToolTip("TeachingGroup")
               If sDsc = "" Then
                   sDsc = XperiosLanguage.GetLanguageString("TeachingGroup_ToolTip", "Enter Teaching Group")
               End If
               Return sDsc
           End Get
       End Property


       ''' <summary>
       ''' Nullable Guid field for the tuition applicant, following the standard Guid? pattern.
       ''' </summary>
       <VSEditor("", "TuitionApplicant")> _
       Public Property TuitionApplicant As Guid?
           Get
               If Bootstrapper.IsDesignMode Then
                   Return Guid.Parse("00000000-0000-0000-0000-000000000000")
               End If
               If ItemModel IsNot Nothing Then
                   If ItemModel.TuitionApplicant.HasValue Then
                       Return ItemModel.TuitionApplicant
                   Else
                       Return Nothing
                   End If
               Else
                   Return Nothing
               End If

           End Get

           Set(value As Guid?)
               If ItemModel IsNot Nothing Then
                   Dim oldVal As Guid? = ItemModel.TuitionApplicant
                   ' When ChangePropertyValue reports a change, the value and
                   ' TuitionApplicant_Visible are both notified.
                   If ChangePropertyValue(ItemModel.TuitionApplicant, value, NameOf(TuitionApplicant)) Then
                       RaisePropertyChanged(NameOf(TuitionApplicant))
                       RaisePropertyChanged(NameOf(TuitionApplicant_Visible))
                   End If
                   DirectCast(ItemModel, BaseModel).MarkAsModified()
           If Attached Then ParentCollection.Modified = True
           Modified = True
                   PropertyModified(Of Guid?)(NameOf(TuitionApplicant), oldVal, True)
               End If
           End Set

       End Property


       Public ReadOnly Property TuitionApplicant_Label As String
           Get
               Dim sDsc As String = ""

               If Not UserGetLabelDsc("TuitionApplicant", sDsc) Then
                   sDsc = XperiosLanguage.GetLanguageString("TuitionApplicant", "Tuition Applicant")
               End If
               Return sDsc
           End Get
       End Property

       ''' <summary>
       ''' True when an applicant key is stored; the setter notifies this property and
       ''' TuitionApplicant_Visible.
       ''' </summary>
       Public Property TuitionApplicant_IsChecked As Boolean
           Get
               Return TuitionApplicant.HasValue
           End Get
           Set(value As Boolean)
               Dim oldVal As Boolean = TuitionApplicant.HasValue
               If value = False Then
                   TuitionApplicant = Nothing
               Else
                   TuitionApplicant = Nothing
               End If
               RaisePropertyChanged(NameOf(TuitionApplicant_IsChecked))
               RaisePropertyChanged(NameOf(TuitionApplicant_Visible))
               PropertyModified(Of Boolean)(NameOf(TuitionApplicant_IsChecked), oldVal, True)
           End Set
       End Property

       ''' <summary>
       ''' Hidden in ViewMode 0 while no applicant key is stored, unless user code returns Show.
       ''' </summary>
       Public ReadOnly Property TuitionApplicant_Visible As Boolean
           Get

               Select Case UserCodeCheckVisibility("TuitionApplicant")

                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False

                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True

                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       If ViewMode = 0 Then
                           If Not TuitionApplicant.HasValue Then
                               Return False
                           Else
                               Return True
                           End If
                       Else
                           Return True
                       End If
               End Select

               Return False
           End Get
       End Property

       Public ReadOnly Property TuitionApplicant_ToolTip As String
           Get
               Dim sDsc As String = UserDefinedToolTip("TuitionApplicant")
               If sDsc = "" Then
                   sDsc = XperiosLanguage.GetLanguageString("TuitionApplicant_ToolTip", "Enter Tuition Applicant")
               End If
               Return sDsc
           End Get
       End Property


       ''' <summary>
       ''' Nullable Guid field for the venue room, following the standard Guid? pattern.
       ''' </summary>
       <VSEditor("", "VenueRoom")> _
       Public Property VenueRoom As Guid?
           Get
               If Bootstrapper.IsDesignMode Then
                   Return Guid.Parse("00000000-0000-0000-0000-000000000000")
               End If
               If ItemModel IsNot Nothing Then
                   If ItemModel.VenueRoom.HasValue Then
                       Return ItemModel.VenueRoom
                   Else
                       Return Nothing
                   End If
               Else
                   Return Nothing
               End If

           End Get

           Set(value As Guid?)
               If ItemModel IsNot Nothing Then
                   Dim oldVal As Guid? = ItemModel.VenueRoom
                   ' The visibility notification accompanies the value notification because
                   ' VenueRoom_Visible depends on HasValue.
                   If ChangePropertyValue(ItemModel.VenueRoom, value, NameOf(VenueRoom)) Then
                       RaisePropertyChanged(NameOf(VenueRoom))
                       RaisePropertyChanged(NameOf(VenueRoom_Visible))
                   End If
                   DirectCast(ItemModel, BaseModel).MarkAsModified()
           If Attached Then ParentCollection.Modified = True
           Modified = True
                   PropertyModified(Of Guid?)(NameOf(VenueRoom), oldVal, True)
               End If
           End Set

       End Property


       Public ReadOnly Property VenueRoom_Label As String
           Get
               Dim sDsc As String = ""

               If Not UserGetLabelDsc("VenueRoom", sDsc) Then
                   sDsc = XperiosLanguage.GetLanguageString("VenueRoom", "Venue Room")
               End If
               Return sDsc
           End Get
       End Property

       ''' <summary>
       ''' Reports whether a room key is stored; its setter raises its own and the visibility
       ''' notifications after writing.
       ''' </summary>
       Public Property VenueRoom_IsChecked As Boolean
           Get
               Return VenueRoom.HasValue
           End Get
           Set(value As Boolean)
               Dim oldVal As Boolean = VenueRoom.HasValue
               If value = False Then
                   VenueRoom = Nothing
               Else
                   VenueRoom = Nothing
               End If
               RaisePropertyChanged(NameOf(VenueRoom_IsChecked))
               RaisePropertyChanged(NameOf(VenueRoom_Visible))
               PropertyModified(Of Boolean)(NameOf(VenueRoom_IsChecked), oldVal, True)
           End Set
       End Property

       ''' <summary>
       ''' In ViewMode 0 a missing room key hides the field; other modes show it unless user code
       ''' hides it.
       ''' </summary>
       Public ReadOnly Property VenueRoom_Visible As Boolean
           Get

               Select Case UserCodeCheckVisibility("VenueRoom")

                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False

                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True

                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       If ViewMode = 0 Then
                           If Not VenueRoom.HasValue Then
                               Return False
                           Else
                               Return True
                           End If
                       Else
                           Return True
                       End If
               End Select

               Return False
           End Get
       End Property

       Public ReadOnly Property VenueRoom_ToolTip As String
           Get
               Dim sDsc As String = UserDefinedToolTip("VenueRoom")
               If sDsc = "" Then
                   sDsc = XperiosLanguage.GetLanguageString("VenueRoom_ToolTip", "Enter Venue Room")
               End If
               Return sDsc
           End Get
       End Property


       ''' <summary>
       ''' Boolean flag; False for a stored False, for a missing model and in design mode.
       ''' </summary>
       <VSEditor("", "Virtual")> _
       Public Property Virtual As Boolean
           Get
               If Bootstrapper.IsDesignMode Then
                   Return Nothing
               End If
               If ItemModel IsNot Nothing Then
                   Return ItemModel.Virtual
               Else
                   Return Nothing
               End If

           End Get

           Set(value As Boolean)
               If ItemModel IsNot Nothing Then
                   Dim oldVal As Boolean = ItemModel.Virtual
                   ' Only Virtual is notified on change; its visibility does not depend on the
                   ' value.
                   If ChangePropertyValue(ItemModel.Virtual, value, NameOf(Virtual)) Then
                       RaisePropertyChanged(NameOf(Virtual))
                   End If
                   DirectCast(ItemModel, BaseModel).MarkAsModified()
           If Attached Then ParentCollection.Modified = True
           Modified = True
                   PropertyModified(Of Boolean)(NameOf(Virtual), oldVal, True)
               End If
           End Set

       End Property


       Public ReadOnly Property Virtual_Label As String
           Get
               Dim sDsc As String = ""

               If Not UserGetLabelDsc("Virtual", sDsc) Then
                   sDsc = XperiosLanguage.GetLanguageString("Virtual", "Virtual")
               End If
               Return sDsc
           End Get
       End Property

       ''' <summary>
       ''' Always visible under Notspecified in both ViewMode branches; only the user-code hook or
       ''' an unhandled hook value hides it.
       ''' </summary>
       Public ReadOnly Property Virtual_Visible As Boolean
           Get

               Select Case UserCodeCheckVisibility("Virtual")

                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False

                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True

                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       If ViewMode = 0 Then
                           Return True
                       Else
                           Return True
                       End If
               End Select

               Return False
           End Get
       End Property

       Public ReadOnly Property Virtual_ToolTip As String
           Get
               Dim sDsc As String = UserDefinedToolTip("Virtual")
               If sDsc = "" Then
                   sDsc = XperiosLanguage.GetLanguageString("Virtual_ToolTip", "Enter Virtual")
               End If
               Return sDsc
           End Get
       End Property


       ''' <summary>
       ''' Walks up to the root through the owning collection, so an item without a collection has
       ''' no root and returns Nothing rather than throwing.
       ''' </summary>
       Public Overrides ReadOnly Property RootViewModel() As IUpdateableViewModel
           Get
               ' Guards the detached and design-mode cases, where ParentListCollection was never
               ' set and ParentCollection is therefore Nothing.
               If ParentCollection Is Nothing Then Return Nothing
               Return ParentCollection.RootViewModel
           End Get
       End Property


       ''' <summary>
       ''' The constructor parameter ParentCollection shadows the property of the same name, so the
       ''' body uses Me.ParentCollection when it means the property, which casts the value just
       ''' stored in ParentListCollection.
       ''' </summary>
       Public Sub New (ParentCollection As Diary_SelectPupilRecordsByContactDateViewModelCollection, Attach As Boolean)
           MyBase.New()

           ' In design mode the collection is not stored and the item is not attached, so Attached
           ' keeps its default and setters never reach ParentCollection.
           If Not Bootstrapper.IsDesignMode Then
               ' Must come before Me.ParentCollection is read two lines below, because that
               ' property casts ParentListCollection.
               Me.ParentListCollection = ParentCollection
               ' Stored before the Add so that setters called later know whether to flag the
               ' collection; Attached stays in step with membership in VmList.
               Me.Attached = Attach
               If Attach Then
                   ' Only attached items join the collection's VmList; a detached item still keeps
                   ' a reference to its collection for RootViewModel, but is not listed in it.
                   Me.ParentCollection.VmList.Add(Me)
               End If
           End If
           ' Set in both design and runtime modes, before InitialiseViewModel, so initialisation
           ' can read the item type description.
           Me.ItemTypeDsc = "Diary_SelectPupilRecordsByContactDates"
           ' Runs last, after the parent link, attachment and type description are in place, so
           ' anything it reads from the collection or ItemTypeDsc is already set.
           InitialiseViewModel()

       End Sub


   End Class
