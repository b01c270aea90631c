''' <summary>
''' View model for one group member's fee calculation row. Each model field is wrapped with a
''' label, a tooltip and a visibility flag, and some fields also have a formatted text or a
''' checked state. Edits are written to ItemModel and flagged on the model, on this view model
''' and, when attached, on the parent list.
''' </summary>
Public Class GroupMember_FeeCalculationViewModel
  Inherits ListItemBaseViewModel

#Region "Public Properties"
  ''' <summary>
  ''' The owning list, typed as the concrete collection. It is Nothing until the constructor sets
  ''' it outside design mode.
  ''' </summary>
  Public ReadOnly Property ParentCollection() As GroupMember_FeeCalculationViewModelCollection
    Get
      ' CType throws InvalidCastException if ParentListCollection holds another collection type.
      ' Nothing passes through as Nothing, as in design mode, where it is never set.
      Return CType(Me.ParentListCollection, GroupMember_FeeCalculationViewModelCollection)
    End Get
  End Property

#End Region

#Region "Public Properties - Model"
  #Region "Public Property - ItemModel"
  ''' <summary>
  ''' The typed model behind every field. Getters and setters read and write it directly; there is
  ''' no separate copy held here.
  ''' </summary>
  Public Overloads Property ItemModel As Tortenix.Xperios.Models.GroupMember_FeeCalculationModel
    Get
      ' CType throws if ItemModelBase holds a different model type. When it is Nothing, every
      ' getter below returns its default and every setter does nothing.
      Return CType(MyBase.ItemModelBase, Tortenix.Xperios.Models.GroupMember_FeeCalculationModel)
    End Get
    Set(value As Tortenix.Xperios.Models.GroupMember_FeeCalculationModel)
      ' Only the reference held in the base class changes here. This setter raises no
      ' PropertyChanged for AcademicYearNo or any other wrapped field, and it marks nothing as
      ' modified. Bindings see the new model's values only if the ItemModelBase setter announces
      ' the swap itself.
      MyBase.ItemModelBase = value
    End Set
  End Property
  #End Region

  #Region "Public Property - AcademicYearNo"
  ''' <summary>
  ''' VSEditor records the name "tblAcademicYear" and the column "AcademicYearNo" as metadata on the
  ''' property. Nothing in this class reads those arguments, so the getter and setter behave the
  ''' same whatever they hold.
  ''' </summary>
  <Tortenix.Xperios.Core.VSEditor("tblAcademicYear", "AcademicYearNo")>
  Public Property AcademicYearNo() As Integer
    Get
      ' In design mode a fixed sample value is returned so bindings render without a model.
      If Bootstrapper.IsDesignMode Then
        ' The sample 1 is non-zero. Under the Browse rule in AcademicYearNo_Visible, a designer
        ' preview therefore keeps the field shown instead of hiding it as it would for 0.
        Return 1
      Else
        ' ItemModel casts ItemModelBase again on every read, so this test and the next line each
        ' perform a cast. A model of the wrong type throws here rather than reading as 0.
        If Me.ItemModel IsNot Nothing Then
          Return Me.ItemModel.AcademicYearNo
        Else
          ' Nothing returned as an Integer is 0. With no model the getter reads 0, and
          ' AcademicYearNo_Visible then hides the field in Browse mode.
          Return Nothing
        End If
      End If
    End Get

    Set(value As Integer)
      ' With no model the assignment is dropped. The value is lost, no event is raised, no
      ' modified flag is set and PropertyModified is not called. A binding that writes 5 will
      ' still read 0 afterwards.
      If Me.ItemModel IsNot Nothing Then
        ' OldValue is read before ChangePropertyValue runs, so PropertyModified receives the
        ' value held before this assignment.
        Dim OldValue As Integer = Me.ItemModel.AcademicYearNo
        ' ChangePropertyValue receives the model property, the new value and the notification
        ' name. Its Boolean result alone decides whether the event below is raised. The name
        ' string must match the property name exactly, because bindings match change events by
        ' that text.
        If ChangePropertyValue(Me.ItemModel.AcademicYearNo, value, "AcademicYearNo") Then
          ' Only AcademicYearNo itself is announced. AcademicYearNo_Visible depends on this value
          ' in Browse mode, but this setter does not raise it. A bound visibility is re-read only
          ' when something else announces it.
          RaisePropertyChanged("AcademicYearNo")
        End If
        ' The lines from here to the end of the block run even when ChangePropertyValue reports
        ' no change. Assigning the current value again still marks the model, this view model
        ' and an attached parent as modified, and still records a PropertyModified entry.
        Me.ItemModel.MarkAsModified()

        ' Only an attached view model flags its parent list. A detached one marks just itself
        ' and its model. When Attached is True, ParentCollection must not be Nothing, or setting
        ' Modified on the cast result throws.
        If Me.Attached Then
          ' ParentCollection is viewed as the generic ListBaseViewModelCollection of this row type
          ' so that its Modified flag can be set. Going through the typed ParentCollection also
          ' means a parent of any other collection type throws InvalidCastException in its getter
          ' before this line is reached.
          CType(Me.ParentCollection, ListBaseViewModelCollection(Of GroupMember_FeeCalculationViewModel)).Modified = True
        End If
        ' The row's own flag is set after the model and the parent are flagged and before
        ' PropertyModified runs. Whatever PropertyModified triggers therefore already sees
        ' Modified as True.
        Me.Modified = True
        ' OldValue was captured before the write. For a change from 2023 to 2024, PropertyModified
        ' receives "AcademicYearNo", 2023 and True.
        PropertyModified("AcademicYearNo", OldValue, True)
      End If
    End Set
  End Property
  #End Region

  #Region "Public Property - AcademicYearNo_Label"
  Public ReadOnly Property AcademicYearNo_Label() As String
    Get
      ' S starts as "" and is passed to UserGetLabelDsc, which fills it when it returns True. The
      ' same variable then carries either the user text or the language string to the Return.
      Dim S As String = ""
      ' UserGetLabelDsc fills S and returns True when a user-defined label exists. Otherwise the
      ' language string keyed by the property name is used, with the English text as its
      ' default.
      If UserGetLabelDsc("AcademicYearNo", S) = False Then
        ' The label key is the bare property name, and the tooltip key is the same name with
        ' "_ToolTip" appended. Renaming the property without keeping these keys would lose any
        ' translated text stored under the old key.
        S = XperiosLanguage.GetLanguageString("AcademicYearNo", "Academic Year No")
      End If
      Return S
    End Get
  End Property
  #End Region

  #Region "Public Property - AcademicYearNo_Visible"
  Public ReadOnly Property AcademicYearNo_Visible() As Boolean
    Get
      ' A Show or Hide result from user code wins over the view mode. Only Notspecified falls
      ' through to the view-mode rule, and any other result hides the field.
      Select Case Me.UserCodeCheckVisibility("AcademicYearNo")
        ' UserCodeCheckVisibility is asked on every read of AcademicYearNo_Visible. Nothing is
        ' cached, so a changed user rule takes effect the next time a binding re-reads the flag.
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' Only Browse mode hides an empty value. Every other view mode shows the field so it
          ' can be edited.
          Select Case Me.ViewMode
            Case TortenixCoreEnums.CheckViewModeEnum.Browse
              ' Trace: in Browse mode with no user rule, a model holding 2024 returns True, while
              ' a stored 0 returns False. With no model the getter yields 0, so that case also
              ' returns False.
              If Me.AcademicYearNo = 0 Then
                Return False
              Else
                Return True
              End If
            ' Case Else covers every view mode except Browse, including any mode value not named
            ' here. All of them show the field whatever it holds.
            Case Else
              Return True
          End Select
        ' Any visibility result other than the three named values lands here and hides the field,
        ' so an unexpected answer from user code hides the field rather than showing it.
        Case Else
          Return False
      End Select



    End Get
  End Property
  #End Region

  #Region "Public Property - AcademicYearNo_ToolTip"
  Public ReadOnly Property AcademicYearNo_ToolTip() As String
    Get
      ' A user-defined tooltip takes precedence. A Nothing result also equals "" in Visual
      ' Basic, so it falls back to the language string too.
      Dim S As String = UserDefinedToolTip("AcademicYearNo")
      ' The user tooltip is fetched first on every read. The language lookup on the next line runs
      ' only when that result is empty.
      If S = "" Then
        S = XperiosLanguage.GetLanguageString("AcademicYearNo_ToolTip", "Enter Academic Year No")
      End If
      Return S
    End Get
  End Property
  #End Region

  #Region "Public Property - ActivityRateChargeBasis"
  ''' <summary>
  ''' MaxLength:=1 exists only on the attribute. The setter below does no length check of its own,
  ''' so a two-character string reaches ChangePropertyValue unchanged.
  ''' </summary>
  <Tortenix.Xperios.Core.VSEditor("tblActivityRate", "ActivityRateChargeBasis", MaxLength:=1)>
  Public Property ActivityRateChargeBasis() As String
    Get
      ' Design mode returns a placeholder text in place of model data.
      If Bootstrapper.IsDesignMode Then
        ' The placeholder is non-empty, so the Browse rule in ActivityRateChargeBasis_Visible
        ' would show the field in a designer preview rather than hide it.
        Return "(ActivityRateChargeBasis Value)"
      Else
        If Me.ItemModel IsNot Nothing Then
          Return Me.ItemModel.ActivityRateChargeBasis
        Else
          ' With no model a Nothing string is returned. ActivityRateChargeBasis_Visible compares
          ' it with "" and treats it exactly like an empty basis.
          Return Nothing
        End If
      End If
    End Get

    Set(value As String)
      ' A Nothing value is ignored entirely: nothing is stored, no events are raised and nothing
      ' is marked modified. The string can be emptied with "" but never set back to Nothing
      ' through this setter.
      If value IsNot Nothing AndAlso Me.ItemModel IsNot Nothing Then
        ' OldValue may itself be Nothing when the model holds no basis yet. It is passed on
        ' unchanged, so a first assignment of "A" logs Nothing as the previous value.
        Dim OldValue As String = Me.ItemModel.ActivityRateChargeBasis
        If ChangePropertyValue(Me.ItemModel.ActivityRateChargeBasis, value, "ActivityRateChargeBasis") Then
          ' Only the value is announced. ActivityRateChargeBasis_Visible is not raised by this
          ' setter, even though an empty basis hides the field in Browse mode.
          RaisePropertyChanged("ActivityRateChargeBasis")
        End If
        Me.ItemModel.MarkAsModified()

        ' Attached is assigned once in the constructor and decides only whether the parent list is
        ' flagged. A detached row still flags its model and itself on the surrounding lines.
        If Me.Attached Then
          CType(Me.ParentCollection, ListBaseViewModelCollection(Of GroupMember_FeeCalculationViewModel)).Modified = True
        End If
        Me.Modified = True
        PropertyModified("ActivityRateChargeBasis", OldValue, True)
      End If
    End Set
  End Property
  #End Region

  #Region "Public Property - ActivityRateChargeBasis_Label"
  Public ReadOnly Property ActivityRateChargeBasis_Label() As String
    Get
      Dim S As String = ""
      If UserGetLabelDsc("ActivityRateChargeBasis", S) = False Then
        ' With no user label and no translation, this returns the English default "Activity Rate
        ' Charge Basis".
        S = XperiosLanguage.GetLanguageString("ActivityRateChargeBasis", "Activity Rate Charge Basis")
      End If
      Return S
    End Get
  End Property
  #End Region

  #Region "Public Property - ActivityRateChargeBasis_Visible"
  Public ReadOnly Property ActivityRateChargeBasis_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ActivityRateChargeBasis")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case TortenixCoreEnums.CheckViewModeEnum.Browse
              ' In Visual Basic, = "" is also True for a Nothing string. A null or an empty
              ' basis both hide the field in Browse mode.
              If Me.ActivityRateChargeBasis = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select



    End Get
  End Property
  #End Region

  #Region "Public Property - ActivityRateChargeBasis_ToolTip"
  ''' <summary>
  ''' Every tooltip in this class follows the same two-step lookup. Only the key and the English
  ''' default differ, and the default always starts with "Enter " followed by the spaced name.
  ''' </summary>
  Public ReadOnly Property ActivityRateChargeBasis_ToolTip() As String
    Get
      Dim S As String = UserDefinedToolTip("ActivityRateChargeBasis")
      If S = "" Then
        S = XperiosLanguage.GetLanguageString("ActivityRateChargeBasis_ToolTip", "Enter Activity Rate Charge Basis")
      End If
      Return S
    End Get
  End Property
  #End Region

  #Region "Public Property - Adult"
  ''' <summary>
  ''' The first VSEditor argument is empty here, unlike the fields that name a table. No code in
  ''' this class reads it, so the property behaves like the others.
  ''' </summary>
  <Tortenix.Xperios.Core.VSEditor("", "Adult")>
  Public Property Adult() As Boolean
    Get
      If Bootstrapper.IsDesignMode Then
        ' False is the design-time sample. It is also what the getter gives with no model, so a
        ' preview looks the same as an unbound row.
        Return False
      Else
        If Me.ItemModel IsNot Nothing Then
          Return Me.ItemModel.Adult
        Else
          ' Returning Nothing from a Boolean getter yields False. A missing model and a stored
          ' False therefore read the same and cannot be told apart through this property.
          Return Nothing
        End If
      End If
    End Get

    Set(value As Boolean)
      If Me.ItemModel IsNot Nothing Then
        Dim OldValue As Boolean = Me.ItemModel.Adult
        ' Ticking Adult from False to True makes ChangePropertyValue report a change, and Adult is
        ' announced. Setting True over True raises nothing but still runs the marking below, with
        ' True logged as the old value.
        If ChangePropertyValue(Me.ItemModel.Adult, value, "Adult") Then
          RaisePropertyChanged("Adult")
        End If
        Me.ItemModel.MarkAsModified()

        If Me.Attached Then
          CType(Me.ParentCollection, ListBaseViewModelCollection(Of GroupMember_FeeCalculationViewModel)).Modified = True
        End If
        Me.Modified = True
        ' PropertyModified receives the Boolean held before the write, for example False when the
        ' box is ticked for the first time.
        PropertyModified("Adult", OldValue, True)
      End If
    End Set
  End Property
  #End Region

  #Region "Public Property - Adult_Label"
  Public ReadOnly Property Adult_Label() As String
    Get
      Dim S As String = ""
      If UserGetLabelDsc("Adult", S) = False Then
        ' The key and the English default are both "Adult", so an untranslated label reads exactly
        ' like the property name.
        S = XperiosLanguage.GetLanguageString("Adult", "Adult")
      End If
      Return S
    End Get
  End Property
  #End Region

  #Region "Public Property - Adult_Visible"
  Public ReadOnly Property Adult_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Adult")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' False is not treated as empty here. Unless user code hides Adult, it shows in every
          ' view mode, Browse included.
          Select Case Me.ViewMode
            ' Case Else is the only branch, so ViewMode is evaluated but never changes the result.
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select



    End Get
  End Property
  #End Region

  #Region "Public Property - Adult_ToolTip"
  Public ReadOnly Property Adult_ToolTip() As String
    Get
      Dim S As String = UserDefinedToolTip("Adult")
      If S = "" Then
        S = XperiosLanguage.GetLanguageString("Adult_ToolTip", "Enter Adult")
      End If
      Return S
    End Get
  End Property
  #End Region

  #Region "Public Property - ApplySiblingDiscountToFirstSibling"
  ''' <summary>
  ''' "tblConfiguration" recurs in the VSEditor attributes of several fields in this class. Here it
  ''' is metadata only and does not change how this getter or setter behaves.
  ''' </summary>
  <Tortenix.Xperios.Core.VSEditor("tblConfiguration", "ApplySiblingDiscountToFirstSibling")>
  Public Property ApplySiblingDiscountToFirstSibling() As Boolean
    Get
      If Bootstrapper.IsDesignMode Then
        Return False
      Else
        If Me.ItemModel IsNot Nothing Then
          Return Me.ItemModel.ApplySiblingDiscountToFirstSibling
        Else
          ' Nothing in a Boolean getter yields False, so with no model the flag reads as not
          ' applied.
          Return Nothing
        End If
      End If
    End Get

    Set(value As Boolean)
      If Me.ItemModel IsNot Nothing Then
        Dim OldValue As Boolean = Me.ItemModel.ApplySiblingDiscountToFirstSibling
        ' The same name string appears in ChangePropertyValue, RaisePropertyChanged and
        ' PropertyModified. A rename must update all three, or the event and the log entry will
        ' name a property that no longer exists.
        If ChangePropertyValue(Me.ItemModel.ApplySiblingDiscountToFirstSibling, value, "ApplySiblingDiscountToFirstSibling") Then
          RaisePropertyChanged("ApplySiblingDiscountToFirstSibling")
        End If
        Me.ItemModel.MarkAsModified()

        If Me.Attached Then
          CType(Me.ParentCollection, ListBaseViewModelCollection(Of GroupMember_FeeCalculationViewModel)).Modified = True
        End If
        Me.Modified = True
        ' For a first tick the call receives "ApplySiblingDiscountToFirstSibling", False and True.
        ' For an untick it receives True as the old value.
        PropertyModified("ApplySiblingDiscountToFirstSibling", OldValue, True)
      End If
    End Set
  End Property
  #End Region

  #Region "Public Property - ApplySiblingDiscountToFirstSibling_Label"
  Public ReadOnly Property ApplySiblingDiscountToFirstSibling_Label() As String
    Get
      Dim S As String = ""
      If UserGetLabelDsc("ApplySiblingDiscountToFirstSibling", S) = False Then
        S = XperiosLanguage.GetLanguageString("ApplySiblingDiscountToFirstSibling", "Apply Sibling Discount To First Sibling")
      End If
      Return S
    End Get
  End Property
  #End Region

  #Region "Public Property - ApplySiblingDiscountToFirstSibling_Visible"
  Public ReadOnly Property ApplySiblingDiscountToFirstSibling_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ApplySiblingDiscountToFirstSibling")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            ' Every view mode falls to Case Else, so in Browse mode a False flag is still shown
            ' unless user code returns Hide.
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select



    End Get
  End Property
  #End Region

  #Region "Public Property - ApplySiblingDiscountToFirstSibling_ToolTip"
  Public ReadOnly Property ApplySiblingDiscountToFirstSibling_ToolTip() As String
    Get
      Dim S As String = UserDefinedToolTip("ApplySiblingDiscountToFirstSibling")
      If S = "" Then
        S = XperiosLanguage.GetLanguageString("ApplySiblingDiscountToFirstSibling_ToolTip", "Enter Apply Sibling Discount To First Sibling")
      End If
      Return S
    End Get
  End Property
  #End Region

  #Region "Public Property - BreakStartCharge"
  ''' <summary>
  ''' UserGetFormattedValue takes precedence. Otherwise {0:c} formats with the current culture, so
  ''' 12.5 gives "£12.50" under en-GB and "$12.50" under en-US. A null charge formats as an empty
  ''' string.
  ''' </summary>
  Public ReadOnly Property BreakStartCharge_Formatted() As String
    Get
      Dim S As String = ""
      ' UserGetFormattedValue gets the first chance to build the text. The currency format on the
      ' next line applies only when it returns False and leaves S as "".
      If UserGetFormattedValue("BreakStartCharge", S) = False Then
        ' The charge is read through its getter. In design mode this formats the sample 1, giving
        ' "$1.00" under en-US. The stored CultureCode field plays no part, because String.Format
        ' here uses the thread's current culture.
        S = String.Format("{0:c}", Me.BreakStartCharge)
      End If
      Return S
    End Get
  End Property

  <Tortenix.Xperios.Core.VSEditor("tblActivityRateCharge", "BreakStartCharge")>
  Public Property BreakStartCharge() As Decimal?
    Get
      If Bootstrapper.IsDesignMode Then
        ' New Decimal(1) is the design-time sample. Because it is neither null nor 0,
        ' BreakStartCharge_Visible shows it in Browse mode.
        Return New Decimal(1)
      Else
        If Me.ItemModel IsNot Nothing Then
          ' Both branches pass the model value through unchanged: a held value as itself and
          ' null as null. A missing model also gives null.
          If Me.ItemModel.BreakStartCharge.HasValue Then
            Return Me.ItemModel.BreakStartCharge
          Else
            Return Nothing
          End If
        Else
          Return Nothing
        End If
      End If
    End Get

    Set(value As Decimal?)
      If Me.ItemModel IsNot Nothing Then
        ' OldValue is a Decimal? and may be null. PropertyModified can therefore receive Nothing
        ' as the previous charge when the first charge is entered.
        Dim OldValue As Decimal? = Me.ItemModel.BreakStartCharge
        ' Null passes through this setter, unlike in the string setters. Assigning Nothing over
        ' 12.50 reports a change and clears the charge, and all three names below are raised.
        If ChangePropertyValue(Me.ItemModel.BreakStartCharge, value, "BreakStartCharge") Then
          RaisePropertyChanged("BreakStartCharge")
          ' Formatted text is derived from the charge, so it is re-announced with every change.
          RaisePropertyChanged("BreakStartCharge_Formatted")
          ' Browse mode hides the field at 0, so a change can flip its visibility and bindings
          ' must re-read it.
          RaisePropertyChanged("BreakStartCharge_Visible")
        End If
        ' The modified marking runs whether or not the charge changed. Entering the same 12.50
        ' again still leaves the model, the row and an attached parent flagged.
        Me.ItemModel.MarkAsModified()

        If Me.Attached Then
          CType(Me.ParentCollection, ListBaseViewModelCollection(Of GroupMember_FeeCalculationViewModel)).Modified = True
        End If
        Me.Modified = True
        PropertyModified("BreakStartCharge", OldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property BreakStartCharge_Label() As String
    Get
      Dim S As String = ""
      If UserGetLabelDsc("BreakStartCharge", S) = False Then
        S = XperiosLanguage.GetLanguageString("BreakStartCharge", "Break Start Charge")
      End If
      Return S
    End Get
  End Property

  ''' <summary>
  ''' IsChecked keeps no state of its own. It reads HasValue through the charge getter on each call,
  ''' so it follows ItemModel directly.
  ''' </summary>
  Public Property BreakStartCharge_IsChecked() As Boolean
    Get
      ' Checked exactly when a charge is held. Null is unchecked, while 0 is still checked.
      Return Me.BreakStartCharge.HasValue
    End Get
    Set(value As Boolean)
      ' OldValue is the HasValue state before the call, and it is what PropertyModified
      ' receives.
      Dim OldValue = Me.BreakStartCharge.HasValue
      RaisePropertyChanged("BreakStartCharge_IsChecked")
      RaisePropertyChanged("BreakStartCharge_Visible")
      ' This entry is logged under the name "BreakStartCharge_IsChecked", separate from the
      ' "BreakStartCharge" entry that the charge setter logs.
      PropertyModified("BreakStartCharge_IsChecked", OldValue, True)
    End Set
  End Property

  Public ReadOnly Property BreakStartCharge_Visible() As Boolean
    Get
      ' The field name passed here must match the name used by user visibility code. Hide or Show
      ' for "BreakStartCharge" overrides the null and 0 tests below.
      Select Case Me.UserCodeCheckVisibility("BreakStartCharge")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case TortenixCoreEnums.CheckViewModeEnum.Browse
              ' BreakStartCharge is a Decimal?, so when it is null, comparing it with 0 gives
              ' Nothing, and If treats Nothing as False. In Browse mode a null charge therefore
              ' stays visible; only an explicit 0 hides it.
              If Me.BreakStartCharge = 0 Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select



    End Get
  End Property

  Public ReadOnly Property BreakStartCharge_ToolTip() As String
    Get
      Dim S As String = UserDefinedToolTip("BreakStartCharge")
      If S = "" Then
        ' The tooltip key "BreakStartCharge_ToolTip" is separate from the label key
        ' "BreakStartCharge", so the two texts are translated independently.
        S = XperiosLanguage.GetLanguageString("BreakStartCharge_ToolTip", "Enter Break Start Charge")
      End If
      Return S
    End Get
  End Property
  #End Region

  #Region "Public Property - CalculationOrder"
  ''' <summary>
  ''' As with the other "tblConfiguration" fields, this attribute only labels the property. Ordering
  ''' between rows is not handled anywhere in this class.
  ''' </summary>
  <Tortenix.Xperios.Core.VSEditor("tblConfiguration", "CalculationOrder")>
  Public Property CalculationOrder() As Integer
    Get
      If Bootstrapper.IsDesignMode Then
        Return 1
      Else
        If Me.ItemModel IsNot Nothing Then
          Return Me.ItemModel.CalculationOrder
        Else
          ' Nothing returned as an Integer is 0. A missing model therefore reads as order 0, which
          ' CalculationOrder_Visible hides in Browse mode.
          Return Nothing
        End If
      End If
    End Get

    Set(value As Integer)
      If Me.ItemModel IsNot Nothing Then
        Dim OldValue As Integer = Me.ItemModel.CalculationOrder
        ' Setting 3 over a stored 3 makes ChangePropertyValue return False, so no event is raised.
        ' The marking below still runs, and 3 is logged as the old value.
        If ChangePropertyValue(Me.ItemModel.CalculationOrder, value, "CalculationOrder") Then
          ' Only CalculationOrder is announced. CalculationOrder_Visible depends on the value in
          ' Browse mode but is not raised here.
          RaisePropertyChanged("CalculationOrder")
        End If
        Me.ItemModel.MarkAsModified()

        If Me.Attached Then
          CType(Me.ParentCollection, ListBaseViewModelCollection(Of GroupMember_FeeCalculationViewModel)).Modified = True
        End If
        Me.Modified = True
        PropertyModified("CalculationOrder", OldValue, True)
      End If
    End Set
  End Property
  #End Region

  #Region "Public Property - CalculationOrder_Label"
  Public ReadOnly Property CalculationOrder_Label() As String
    Get
      Dim S As String = ""
      If UserGetLabelDsc("CalculationOrder", S) = False Then
        S = XperiosLanguage.GetLanguageString("CalculationOrder", "Calculation Order")
      End If
      Return S
    End Get
  End Property
  #End Region

  #Region "Public Property - CalculationOrder_Visible"
  Public ReadOnly Property CalculationOrder_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("CalculationOrder")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case TortenixCoreEnums.CheckViewModeEnum.Browse
              ' Trace in Browse mode with no user rule: 1 returns True, 0 returns False, and -1 is
              ' non-zero and returns True. Only exactly 0 hides the field.
              If Me.CalculationOrder = 0 Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select



    End Get
  End Property
  #End Region

  #Region "Public Property - CalculationOrder_ToolTip"
  Public ReadOnly Property CalculationOrder_ToolTip() As String
    Get
      Dim S As String = UserDefinedToolTip("CalculationOrder")
      If S = "" Then
        S = XperiosLanguage.GetLanguageString("CalculationOrder_ToolTip", "Enter Calculation Order")
      End If
      Return S
    End Get
  End Property
  #End Region

  #Region "Public Property - Charge"
  ''' <summary>
  ''' {0:c} follows the current culture. Under en-US, 40 formats as "$40.00", and a null Charge
  ''' formats as an empty string.
  ''' </summary>
  Public ReadOnly Property Charge_Formatted() As String
    Get
      Dim S As String = ""
      ' A user-formatted text, when UserGetFormattedValue supplies one, is returned as is with no
      ' currency formatting applied.
      If UserGetFormattedValue("Charge", S) = False Then
        ' Under en-GB a Charge of 40 gives "£40.00". A null Charge is boxed as a null argument,
        ' which String.Format writes as an empty string.
        S = String.Format("{0:c}", Me.Charge)
      End If
      Return S
    End Get
  End Property

  <Tortenix.Xperios.Core.VSEditor("tblActivityRateCharge", "Charge")>
  Public Property Charge() As Decimal?
    Get
      If Bootstrapper.IsDesignMode Then
        ' The design-time sample is 1, so a preview shows "$1.00" under en-US in Charge_Formatted
        ' and keeps the field visible.
        Return New Decimal(1)
      Else
        If Me.ItemModel IsNot Nothing Then
          ' A null model charge stays null and is not turned into 0.
          If Me.ItemModel.Charge.HasValue Then
            Return Me.ItemModel.Charge
          Else
            Return Nothing
          End If
        Else
          Return Nothing
        End If
      End If
    End Get

    Set(value As Decimal?)
      If Me.ItemModel IsNot Nothing Then
        ' OldValue is read before the write so that the log entry holds the previous Charge, which
        ' may be null.
        Dim OldValue As Decimal? = Me.ItemModel.Charge
        ' A change from 40 to Nothing counts as a change. Charge, Charge_Formatted and
        ' Charge_Visible are all raised, and the formatted text then reads "".
        If ChangePropertyValue(Me.ItemModel.Charge, value, "Charge") Then
          RaisePropertyChanged("Charge")
          ' The currency text is derived from Charge, so it must be re-announced with every
          ' change.
          RaisePropertyChanged("Charge_Formatted")
          ' Visibility in Browse mode depends on Charge being 0, so it can change with the
          ' value.
          RaisePropertyChanged("Charge_Visible")
        End If
        ' The model is marked even when Charge is set to the value it already holds.
        Me.ItemModel.MarkAsModified()

        If Me.Attached Then
          CType(Me.ParentCollection, ListBaseViewModelCollection(Of GroupMember_FeeCalculationViewModel)).Modified = True
        End If
        Me.Modified = True
        PropertyModified("Charge", OldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property Charge_Label() As String
    Get
      Dim S As String = ""
      If UserGetLabelDsc("Charge", S) = False Then
        S = XperiosLanguage.GetLanguageString("Charge", "Charge")
      End If
      Return S
    End Get
  End Property

  ''' <summary>
  ''' Charge_IsChecked keeps no field of its own. Its result follows Charge.HasValue on every read.
  ''' </summary>
  Public Property Charge_IsChecked() As Boolean
    Get
      ' Null means unchecked. A Charge of 0 still counts as checked.
      Return Me.Charge.HasValue
    End Get
    Set(value As Boolean)
      ' OldValue is the HasValue state at the time of the call. It goes to PropertyModified under
      ' the name "Charge_IsChecked".
      Dim OldValue = Me.Charge.HasValue
      RaisePropertyChanged("Charge_IsChecked")
      RaisePropertyChanged("Charge_Visible")
      PropertyModified("Charge_IsChecked", OldValue, True)
    End Set
  End Property

  Public ReadOnly Property Charge_Visible() As Boolean
    Get
      ' A Hide result from user code hides Charge even when it holds a value. Show keeps it
      ' visible in Browse mode even at 0.
      Select Case Me.UserCodeCheckVisibility("Charge")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case TortenixCoreEnums.CheckViewModeEnum.Browse
              ' Charge is nullable, so a null Charge compared with 0 gives Nothing and falls to
              ' Else. In Browse mode only a stored 0 hides the field; null shows it.
              If Me.Charge = 0 Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select



    End Get
  End Property

  Public ReadOnly Property Charge_ToolTip() As String
    Get
      Dim S As String = UserDefinedToolTip("Charge")
      If S = "" Then
        ' The English fallback tooltip here is "Enter Charge".
        S = XperiosLanguage.GetLanguageString("Charge_ToolTip", "Enter Charge")
      End If
      Return S
    End Get
  End Property
  #End Region

  #Region "Public Property - CultureCode"
  ''' <summary>
  ''' MaxLength:=20 exists only on the attribute. The setter below performs no length check itself.
  ''' </summary>
  <Tortenix.Xperios.Core.VSEditor("tblConfiguration", "CultureCode", MaxLength:=20)>
  Public Property CultureCode() As String
    Get
      If Bootstrapper.IsDesignMode Then
        ' The placeholder is non-empty, so the Browse rule in CultureCode_Visible shows the field
        ' in a designer preview.
        Return "(CultureCode Value)"
      Else
        If Me.ItemModel IsNot Nothing Then
          Return Me.ItemModel.CultureCode
        Else
          ' A Nothing code with no model is treated by CultureCode_Visible the same as "".
          Return Nothing
        End If
      End If
    End Get

    Set(value As String)
      ' A Nothing culture code is ignored. Use "" to empty the field.
      If value IsNot Nothing AndAlso Me.ItemModel IsNot Nothing Then
        ' OldValue may be Nothing for a model that has never held a code, and it is logged as
        ' such.
        Dim OldValue As String = Me.ItemModel.CultureCode
        ' The stored code is only kept and announced here. The currency texts in this class format
        ' with the thread's current culture, not with this value.
        If ChangePropertyValue(Me.ItemModel.CultureCode, value, "CultureCode") Then
          ' CultureCode_Visible is not raised with the value, even though an empty code hides the
          ' field in Browse mode.
          RaisePropertyChanged("CultureCode")
        End If
        Me.ItemModel.MarkAsModified()

        If Me.Attached Then
          CType(Me.ParentCollection, ListBaseViewModelCollection(Of GroupMember_FeeCalculationViewModel)).Modified = True
        End If
        Me.Modified = True
        PropertyModified("CultureCode", OldValue, True)
      End If
    End Set
  End Property
  #End Region

  #Region "Public Property - CultureCode_Label"
  Public ReadOnly Property CultureCode_Label() As String
    Get
      Dim S As String = ""
      If UserGetLabelDsc("CultureCode", S) = False Then
        ' Without a user label or a translation, "Culture Code" is returned.
        S = XperiosLanguage.GetLanguageString("CultureCode", "Culture Code")
      End If
      Return S
    End Get
  End Property
  #End Region

  #Region "Public Property - CultureCode_Visible"
  Public ReadOnly Property CultureCode_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("CultureCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case TortenixCoreEnums.CheckViewModeEnum.Browse
              ' A null or an empty culture code hides the field in Browse mode.
              If Me.CultureCode = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select



    End Get
  End Property
  #End Region

  #Region "Public Property - CultureCode_ToolTip"
  Public ReadOnly Property CultureCode_ToolTip() As String
    Get
      Dim S As String = UserDefinedToolTip("CultureCode")
      If S = "" Then
        S = XperiosLanguage.GetLanguageString("CultureCode_ToolTip", "Enter Culture Code")
      End If
      Return S
    End Get
  End Property
  #End Region

  #Region "Public Property - DDDayOfMonth"
  ''' <summary>
  ''' Byte limits the stored day to 0 through 255. No narrower range is checked anywhere in this
  ''' class.
  ''' </summary>
  <Tortenix.Xperios.Core.VSEditor("tblConfiguration", "DDDayOfMonth")>
  Public Property DDDayOfMonth() As Byte
    Get
      If Bootstrapper.IsDesignMode Then
        ' A sample day of 1 is used in design mode. DDDayOfMonth_Visible shows the field in every
        ' mode anyway.
        Return 1
      Else
        If Me.ItemModel IsNot Nothing Then
          ' The Byte is returned from the model as is, with no conversion or range check.
          Return Me.ItemModel.DDDayOfMonth
        Else
          ' Nothing as a Byte is 0. With no model the day reads 0.
          Return Nothing
        End If
      End If
    End Get

    Set(value As Byte)
      If Me.ItemModel IsNot Nothing Then
        Dim OldValue As Byte = Me.ItemModel.DDDayOfMonth
        ' Because the type is Byte, a value of 40 would pass this setter unchanged. Only
        ' ChangePropertyValue's own rules could reject it.
        If ChangePropertyValue(Me.ItemModel.DDDayOfMonth, value, "DDDayOfMonth") Then
          RaisePropertyChanged("DDDayOfMonth")
        End If
        Me.ItemModel.MarkAsModified()

        If Me.Attached Then
          CType(Me.ParentCollection, ListBaseViewModelCollection(Of GroupMember_FeeCalculationViewModel)).Modified = True
        End If
        Me.Modified = True
        ' PropertyModified receives the previous Byte, for example 1 when the day is changed to
        ' 15.
        PropertyModified("DDDayOfMonth", OldValue, True)
      End If
    End Set
  End Property
  #End Region

  #Region "Public Property - DDDayOfMonth_Label"
  Public ReadOnly Property DDDayOfMonth_Label() As String
    Get
      Dim S As String = ""
      If UserGetLabelDsc("DDDayOfMonth", S) = False Then
        ' The English default "DDDay Of Month" is used as written when no user label or
        ' translation exists.
        S = XperiosLanguage.GetLanguageString("DDDayOfMonth", "DDDay Of Month")
      End If
      Return S
    End Get
  End Property
  #End Region

  #Region "Public Property - DDDayOfMonth_Visible"
  Public ReadOnly Property DDDayOfMonth_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("DDDayOfMonth")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' A day of 0 is not hidden. The field shows in every view mode unless user code hides
          ' it.
          Select Case Me.ViewMode
            ' ViewMode is read but only Case Else exists, so a day of 0 stays visible in Browse
            ' mode.
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select



    End Get
  End Property
  #End Region

  #Region "Public Property - DDDayOfMonth_ToolTip"
  Public ReadOnly Property DDDayOfMonth_ToolTip() As String
    Get
      Dim S As String = UserDefinedToolTip("DDDayOfMonth")
      If S = "" Then
        ' The fallback tooltip is "Enter DDDay Of Month".
        S = XperiosLanguage.GetLanguageString("DDDayOfMonth_ToolTip", "Enter DDDay Of Month")
      End If
      Return S
    End Get
  End Property
  #End Region

  #Region "Public Property - DDFirstMonth"
  ''' <summary>
  ''' Like DDDayOfMonth, this Byte field is metadata-tagged with "tblConfiguration" and handled by
  ''' the same setter pattern.
  ''' </summary>
  <Tortenix.Xperios.Core.VSEditor("tblConfiguration", "DDFirstMonth")>
  Public Property DDFirstMonth() As Byte
    Get
      If Bootstrapper.IsDesignMode Then
        Return 1
      Else
        If Me.ItemModel IsNot Nothing Then
          Return Me.ItemModel.DDFirstMonth
        Else
          ' Nothing as a Byte is 0, so a missing model reads as month 0. It is still shown, since
          ' DDFirstMonth_Visible never hides on value.
          Return Nothing
        End If
      End If
    End Get

    Set(value As Byte)
      If Me.ItemModel IsNot Nothing Then
        Dim OldValue As Byte = Me.ItemModel.DDFirstMonth
        ' Byte allows 0 through 255. No month range such as 1 to 12 is enforced in this setter.
        If ChangePropertyValue(Me.ItemModel.DDFirstMonth, value, "DDFirstMonth") Then
          ' DDFirstMonth_Visible does not depend on the value, so announcing only the value is
          ' enough for the visibility binding.
          RaisePropertyChanged("DDFirstMonth")
        End If
        Me.ItemModel.MarkAsModified()

        If Me.Attached Then
          CType(Me.ParentCollection, ListBaseViewModelCollection(Of GroupMember_FeeCalculationViewModel)).Modified = True
        End If
        Me.Modified = True
        ' For a change from 9 to 1, PropertyModified receives "DDFirstMonth", 9 and True.
        PropertyModified("DDFirstMonth", OldValue, True)
      End If
    End Set
  End Property
  #End Region

  #Region "Public Property - DDFirstMonth_Label"
  Public ReadOnly Property DDFirstMonth_Label() As String
    Get
      Dim S As String = ""
      If UserGetLabelDsc("DDFirstMonth", S) = False Then
        ' The default label text is "DDFirst Month", as written.
        S = XperiosLanguage.GetLanguageString("DDFirstMonth", "DDFirst Month")
      End If
      Return S
    End Get
  End Property
  #End Region

  #Region "Public Property - DDFirstMonth_Visible"
  Public ReadOnly Property DDFirstMonth_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("DDFirstMonth")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' DDFirstMonth shows even at 0 in Browse mode, unlike fields that hide on 0.
          Select Case Me.ViewMode
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select



    End Get
  End Property
  #End Region

  #Region "Public Property - DDFirstMonth_ToolTip"
  Public ReadOnly Property DDFirstMonth_ToolTip() As String
    Get
      Dim S As String = UserDefinedToolTip("DDFirstMonth")
      If S = "" Then
        S = XperiosLanguage.GetLanguageString("DDFirstMonth_ToolTip", "Enter DDFirst Month")
      End If
      Return S
    End Get
  End Property
  #End Region

  #Region "Public Property - Debtor"
  <Tortenix.Xperios.Core.VSEditor("", "Debtor")>
  Public Property Debtor() As Guid?
    Get
      If Bootstrapper.IsDesignMode Then
        Return New Guid("00000000-0000-0000-0000-000000000000")
      Else
        If Me.ItemModel IsNot Nothing Then
          ' A null model Debtor stays null, and Debtor_Visible then hides it in Browse mode.
          If Me.ItemModel.Debtor.HasValue Then
            ' The held Guid is returned through the Nullable, so callers always get a Guid? and
            ' test HasValue rather than comparing with a value.
            Return Me.ItemModel.Debtor
          Else
            Return Nothing
          End If
        Else
          Return Nothing
        End If
      End If
    End Get

    Set(value As Guid?)
      If Me.ItemModel IsNot Nothing Then
        ' OldValue is a Guid? and is Nothing when no Debtor was held before this assignment.
        Dim OldValue As Guid? = Me.ItemModel.Debtor
        ' Assigning Nothing over a held Guid counts as a change. Debtor and Debtor_Visible are
        ' both raised, and in Browse mode the field then hides.
        If ChangePropertyValue(Me.ItemModel.Debtor, value, "Debtor") Then
          RaisePropertyChanged("Debtor")
          ' Visibility in Browse mode depends on Debtor holding a value, so it can change with
          ' the value.
          RaisePropertyChanged("Debtor_Visible")
        End If
        ' The model is marked modified even when the same Guid is assigned again.
        Me.ItemModel.MarkAsModified()

        If Me.Attached Then
          CType(Me.ParentCollection, ListBaseViewModelCollection(Of GroupMember_FeeCalculationViewModel)).Modified = True
        End If
        Me.Modified = True
        PropertyModified("Debtor", OldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property Debtor_Label() As String
    Get
      Dim S As String = ""
      If UserGetLabelDsc("Debtor", S) = False Then
        S = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
      End If
      Return S
    End Get
  End Property

  ''' <summary>
  ''' Debtor_IsChecked holds no state of its own. It is True exactly while Debtor has a value.
  ''' </summary>
  Public Property Debtor_IsChecked() As Boolean
    Get
      ' Checked exactly when a Debtor Guid is held.
      Return Me.Debtor.HasValue
    End Get
    Set(value As Boolean)
      ' OldValue is read before the optional clear below. Unticking a held Debtor therefore logs
      ' True as the previous state.
      Dim OldValue = Me.Debtor.HasValue
      ' Only unticking acts on the data. Nothing is routed through the Debtor setter, which writes
      ' the model, marks it modified and logs a Debtor entry before this setter logs its own.
      ' Ticking leaves Debtor as it is, so Debtor_IsChecked still reads False until a Guid is
      ' stored.
      If Not value Then Me.Debtor = Nothing
      RaisePropertyChanged("Debtor_IsChecked")
      ' When the clear on the line above changed the value, Debtor_Visible was already raised by
      ' the Debtor setter, so bindings are told twice in that case.
      RaisePropertyChanged("Debtor_Visible")
      PropertyModified("Debtor_IsChecked", OldValue, True)
    End Set
  End Property

  Public ReadOnly Property Debtor_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Debtor")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case TortenixCoreEnums.CheckViewModeEnum.Browse
              ' Debtor is tested with HasValue, not against a value. In Browse mode it hides
              ' when null and shows for any stored Guid.
              If Me.Debtor.HasValue = False Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select



    End Get
  End Property

  Public ReadOnly Property Debtor_ToolTip() As String
    Get
      Dim S As String = UserDefinedToolTip("Debtor")
      If S = "" Then
        ' The fallback tooltip here is "Enter Debtor".
        S = XperiosLanguage.GetLanguageString("Debtor_ToolTip", "Enter Debtor")
      End If
      Return S
    End Get
  End Property
  #End Region

  #Region "Public Property - DiscountCodeType"
  ''' <summary>
  ''' MaxLength:=1 is metadata on the attribute. The setter does not trim or reject longer text.
  ''' </summary>
  <Tortenix.Xperios.Core.VSEditor("tblDiscountCode", "DiscountCodeType", MaxLength:=1)>
  Public Property DiscountCodeType() As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(DiscountCodeType Value)"
      Else
        If Me.ItemModel IsNot Nothing Then
          ' A Nothing type from the model is returned unchanged, and DiscountCodeType_Visible
          ' hides it in Browse mode.
          Return Me.ItemModel.DiscountCodeType
        Else
          Return Nothing
        End If
      End If
    End Get

    Set(value As String)
      ' A Nothing type is ignored. Use "" to empty it.
      If value IsNot Nothing AndAlso Me.ItemModel IsNot Nothing Then
        ' OldValue may be Nothing, in which case PropertyModified logs Nothing as the previous
        ' type.
        Dim OldValue As String = Me.ItemModel.DiscountCodeType
        ' Changing the type from "" to "P" raises both names below. In Browse mode the field then
        ' turns visible.
        If ChangePropertyValue(Me.ItemModel.DiscountCodeType, value, "DiscountCodeType") Then
          RaisePropertyChanged("DiscountCodeType")
          ' Browse mode hides an empty type, so the visibility is re-announced with the value.
          RaisePropertyChanged("DiscountCodeType_Visible")
        End If
        ' Assigning the same type again still marks the model, the row and an attached parent.
        Me.ItemModel.MarkAsModified()

        If Me.Attached Then
          CType(Me.ParentCollection, ListBaseViewModelCollection(Of GroupMember_FeeCalculationViewModel)).Modified = True
        End If
        Me.Modified = True
        PropertyModified("DiscountCodeType", OldValue, True)
      End If
    End Set
  End Property
  #End Region

  #Region "Public Property - DiscountCodeType_Label"
  Public ReadOnly Property DiscountCodeType_Label() As String
    Get
      Dim S As String = ""
      If UserGetLabelDsc("DiscountCodeType", S) = False Then
        ' Without a user label or a translation, "Discount Code Type" is returned.
        S = XperiosLanguage.GetLanguageString("DiscountCodeType", "Discount Code Type")
      End If
      Return S
    End Get
  End Property
  #End Region

  #Region "Public Property - DiscountCodeType_Visible"
  Public ReadOnly Property DiscountCodeType_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("DiscountCodeType")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case TortenixCoreEnums.CheckViewModeEnum.Browse
              ' Nothing and "" both hide the type in Browse mode.
              If Me.DiscountCodeType = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select



    End Get
  End Property
  #End Region

  #Region "Public Property - DiscountCodeType_ToolTip"
  Public ReadOnly Property DiscountCodeType_ToolTip() As String
    Get
      Dim S As String = UserDefinedToolTip("DiscountCodeType")
      If S = "" Then
        S = XperiosLanguage.GetLanguageString("DiscountCodeType_ToolTip", "Enter Discount Code Type")
      End If
      Return S
    End Get
  End Property
  #End Region

  #Region "Public Property - DiscountCodeValue"
  ''' <summary>
  ''' {0} uses general formatting with the current culture, so 0.15 gives "0.15" under en-GB. A
  ''' null value gives an empty string.
  ''' </summary>
  Public ReadOnly Property DiscountCodeValue_Formatted() As String
    Get
      Dim S As String = ""
      If UserGetFormattedValue("DiscountCodeValue", S) = False Then
        ' General formatting adds no symbol and no fixed decimals, so 7.5 gives "7.5" and 20 gives
        ' "20".
        S = String.Format("{0}", Me.DiscountCodeValue)
      End If
      Return S
    End Get
  End Property

  <Tortenix.Xperios.Core.VSEditor("tblDiscountCode", "DiscountCodeValue")>
  Public Property DiscountCodeValue() As Single?
    Get
      If Bootstrapper.IsDesignMode Then
        ' 1.0F is the design-time sample and formats as "1".
        Return 1.0F
      Else
        If Me.ItemModel IsNot Nothing Then
          ' A null discount value is passed on as null, not as 0.
          If Me.ItemModel.DiscountCodeValue.HasValue Then
            ' The Single? is passed on with its value intact. There is no rounding or scaling
            ' between the model and the binding.
            Return Me.ItemModel.DiscountCodeValue
          Else
            Return Nothing
          End If
        Else
          Return Nothing
        End If
      End If
    End Get

    Set(value As Single?)
      If Me.ItemModel IsNot Nothing Then
        ' OldValue is a Single? and is logged as Nothing when no value was held before.
        Dim OldValue As Single? = Me.ItemModel.DiscountCodeValue
        ' Nothing is accepted here and clears the value. A change from 0.15 to Nothing raises all
        ' three names below, and DiscountCodeValue_Formatted then reads "".
        If ChangePropertyValue(Me.ItemModel.DiscountCodeValue, value, "DiscountCodeValue") Then
          RaisePropertyChanged("DiscountCodeValue")
          RaisePropertyChanged("DiscountCodeValue_Formatted")
          ' Visibility can flip between 0 and non-zero in Browse mode, so it is re-announced
          ' with the value.
          RaisePropertyChanged("DiscountCodeValue_Visible")
        End If
        ' The model is marked modified on every assignment, changed or not.
        Me.ItemModel.MarkAsModified()

        If Me.Attached Then
          CType(Me.ParentCollection, ListBaseViewModelCollection(Of GroupMember_FeeCalculationViewModel)).Modified = True
        End If
        Me.Modified = True
        PropertyModified("DiscountCodeValue", OldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property DiscountCodeValue_Label() As String
    Get
      Dim S As String = ""
      If UserGetLabelDsc("DiscountCodeValue", S) = False Then
        S = XperiosLanguage.GetLanguageString("DiscountCodeValue", "Discount Code Value")
      End If
      Return S
    End Get
  End Property

  ''' <summary>
  ''' DiscountCodeValue_IsChecked holds no field. It tracks HasValue of the discount through the
  ''' getter.
  ''' </summary>
  Public Property DiscountCodeValue_IsChecked() As Boolean
    Get
      ' Null is unchecked. A value of 0 is checked but hidden in Browse mode.
      Return Me.DiscountCodeValue.HasValue
    End Get
    Set(value As Boolean)
      ' The HasValue state before the call is what PropertyModified logs under
      ' "DiscountCodeValue_IsChecked".
      Dim OldValue = Me.DiscountCodeValue.HasValue
      RaisePropertyChanged("DiscountCodeValue_IsChecked")
      RaisePropertyChanged("DiscountCodeValue_Visible")
      PropertyModified("DiscountCodeValue_IsChecked", OldValue, True)
    End Set
  End Property

  Public ReadOnly Property DiscountCodeValue_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("DiscountCodeValue")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case TortenixCoreEnums.CheckViewModeEnum.Browse
              ' A null DiscountCodeValue compares with 0 as Nothing, which If treats as False.
              ' So null stays visible in Browse mode and only 0 hides it.
              If Me.DiscountCodeValue = 0 Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select



    End Get
  End Property

  Public ReadOnly Property DiscountCodeValue_ToolTip() As String
    Get
      Dim S As String = UserDefinedToolTip("DiscountCodeValue")
      If S = "" Then
        ' The fallback tooltip here is "Enter Discount Code Value".
        S = XperiosLanguage.GetLanguageString("DiscountCodeValue_ToolTip", "Enter Discount Code Value")
      End If
      Return S
    End Get
  End Property
  #End Region

  #Region "Public Property - DiscountIfPupilInCentreTuition"
  ''' <summary>
  ''' General number formatting: 5.5 gives "5.5" under en-GB and "5,5" under de-DE.
  ''' </summary>
  Public ReadOnly Property DiscountIfPupilInCentreTuition_Formatted() As String
    Get
      Dim S As String = ""
      If UserGetFormattedValue("DiscountIfPupilInCentreTuition", S) = False Then
        ' The Single is never null. A missing model formats as "0" rather than as an empty string.
        S = String.Format("{0}", Me.DiscountIfPupilInCentreTuition)
      End If
      Return S
    End Get
  End Property

  <Tortenix.Xperios.Core.VSEditor("tblActivityRate", "DiscountIfPupilInCentreTuition")>
  Public Property DiscountIfPupilInCentreTuition() As Single
    Get
      If Bootstrapper.IsDesignMode Then
        ' The Integer 1 widens to the Single 1, which the formatted property shows as "1".
        Return 1
      Else
        If Me.ItemModel IsNot Nothing Then
          Return Me.ItemModel.DiscountIfPupilInCentreTuition
        Else
          ' Nothing as a Single is 0. With no model the discount reads 0 and is hidden in Browse
          ' mode.
          Return Nothing
        End If
      End If
    End Get

    Set(value As Single)
      If Me.ItemModel IsNot Nothing Then
        ' OldValue is a plain Single, so the log entry always holds a number, 0 when nothing was
        ' set.
        Dim OldValue As Single = Me.ItemModel.DiscountIfPupilInCentreTuition
        ' Single equality is exact, so only a bit-for-bit equal value counts as no change.
        If ChangePropertyValue(Me.ItemModel.DiscountIfPupilInCentreTuition, value, "DiscountIfPupilInCentreTuition") Then
          RaisePropertyChanged("DiscountIfPupilInCentreTuition")
          ' The formatted text is re-announced with the value.
          ' DiscountIfPupilInCentreTuition_Visible is not, although it depends on the value in
          ' Browse mode.
          RaisePropertyChanged("DiscountIfPupilInCentreTuition_Formatted")
        End If
        Me.ItemModel.MarkAsModified()

        If Me.Attached Then
          CType(Me.ParentCollection, ListBaseViewModelCollection(Of GroupMember_FeeCalculationViewModel)).Modified = True
        End If
        Me.Modified = True
        PropertyModified("DiscountIfPupilInCentreTuition", OldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property DiscountIfPupilInCentreTuition_Label() As String
    Get
      Dim S As String = ""
      If UserGetLabelDsc("DiscountIfPupilInCentreTuition", S) = False Then
        ' Without a user label or a translation, "Discount If Pupil In Centre Tuition" is
        ' returned.
        S = XperiosLanguage.GetLanguageString("DiscountIfPupilInCentreTuition", "Discount If Pupil In Centre Tuition")
      End If
      Return S
    End Get
  End Property

  Public ReadOnly Property DiscountIfPupilInCentreTuition_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("DiscountIfPupilInCentreTuition")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case TortenixCoreEnums.CheckViewModeEnum.Browse
              ' A Single that is never null. In Browse mode, 0, including the no-model case,
              ' hides the field.
              If Me.DiscountIfPupilInCentreTuition = 0 Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select



    End Get
  End Property

  Public ReadOnly Property DiscountIfPupilInCentreTuition_ToolTip() As String
    Get
      Dim S As String = UserDefinedToolTip("DiscountIfPupilInCentreTuition")
      If S = "" Then
        ' The fallback tooltip repeats the label text after "Enter ".
        S = XperiosLanguage.GetLanguageString("DiscountIfPupilInCentreTuition_ToolTip", "Enter Discount If Pupil In Centre Tuition")
      End If
      Return S
    End Get
  End Property
  #End Region

  #Region "Public Property - DiscountIfPupilInDirectSchoolTuition"
  Public ReadOnly Property DiscountIfPupilInDirectSchoolTuition_Formatted() As String
    Get
      Dim S As String = ""
      If UserGetFormattedValue("DiscountIfPupilInDirectSchoolTuition", S) = False Then
        ' General formatting with the current culture. A value of 0 gives "0".
        S = String.Format("{0}", Me.DiscountIfPupilInDirectSchoolTuition)
      End If
      Return S
    End Get
  End Property

  <Tortenix.Xperios.Core.VSEditor("tblActivityRate", "DiscountIfPupilInDirectSchoolTuition")>
  Public Property DiscountIfPupilInDirectSchoolTuition() As Single
    Get
      If Bootstrapper.IsDesignMode Then
        ' The sample 1 is non-zero, so a designer preview in Browse mode keeps the field visible.
        Return 1
      Else
        If Me.ItemModel IsNot Nothing Then
          Return Me.ItemModel.DiscountIfPupilInDirectSchoolTuition
        Else
          ' Nothing as a Single is 0, which hides the field in Browse mode.
          Return Nothing
        End If
      End If
    End Get

    Set(value As Single)
      If Me.ItemModel IsNot Nothing Then
        Dim OldValue As Single = Me.ItemModel.DiscountIfPupilInDirectSchoolTuition
        ' For a change from 0 to 5, both names below are raised and the formatted text becomes
        ' "5".
        If ChangePropertyValue(Me.ItemModel.DiscountIfPupilInDirectSchoolTuition, value, "DiscountIfPupilInDirectSchoolTuition") Then
          RaisePropertyChanged("DiscountIfPupilInDirectSchoolTuition")
          ' DiscountIfPupilInDirectSchoolTuition_Visible is not among the names raised here.
          RaisePropertyChanged("DiscountIfPupilInDirectSchoolTuition_Formatted")
        End If
        Me.ItemModel.MarkAsModified()

        If Me.Attached Then
          CType(Me.ParentCollection, ListBaseViewModelCollection(Of GroupMember_FeeCalculationViewModel)).Modified = True
        End If
        Me.Modified = True
        ' PropertyModified receives the previous Single, 0 if the discount had never been set.
        PropertyModified("DiscountIfPupilInDirectSchoolTuition", OldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property DiscountIfPupilInDirectSchoolTuition_Label() As String
    Get
      Dim S As String = ""
      If UserGetLabelDsc("DiscountIfPupilInDirectSchoolTuition", S) = False Then
        ' Without a user label or a translation, "Discount If Pupil In Direct School Tuition" is
        ' returned.
        S = XperiosLanguage.GetLanguageString("DiscountIfPupilInDirectSchoolTuition", "Discount If Pupil In Direct School Tuition")
      End If
      Return S
    End Get
  End Property

  Public ReadOnly Property DiscountIfPupilInDirectSchoolTuition_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("DiscountIfPupilInDirectSchoolTuition")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case TortenixCoreEnums.CheckViewModeEnum.Browse
              ' In Browse mode a discount of 0 hides the field, and any non-zero value shows it.
              If Me.DiscountIfPupilInDirectSchoolTuition = 0 Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select



    End Get
  End Property

  Public ReadOnly Property DiscountIfPupilInDirectSchoolTuition_ToolTip() As String
    Get
      Dim S As String = UserDefinedToolTip("DiscountIfPupilInDirectSchoolTuition")
      If S = "" Then
        S = XperiosLanguage.GetLanguageString("DiscountIfPupilInDirectSchoolTuition_ToolTip", "Enter Discount If Pupil In Direct School Tuition")
      End If
      Return S
    End Get
  End Property
  #End Region

  #Region "Public Property - DiscountIfPupilInGroup"
  Public ReadOnly Property DiscountIfPupilInGroup_Formatted() As String
    Get
      Dim S As String = ""
      If UserGetFormattedValue("DiscountIfPupilInGroup", S) = False Then
        ' General formatting. A value of 10 gives "10", with no percent or currency sign added.
        S = String.Format("{0}", Me.DiscountIfPupilInGroup)
      End If
      Return S
    End Get
  End Property

  <Tortenix.Xperios.Core.VSEditor("tblActivityRate", "DiscountIfPupilInGroup")>
  Public Property DiscountIfPupilInGroup() As Single
    Get
      If Bootstrapper.IsDesignMode Then
        ' A sample of 1 is shown in design mode and formats as "1".
        Return 1
      Else
        If Me.ItemModel IsNot Nothing Then
          Return Me.ItemModel.DiscountIfPupilInGroup
        Else
          ' Nothing as a Single is 0 when there is no model.
          Return Nothing
        End If
      End If
    End Get

    Set(value As Single)
      If Me.ItemModel IsNot Nothing Then
        Dim OldValue As Single = Me.ItemModel.DiscountIfPupilInGroup
        ' Setting 10 over a stored 10 raises neither name below, but the marking after this block
        ' still runs.
        If ChangePropertyValue(Me.ItemModel.DiscountIfPupilInGroup, value, "DiscountIfPupilInGroup") Then
          RaisePropertyChanged("DiscountIfPupilInGroup")
          ' Only the value and its text are announced. DiscountIfPupilInGroup_Visible is not
          ' raised with them.
          RaisePropertyChanged("DiscountIfPupilInGroup_Formatted")
        End If
        Me.ItemModel.MarkAsModified()

        If Me.Attached Then
          CType(Me.ParentCollection, ListBaseViewModelCollection(Of GroupMember_FeeCalculationViewModel)).Modified = True
        End If
        Me.Modified = True
        PropertyModified("DiscountIfPupilInGroup", OldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property DiscountIfPupilInGroup_Label() As String
    Get
      Dim S As String = ""
      If UserGetLabelDsc("DiscountIfPupilInGroup", S) = False Then
        ' Without a user label or a translation, "Discount If Pupil In Group" is returned.
        S = XperiosLanguage.GetLanguageString("DiscountIfPupilInGroup", "Discount If Pupil In Group")
      End If
      Return S
    End Get
  End Property

  Public ReadOnly Property DiscountIfPupilInGroup_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("DiscountIfPupilInGroup")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case TortenixCoreEnums.CheckViewModeEnum.Browse
              ' In Browse mode a group discount of 0, or no model at all, hides the field.
              If Me.DiscountIfPupilInGroup = 0 Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select



    End Get
  End Property

  Public ReadOnly Property DiscountIfPupilInGroup_ToolTip() As String
    Get
      Dim S As String = UserDefinedToolTip("DiscountIfPupilInGroup")
      If S = "" Then
        ' The fallback tooltip here is "Enter Discount If Pupil In Group".
        S = XperiosLanguage.GetLanguageString("DiscountIfPupilInGroup_ToolTip", "Enter Discount If Pupil In Group")
      End If
      Return S
    End Get
  End Property
  #End Region

  #Region "Public Property - DiscountIfPupilInIndirectSchoolTuition"
  Public ReadOnly Property DiscountIfPupilInIndirectSchoolTuition_Formatted() As String
    Get
      Dim S As String = ""
      If UserGetFormattedValue("DiscountIfPupilInIndirectSchoolTuition", S) = False Then
        ' General formatting with the current culture. A value of 2.25 gives "2.25" under en-US.
        S = String.Format("{0}", Me.DiscountIfPupilInIndirectSchoolTuition)
      End If
      Return S
    End Get
  End Property

  <Tortenix.Xperios.Core.VSEditor("tblActivityRate", "DiscountIfPupilInIndirectSchoolTuition")>
  Public Property DiscountIfPupilInIndirectSchoolTuition() As Single
    Get
      If Bootstrapper.IsDesignMode Then
        ' The design-time sample is 1, which is non-zero and so visible in Browse mode.
        Return 1
      Else
        If Me.ItemModel IsNot Nothing Then
          Return Me.ItemModel.DiscountIfPupilInIndirectSchoolTuition
        Else
          ' Nothing as a Single is 0 when there is no model.
          Return Nothing
        End If
      End If
    End Get

    Set(value As Single)
      If Me.ItemModel IsNot Nothing Then
        Dim OldValue As Single = Me.ItemModel.DiscountIfPupilInIndirectSchoolTuition
        ' A change from 2.25 to 0 raises both names below. In Browse mode the field then hides,
        ' but DiscountIfPupilInIndirectSchoolTuition_Visible is not among the names raised.
        If ChangePropertyValue(Me.ItemModel.DiscountIfPupilInIndirectSchoolTuition, value, "DiscountIfPupilInIndirectSchoolTuition") Then
          RaisePropertyChanged("DiscountIfPupilInIndirectSchoolTuition")
          RaisePropertyChanged("DiscountIfPupilInIndirectSchoolTuition_Formatted")
        End If
        Me.ItemModel.MarkAsModified()

        If Me.Attached Then
          CType(Me.ParentCollection, ListBaseViewModelCollection(Of GroupMember_FeeCalculationViewModel)).Modified = True
        End If
        Me.Modified = True
        ' The log entry carries the previous Single, for example 2.25 in the change traced above.
        PropertyModified("DiscountIfPupilInIndirectSchoolTuition", OldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property DiscountIfPupilInIndirectSchoolTuition_Label() As String
    Get
      Dim S As String = ""
      If UserGetLabelDsc("DiscountIfPupilInIndirectSchoolTuition", S) = False Then
        ' Without a user label or a translation, "Discount If Pupil In Indirect School Tuition" is
        ' returned.
        S = XperiosLanguage.GetLanguageString("DiscountIfPupilInIndirectSchoolTuition", "Discount If Pupil In Indirect School Tuition")
      End If
      Return S
    End Get
  End Property

  Public ReadOnly Property DiscountIfPupilInIndirectSchoolTuition_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("DiscountIfPupilInIndirectSchoolTuition")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case TortenixCoreEnums.CheckViewModeEnum.Browse
              ' In Browse mode a discount of 0 hides the field.
              If Me.DiscountIfPupilInIndirectSchoolTuition = 0 Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select



    End Get
  End Property

  Public ReadOnly Property DiscountIfPupilInIndirectSchoolTuition_ToolTip() As String
    Get
      Dim S As String = UserDefinedToolTip("DiscountIfPupilInIndirectSchoolTuition")
      If S = "" Then
        S = XperiosLanguage.GetLanguageString("DiscountIfPupilInIndirectSchoolTuition_ToolTip", "Enter Discount If Pupil In Indirect School Tuition")
      End If
      Return S
    End Get
  End Property
  #End Region

  #Region "Public Property - Duration"
  <Tortenix.Xperios.Core.VSEditor("tblActivityRate", "Duration")>
  Public Property Duration() As Integer
    Get
      If Bootstrapper.IsDesignMode Then
        Return 1
      Else
        If Me.ItemModel IsNot Nothing Then
          ' The Integer is returned from the model as is. This class applies no unit conversion to
          ' it.
          Return Me.ItemModel.Duration
        Else
          ' Nothing as an Integer is 0 when there is no model, and a Duration of 0 is hidden in
          ' Browse mode.
          Return Nothing
        End If
      End If
    End Get

    Set(value As Integer)
      If Me.ItemModel IsNot Nothing Then
        Dim OldValue As Integer = Me.ItemModel.Duration
        ' Setting 45 over 45 raises nothing, while 45 over 30 raises Duration and logs 30 as the
        ' old value.
        If ChangePropertyValue(Me.ItemModel.Duration, value, "Duration") Then
          ' Duration_Visible is not raised here, although it hides a Duration of 0 in Browse mode.
          RaisePropertyChanged("Duration")
        End If
        Me.ItemModel.MarkAsModified()

        If Me.Attached Then
          CType(Me.ParentCollection, ListBaseViewModelCollection(Of GroupMember_FeeCalculationViewModel)).Modified = True
        End If
        Me.Modified = True
        PropertyModified("Duration", OldValue, True)
      End If
    End Set
  End Property
  #End Region

  #Region "Public Property - Duration_Label"
  Public ReadOnly Property Duration_Label() As String
    Get
      Dim S As String = ""
      If UserGetLabelDsc("Duration", S) = False Then
        S = XperiosLanguage.GetLanguageString("Duration", "Duration")
      End If
      Return S
    End Get
  End Property
  #End Region

  #Region "Public Property - Duration_Visible"
  Public ReadOnly Property Duration_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Duration")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case TortenixCoreEnums.CheckViewModeEnum.Browse
              ' Trace in Browse mode: 45 returns True, 0 returns False, and a negative value is
              ' non-zero and returns True.
              If Me.Duration = 0 Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select



    End Get
  End Property
  #End Region

  #Region "Public Property - Duration_ToolTip"
  Public ReadOnly Property Duration_ToolTip() As String
    Get
      Dim S As String = UserDefinedToolTip("Duration")
      If S = "" Then
        S = XperiosLanguage.GetLanguageString("Duration_ToolTip", "Enter Duration")
      End If
      Return S
    End Get
  End Property
  #End Region

  #Region "Public Property - FinalInstallmentDue"
  <Tortenix.Xperios.Core.VSEditor("tblConfiguration", "FinalInstallmentDue")>
  Public Property FinalInstallmentDue() As Integer
    Get
      If Bootstrapper.IsDesignMode Then
        Return 1
      Else
        If Me.ItemModel IsNot Nothing Then
          ' With a model, the stored Integer is returned unchanged, including 0.
          Return Me.ItemModel.FinalInstallmentDue
        Else
          ' Nothing as an Integer is 0 when there is no model.
          Return Nothing
        End If
      End If
    End Get

    Set(value As Integer)
      If Me.ItemModel IsNot Nothing Then
        Dim OldValue As Integer = Me.ItemModel.FinalInstallmentDue
        ' For a change from 0 to 3, FinalInstallmentDue is raised and 0 is logged as the old
        ' value.
        If ChangePropertyValue(Me.ItemModel.FinalInstallmentDue, value, "FinalInstallmentDue") Then
          ' FinalInstallmentDue_Visible, which hides 0 in Browse mode, is not raised with the
          ' value.
          RaisePropertyChanged("FinalInstallmentDue")
        End If
        Me.ItemModel.MarkAsModified()

        If Me.Attached Then
          CType(Me.ParentCollection, ListBaseViewModelCollection(Of GroupMember_FeeCalculationViewModel)).Modified = True
        End If
        Me.Modified = True
        PropertyModified("FinalInstallmentDue", OldValue, True)
      End If
    End Set
  End Property
  #End Region

  #Region "Public Property - FinalInstallmentDue_Label"
  Public ReadOnly Property FinalInstallmentDue_Label() As String
    Get
      Dim S As String = ""
      If UserGetLabelDsc("FinalInstallmentDue", S) = False Then
        ' Without a user label or a translation, "Final Installment Due" is returned.
        S = XperiosLanguage.GetLanguageString("FinalInstallmentDue", "Final Installment Due")
      End If
      Return S
    End Get
  End Property
  #End Region

  #Region "Public Property - FinalInstallmentDue_Visible"
  Public ReadOnly Property FinalInstallmentDue_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("FinalInstallmentDue")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case TortenixCoreEnums.CheckViewModeEnum.Browse
              ' In Browse mode a value of 0 hides the field.
              If Me.FinalInstallmentDue = 0 Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select



    End Get
  End Property
  #End Region

  #Region "Public Property - FinalInstallmentDue_ToolTip"
  Public ReadOnly Property FinalInstallmentDue_ToolTip() As String
    Get
      Dim S As String = UserDefinedToolTip("FinalInstallmentDue")
      If S = "" Then
        S = XperiosLanguage.GetLanguageString("FinalInstallmentDue_ToolTip", "Enter Final Installment Due")
      End If
      Return S
    End Get
  End Property
  #End Region

  #Region "Public Property - FreePeriods"
  ''' <summary>
  ''' MaxLength:=1 is only attribute metadata. A longer string is not rejected by this setter.
  ''' </summary>
  <Tortenix.Xperios.Core.VSEditor("tblActivityRate", "FreePeriods", MaxLength:=1)>
  Public Property FreePeriods() As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(FreePeriods Value)"
      Else
        If Me.ItemModel IsNot Nothing Then
          ' The model's string is returned as is, including Nothing. FreePeriods_Visible treats
          ' Nothing like "".
          Return Me.ItemModel.FreePeriods
        Else
          Return Nothing
        End If
      End If
    End Get

    Set(value As String)
      ' A Nothing value is ignored. Use "" to empty FreePeriods.
      If value IsNot Nothing AndAlso Me.ItemModel IsNot Nothing Then
        ' OldValue may be Nothing and is logged as such.
        Dim OldValue As String = Me.ItemModel.FreePeriods
        If ChangePropertyValue(Me.ItemModel.FreePeriods, value, "FreePeriods") Then
          ' FreePeriods_Visible is not raised here, so a bound visibility does not learn of a
          ' change between "" and a value from this setter.
          RaisePropertyChanged("FreePeriods")
        End If
        Me.ItemModel.MarkAsModified()

        If Me.Attached Then
          CType(Me.ParentCollection, ListBaseViewModelCollection(Of GroupMember_FeeCalculationViewModel)).Modified = True
        End If
        Me.Modified = True
        PropertyModified("FreePeriods", OldValue, True)
      End If
    End Set
  End Property
  #End Region

  #Region "Public Property - FreePeriods_Label"
  Public ReadOnly Property FreePeriods_Label() As String
    Get
      Dim S As String = ""
      If UserGetLabelDsc("FreePeriods", S) = False Then
        ' Without a user label or a translation, "Free Periods" is returned.
        S = XperiosLanguage.GetLanguageString("FreePeriods", "Free Periods")
      End If
      Return S
    End Get
  End Property
  #End Region

  #Region "Public Property - FreePeriods_Visible"
  Public ReadOnly Property FreePeriods_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("FreePeriods")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case TortenixCoreEnums.CheckViewModeEnum.Browse
              ' Nothing and "" both hide the field in Browse mode.
              If Me.FreePeriods = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select



    End Get
  End Property
  #End Region

  #Region "Public Property - FreePeriods_ToolTip"
  Public ReadOnly Property FreePeriods_ToolTip() As String
    Get
      Dim S As String = UserDefinedToolTip("FreePeriods")
      If S = "" Then
        S = XperiosLanguage.GetLanguageString("FreePeriods_ToolTip", "Enter Free Periods")
      End If
      Return S
    End Get
  End Property
  #End Region

  #Region "Public Property - InstallmentOption"
  ''' <summary>
  ''' The table argument is empty here, and MaxLength:=1 is metadata only, with no length check in
  ''' the setter.
  ''' </summary>
  <Tortenix.Xperios.Core.VSEditor("", "InstallmentOption", MaxLength:=1)>
  Public Property InstallmentOption() As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(InstallmentOption Value)"
      Else
        If Me.ItemModel IsNot Nothing Then
          ' A Nothing option from the model is passed through, and InstallmentOption_Visible hides
          ' it in Browse mode.
          Return Me.ItemModel.InstallmentOption
        Else
          Return Nothing
        End If
      End If
    End Get

    Set(value As String)
      ' A Nothing option is ignored and nothing is marked modified.
      If value IsNot Nothing AndAlso Me.ItemModel IsNot Nothing Then
        Dim OldValue As String = Me.ItemModel.InstallmentOption
        ' Assigning "" over a held option counts as a change and clears it. Nothing, by contrast,
        ' never reaches this line.
        If ChangePropertyValue(Me.ItemModel.InstallmentOption, value, "InstallmentOption") Then
          ' InstallmentOption_Visible is not raised with the value.
          RaisePropertyChanged("InstallmentOption")
        End If
        Me.ItemModel.MarkAsModified()

        If Me.Attached Then
          CType(Me.ParentCollection, ListBaseViewModelCollection(Of GroupMember_FeeCalculationViewModel)).Modified = True
        End If
        Me.Modified = True
        PropertyModified("InstallmentOption", OldValue, True)
      End If
    End Set
  End Property
  #End Region

  #Region "Public Property - InstallmentOption_Label"
  Public ReadOnly Property InstallmentOption_Label() As String
    Get
      Dim S As String = ""
      If UserGetLabelDsc("InstallmentOption", S) = False Then
        ' Without a user label or a translation, "Installment Option" is returned.
        S = XperiosLanguage.GetLanguageString("InstallmentOption", "Installment Option")
      End If
      Return S
    End Get
  End Property
  #End Region

  #Region "Public Property - InstallmentOption_Visible"
  Public ReadOnly Property InstallmentOption_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("InstallmentOption")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case TortenixCoreEnums.CheckViewModeEnum.Browse
              ' Nothing and "" both hide the option in Browse mode.
              If Me.InstallmentOption = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select



    End Get
  End Property
  #End Region

  #Region "Public Property - InstallmentOption_ToolTip"
  Public ReadOnly Property InstallmentOption_ToolTip() As String
    Get
      Dim S As String = UserDefinedToolTip("InstallmentOption")
      If S = "" Then
        S = XperiosLanguage.GetLanguageString("InstallmentOption_ToolTip", "Enter Installment Option")
      End If
      Return S
    End Get
  End Property
  #End Region

  #Region "Public Property - InvoiceType"
  ''' <summary>
  ''' The empty table argument matches the other fields with no table named. The attribute does not
  ''' alter the getter or setter.
  ''' </summary>
  <Tortenix.Xperios.Core.VSEditor("", "InvoiceType")>
  Public Property InvoiceType() As Integer
    Get
      If Bootstrapper.IsDesignMode Then
        Return 1
      Else
        If Me.ItemModel IsNot Nothing Then
          Return Me.ItemModel.InvoiceType
        Else
          ' Nothing as an Integer is 0 when there is no model, which hides the field in Browse
          ' mode.
          Return Nothing
        End If
      End If
    End Get

    Set(value As Integer)
      If Me.ItemModel IsNot Nothing Then
        Dim OldValue As Integer = Me.ItemModel.InvoiceType
        ' For a change from 1 to 2, InvoiceType is raised and 1 is logged as the old value.
        If ChangePropertyValue(Me.ItemModel.InvoiceType, value, "InvoiceType") Then
          ' Only the value is announced. InvoiceType_Visible is not raised here.
          RaisePropertyChanged("InvoiceType")
        End If
        Me.ItemModel.MarkAsModified()

        If Me.Attached Then
          CType(Me.ParentCollection, ListBaseViewModelCollection(Of GroupMember_FeeCalculationViewModel)).Modified = True
        End If
        Me.Modified = True
        PropertyModified("InvoiceType", OldValue, True)
      End If
    End Set
  End Property
  #End Region

  #Region "Public Property - InvoiceType_Label"
  Public ReadOnly Property InvoiceType_Label() As String
    Get
      Dim S As String = ""
      If UserGetLabelDsc("InvoiceType", S) = False Then
        S = XperiosLanguage.GetLanguageString("InvoiceType", "Invoice Type")
      End If
      Return S
    End Get
  End Property
  #End Region

  #Region "Public Property - InvoiceType_Visible"
  Public ReadOnly Property InvoiceType_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("InvoiceType")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case TortenixCoreEnums.CheckViewModeEnum.Browse
              ' Trace in Browse mode: an InvoiceType of 2 returns True and 0 returns False. The
              ' no-model case reads 0 and also returns False.
              If Me.InvoiceType = 0 Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select



    End Get
  End Property
  #End Region

  #Region "Public Property - InvoiceType_ToolTip"
  Public ReadOnly Property InvoiceType_ToolTip() As String
    Get
      Dim S As String = UserDefinedToolTip("InvoiceType")
      If S = "" Then
        S = XperiosLanguage.GetLanguageString("InvoiceType_ToolTip", "Enter Invoice Type")
      End If
      Return S
    End Get
  End Property
  #End Region

  #Region "Public Property - MaxNumberOfMonthlyInstallments"
  <Tortenix.Xperios.Core.VSEditor("tblConfiguration", "MaxNumberOfMonthlyInstallments")>
  Public Property MaxNumberOfMonthlyInstallments() As Byte
    Get
      If Bootstrapper.IsDesignMode Then
        Return 1
      Else
        If Me.ItemModel IsNot Nothing Then
          ' The stored Byte is returned unchanged, so counts from 0 to 255 come through as they
          ' are.
          Return Me.ItemModel.MaxNumberOfMonthlyInstallments
        Else
          ' Nothing as a Byte is 0 when there is no model.
          Return Nothing
        End If
      End If
    End Get

    Set(value As Byte)
      If Me.ItemModel IsNot Nothing Then
        Dim OldValue As Byte = Me.ItemModel.MaxNumberOfMonthlyInstallments
        ' Byte bounds the count to 0 through 255. This setter adds no narrower limit.
        If ChangePropertyValue(Me.ItemModel.MaxNumberOfMonthlyInstallments, value, "MaxNumberOfMonthlyInstallments") Then
          RaisePropertyChanged("MaxNumberOfMonthlyInstallments")
        End If
        Me.ItemModel.MarkAsModified()

        If Me.Attached Then
          CType(Me.ParentCollection, ListBaseViewModelCollection(Of GroupMember_FeeCalculationViewModel)).Modified = True
        End If
        Me.Modified = True
        ' PropertyModified receives the previous Byte, for example 12 when the count drops to 10.
        PropertyModified("MaxNumberOfMonthlyInstallments", OldValue, True)
      End If
    End Set
  End Property
  #End Region

  #Region "Public Property - MaxNumberOfMonthlyInstallments_Label"
  Public ReadOnly Property MaxNumberOfMonthlyInstallments_Label() As String
    Get
      Dim S As String = ""
      If UserGetLabelDsc("MaxNumberOfMonthlyInstallments", S) = False Then
        ' Without a user label or a translation, "Max Number Of Monthly Installments" is returned.
        S = XperiosLanguage.GetLanguageString("MaxNumberOfMonthlyInstallments", "Max Number Of Monthly Installments")
      End If
      Return S
    End Get
  End Property
  #End Region

  #Region "Public Property - MaxNumberOfMonthlyInstallments_Visible"
  Public ReadOnly Property MaxNumberOfMonthlyInstallments_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("MaxNumberOfMonthlyInstallments")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' A value of 0 is still shown in Browse mode.
          Select Case Me.ViewMode
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select



    End Get
  End Property
  #End Region

  #Region "Public Property - MaxNumberOfMonthlyInstallments_ToolTip"
  Public ReadOnly Property MaxNumberOfMonthlyInstallments_ToolTip() As String
    Get
      Dim S As String = UserDefinedToolTip("MaxNumberOfMonthlyInstallments")
      If S = "" Then
        S = XperiosLanguage.GetLanguageString("MaxNumberOfMonthlyInstallments_ToolTip", "Enter Max Number Of Monthly Installments")
      End If
      Return S
    End Get
  End Property
  #End Region

  #Region "Public Property - MonthlyAdvancePaymentDays"
  <Tortenix.Xperios.Core.VSEditor("tblConfiguration", "MonthlyAdvancePaymentDays")>
  Public Property MonthlyAdvancePaymentDays() As Byte
    Get
      If Bootstrapper.IsDesignMode Then
        Return 1
      Else
        If Me.ItemModel IsNot Nothing Then
          ' The model's Byte is returned directly, 0 included.
          Return Me.ItemModel.MonthlyAdvancePaymentDays
        Else
          ' Nothing as a Byte is 0 when there is no model.
          Return Nothing
        End If
      End If
    End Get

    Set(value As Byte)
      If Me.ItemModel IsNot Nothing Then
        Dim OldValue As Byte = Me.ItemModel.MonthlyAdvancePaymentDays
        ' Setting 7 over a stored 7 raises nothing but still marks the row as modified below.
        If ChangePropertyValue(Me.ItemModel.MonthlyAdvancePaymentDays, value, "MonthlyAdvancePaymentDays") Then
          RaisePropertyChanged("MonthlyAdvancePaymentDays")
        End If
        Me.ItemModel.MarkAsModified()

        If Me.Attached Then
          CType(Me.ParentCollection, ListBaseViewModelCollection(Of GroupMember_FeeCalculationViewModel)).Modified = True
        End If
        Me.Modified = True
        PropertyModified("MonthlyAdvancePaymentDays", OldValue, True)
      End If
    End Set
  End Property
  #End Region

  #Region "Public Property - MonthlyAdvancePaymentDays_Label"
  Public ReadOnly Property MonthlyAdvancePaymentDays_Label() As String
    Get
      Dim S As String = ""
      If UserGetLabelDsc("MonthlyAdvancePaymentDays", S) = False Then
        ' Without a user label or a translation, "Monthly Advance Payment Days" is returned.
        S = XperiosLanguage.GetLanguageString("MonthlyAdvancePaymentDays", "Monthly Advance Payment Days")
      End If
      Return S
    End Get
  End Property
  #End Region

  #Region "Public Property - MonthlyAdvancePaymentDays_Visible"
  Public ReadOnly Property MonthlyAdvancePaymentDays_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("MonthlyAdvancePaymentDays")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' A value of 0 days still shows in every view mode.
          Select Case Me.ViewMode
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select



    End Get
  End Property
  #End Region

  #Region "Public Property - MonthlyAdvancePaymentDays_ToolTip"
  Public ReadOnly Property MonthlyAdvancePaymentDays_ToolTip() As String
    Get
      Dim S As String = UserDefinedToolTip("MonthlyAdvancePaymentDays")
      If S = "" Then
        S = XperiosLanguage.GetLanguageString("MonthlyAdvancePaymentDays_ToolTip", "Enter Monthly Advance Payment Days")
      End If
      Return S
    End Get
  End Property
  #End Region

  #Region "Public Property - OfferInstallments"
  <Tortenix.Xperios.Core.VSEditor("", "OfferInstallments")>
  Public Property OfferInstallments() As Integer
    Get
      If Bootstrapper.IsDesignMode Then
        Return 1
      Else
        If Me.ItemModel IsNot Nothing Then
          ' The stored Integer is returned as is. OfferInstallments_Visible hides it in Browse
          ' mode only when it is exactly 0.
          Return Me.ItemModel.OfferInstallments
        Else
          ' Nothing as an Integer is 0 when there is no model, which hides the field in Browse
          ' mode.
          Return Nothing
        End If
      End If
    End Get

    Set(value As Integer)
      If Me.ItemModel IsNot Nothing Then
        Dim OldValue As Integer = Me.ItemModel.OfferInstallments
        ' For a change from 0 to 1, OfferInstallments is raised and 0 is logged.
        If ChangePropertyValue(Me.ItemModel.OfferInstallments, value, "OfferInstallments") Then
          ' OfferInstallments_Visible is not raised here, although its Browse result depends on
          ' this value.
          RaisePropertyChanged("OfferInstallments")
        End If
        Me.ItemModel.MarkAsModified()

        If Me.Attached Then
          CType(Me.ParentCollection, ListBaseViewModelCollection(Of GroupMember_FeeCalculationViewModel)).Modified = True
        End If
        Me.Modified = True
        PropertyModified("OfferInstallments", OldValue, True)
      End If
    End Set
  End Property
  #End Region

  #Region "Public Property - OfferInstallments_Label"
  Public ReadOnly Property OfferInstallments_Label() As String
    Get
      Dim S As String = ""
      If UserGetLabelDsc("OfferInstallments", S) = False Then
        S = XperiosLanguage.GetLanguageString("OfferInstallments", "Offer Installments")
      End If
      Return S
    End Get
  End Property
  #End Region

  #Region "Public Property - OfferInstallments_Visible"
  Public ReadOnly Property OfferInstallments_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("OfferInstallments")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case TortenixCoreEnums.CheckViewModeEnum.Browse
              ' Trace in Browse mode: 1 returns True and 0 returns False. Any other non-zero
              ' value, negative included, shows.
              If Me.OfferInstallments = 0 Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select



    End Get
  End Property
  #End Region

  #Region "Public Property - OfferInstallments_ToolTip"
  Public ReadOnly Property OfferInstallments_ToolTip() As String
    Get
      Dim S As String = UserDefinedToolTip("OfferInstallments")
      If S = "" Then
        S = XperiosLanguage.GetLanguageString("OfferInstallments_ToolTip", "Enter Offer Installments")
      End If
      Return S
    End Get
  End Property
  #End Region

  #Region "Public Property - OfferTermBreakStart"
  <Tortenix.Xperios.Core.VSEditor("tblActivityRate", "OfferTermBreakStart")>
  Public Property OfferTermBreakStart() As Boolean
    Get
      If Bootstrapper.IsDesignMode Then
        Return False
      Else
        If Me.ItemModel IsNot Nothing Then
          ' The model's Boolean is returned directly.
          Return Me.ItemModel.OfferTermBreakStart
        Else
          ' Nothing as a Boolean is False when there is no model.
          Return Nothing
        End If
      End If
    End Get

    Set(value As Boolean)
      If Me.ItemModel IsNot Nothing Then
        Dim OldValue As Boolean = Me.ItemModel.OfferTermBreakStart
        ' Ticking from False to True raises OfferTermBreakStart and logs False as the old value.
        If ChangePropertyValue(Me.ItemModel.OfferTermBreakStart, value, "OfferTermBreakStart") Then
          RaisePropertyChanged("OfferTermBreakStart")
        End If
        Me.ItemModel.MarkAsModified()

        If Me.Attached Then
          CType(Me.ParentCollection, ListBaseViewModelCollection(Of GroupMember_FeeCalculationViewModel)).Modified = True
        End If
        Me.Modified = True
        PropertyModified("OfferTermBreakStart", OldValue, True)
      End If
    End Set
  End Property
  #End Region

  #Region "Public Property - OfferTermBreakStart_Label"
  Public ReadOnly Property OfferTermBreakStart_Label() As String
    Get
      Dim S As String = ""
      If UserGetLabelDsc("OfferTermBreakStart", S) = False Then
        ' Without a user label or a translation, "Offer Term Break Start" is returned.
        S = XperiosLanguage.GetLanguageString("OfferTermBreakStart", "Offer Term Break Start")
      End If
      Return S
    End Get
  End Property
  #End Region

  #Region "Public Property - OfferTermBreakStart_Visible"
  Public ReadOnly Property OfferTermBreakStart_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("OfferTermBreakStart")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' False is not treated as empty. The flag shows in every view mode.
          Select Case Me.ViewMode
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select



    End Get
  End Property
  #End Region

  #Region "Public Property - OfferTermBreakStart_ToolTip"
  Public ReadOnly Property OfferTermBreakStart_ToolTip() As String
    Get
      Dim S As String = UserDefinedToolTip("OfferTermBreakStart")
      If S = "" Then
        S = XperiosLanguage.GetLanguageString("OfferTermBreakStart_ToolTip", "Enter Offer Term Break Start")
      End If
      Return S
    End Get
  End Property
  #End Region

  #Region "Public Property - OutstandingDebt"
  ''' <summary>
  ''' {0:c} with the current culture. A debt of 0 gives "£0.00" under en-GB, although the field
  ''' itself is hidden in Browse mode.
  ''' </summary>
  Public ReadOnly Property OutstandingDebt_Formatted() As String
    Get
      Dim S As String = ""
      If UserGetFormattedValue("OutstandingDebt", S) = False Then
        ' Under en-US a debt of 1234.5 gives "$1,234.50". The non-nullable Decimal never produces
        ' an empty string here.
        S = String.Format("{0:c}", Me.OutstandingDebt)
      End If
      Return S
    End Get
  End Property

  <Tortenix.Xperios.Core.VSEditor("", "OutstandingDebt")>
  Public Property OutstandingDebt() As Decimal
    Get
      If Bootstrapper.IsDesignMode Then
        ' The sample 1 is non-zero, so OutstandingDebt_Visible keeps it shown in a designer
        ' preview.
        Return New Decimal(1)
      Else
        If Me.ItemModel IsNot Nothing Then
          ' The stored Decimal is returned unchanged, with its sign, so a negative debt also reads
          ' through and is shown in Browse mode.
          Return Me.ItemModel.OutstandingDebt
        Else
          ' Nothing as a Decimal is 0. With no model the debt reads 0 and is hidden in Browse
          ' mode.
          Return Nothing
        End If
      End If
    End Get

    Set(value As Decimal)
      If Me.ItemModel IsNot Nothing Then
        Dim OldValue As Decimal = Me.ItemModel.OutstandingDebt
        ' For a change from 0 to 150, both names below are raised and 0 is logged as the old
        ' value.
        If ChangePropertyValue(Me.ItemModel.OutstandingDebt, value, "OutstandingDebt") Then
          RaisePropertyChanged("OutstandingDebt")
          ' OutstandingDebt_Visible is not raised with the value, although a debt of 0 hides the
          ' field in Browse mode.
          RaisePropertyChanged("OutstandingDebt_Formatted")
        End If
        Me.ItemModel.MarkAsModified()

        If Me.Attached Then
          CType(Me.ParentCollection, ListBaseViewModelCollection(Of GroupMember_FeeCalculationViewModel)).Modified = True
        End If
        Me.Modified = True
        PropertyModified("OutstandingDebt", OldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property OutstandingDebt_Label() As String
    Get
      Dim S As String = ""
      If UserGetLabelDsc("OutstandingDebt", S) = False Then
        ' Without a user label or a translation, "Outstanding Debt" is returned.
        S = XperiosLanguage.GetLanguageString("OutstandingDebt", "Outstanding Debt")
      End If
      Return S
    End Get
  End Property

  Public ReadOnly Property OutstandingDebt_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("OutstandingDebt")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case TortenixCoreEnums.CheckViewModeEnum.Browse
              ' OutstandingDebt is not nullable, so 0 is its only empty state in Browse mode.
              If Me.OutstandingDebt = 0 Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select



    End Get
  End Property

  Public ReadOnly Property OutstandingDebt_ToolTip() As String
    Get
      Dim S As String = UserDefinedToolTip("OutstandingDebt")
      If S = "" Then
        S = XperiosLanguage.GetLanguageString("OutstandingDebt_ToolTip", "Enter Outstanding Debt")
      End If
      Return S
    End Get
  End Property
  #End Region

  #Region "Public Property - RemissionType"
  ''' <summary>
  ''' MaxLength:=1 exists only on the attribute. The setter does not check length.
  ''' </summary>
  <Tortenix.Xperios.Core.VSEditor("tblRemission", "RemissionType", MaxLength:=1)>
  Public Property RemissionType() As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(RemissionType Value)"
      Else
        If Me.ItemModel IsNot Nothing Then
          ' A Nothing type from the model is returned as is, and RemissionType_Visible treats it
          ' like "".
          Return Me.ItemModel.RemissionType
        Else
          Return Nothing
        End If
      End If
    End Get

    Set(value As String)
      ' A Nothing type is ignored. Use "" to empty it.
      If value IsNot Nothing AndAlso Me.ItemModel IsNot Nothing Then
        ' OldValue may be Nothing and is logged unchanged.
        Dim OldValue As String = Me.ItemModel.RemissionType
        ' A change from "" to "F" raises both names below, and in Browse mode the field turns
        ' visible.
        If ChangePropertyValue(Me.ItemModel.RemissionType, value, "RemissionType") Then
          RaisePropertyChanged("RemissionType")
          ' Browse mode hides an empty type, so its visibility follows the value.
          RaisePropertyChanged("RemissionType_Visible")
        End If
        Me.ItemModel.MarkAsModified()

        If Me.Attached Then
          CType(Me.ParentCollection, ListBaseViewModelCollection(Of GroupMember_FeeCalculationViewModel)).Modified = True
        End If
        Me.Modified = True
        PropertyModified("RemissionType", OldValue, True)
      End If
    End Set
  End Property
  #End Region

  #Region "Public Property - RemissionType_Label"
  Public ReadOnly Property RemissionType_Label() As String
    Get
      Dim S As String = ""
      If UserGetLabelDsc("RemissionType", S) = False Then
        ' Without a user label or a translation, "Remission Type" is returned.
        S = XperiosLanguage.GetLanguageString("RemissionType", "Remission Type")
      End If
      Return S
    End Get
  End Property
  #End Region

  #Region "Public Property - RemissionType_Visible"
  Public ReadOnly Property RemissionType_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("RemissionType")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case TortenixCoreEnums.CheckViewModeEnum.Browse
              ' Nothing and "" both hide the type in Browse mode.
              If Me.RemissionType = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select



    End Get
  End Property
  #End Region

  #Region "Public Property - RemissionType_ToolTip"
  Public ReadOnly Property RemissionType_ToolTip() As String
    Get
      Dim S As String = UserDefinedToolTip("RemissionType")
      If S = "" Then
        S = XperiosLanguage.GetLanguageString("RemissionType_ToolTip", "Enter Remission Type")
      End If
      Return S
    End Get
  End Property
  #End Region

  #Region "Public Property - RemissionValue"
  ''' <summary>
  ''' General formatting. A null remission value gives an empty string.
  ''' </summary>
  Public ReadOnly Property RemissionValue_Formatted() As String
    Get
      Dim S As String = ""
      If UserGetFormattedValue("RemissionValue", S) = False Then
        ' A null remission is boxed as a null argument and formats as "". A value of 10 gives "10"
        ' with no symbol added.
        S = String.Format("{0}", Me.RemissionValue)
      End If
      Return S
    End Get
  End Property

  <Tortenix.Xperios.Core.VSEditor("tblRemission", "RemissionValue")>
  Public Property RemissionValue() As Single?
    Get
      If Bootstrapper.IsDesignMode Then
        ' 1.0F is the design-time sample and formats as "1".
        Return 1.0F
      Else
        If Me.ItemModel IsNot Nothing Then
          ' A null model value is passed on as null, not as 0.
          If Me.ItemModel.RemissionValue.HasValue Then
            Return Me.ItemModel.RemissionValue
          Else
            Return Nothing
          End If
        Else
          Return Nothing
        End If
      End If
    End Get

    Set(value As Single?)
      If Me.ItemModel IsNot Nothing Then
        ' OldValue is a Single? and is Nothing when no remission was held before.
        Dim OldValue As Single? = Me.ItemModel.RemissionValue
        ' Nothing is accepted and clears the value. Both texts and the visibility are then
        ' re-announced.
        If ChangePropertyValue(Me.ItemModel.RemissionValue, value, "RemissionValue") Then
          RaisePropertyChanged("RemissionValue")
          RaisePropertyChanged("RemissionValue_Formatted")
          ' Visibility can flip at 0 in Browse mode, so it is re-announced with the value.
          RaisePropertyChanged("RemissionValue_Visible")
        End If
        Me.ItemModel.MarkAsModified()

        If Me.Attached Then
          CType(Me.ParentCollection, ListBaseViewModelCollection(Of GroupMember_FeeCalculationViewModel)).Modified = True
        End If
        Me.Modified = True
        PropertyModified("RemissionValue", OldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property RemissionValue_Label() As String
    Get
      Dim S As String = ""
      If UserGetLabelDsc("RemissionValue", S) = False Then
        S = XperiosLanguage.GetLanguageString("RemissionValue", "Remission Value")
      End If
      Return S
    End Get
  End Property

  ''' <summary>
  ''' RemissionValue_IsChecked follows RemissionValue.HasValue through the getter and stores nothing
  ''' itself.
  ''' </summary>
  Public Property RemissionValue_IsChecked() As Boolean
    Get
      ' Null is unchecked. A value of 0 still counts as checked.
      Return Me.RemissionValue.HasValue
    End Get
    Set(value As Boolean)
      ' The HasValue state before the call is logged under "RemissionValue_IsChecked".
      Dim OldValue = Me.RemissionValue.HasValue
      RaisePropertyChanged("RemissionValue_IsChecked")
      RaisePropertyChanged("RemissionValue_Visible")
      PropertyModified("RemissionValue_IsChecked", OldValue, True)
    End Set
  End Property

  Public ReadOnly Property RemissionValue_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("RemissionValue")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case TortenixCoreEnums.CheckViewModeEnum.Browse
              ' A null RemissionValue makes this comparison Nothing, so the field is shown in
              ' Browse mode. Only a stored 0 hides it.
              If Me.RemissionValue = 0 Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select



    End Get
  End Property

  Public ReadOnly Property RemissionValue_ToolTip() As String
    Get
      Dim S As String = UserDefinedToolTip("RemissionValue")
      If S = "" Then
        S = XperiosLanguage.GetLanguageString("RemissionValue_ToolTip", "Enter Remission Value")
      End If
      Return S
    End Get
  End Property
  #End Region

  #Region "Public Property - SiblingDiscount"
  ''' <summary>
  ''' General formatting with the current culture. A discount of 12.5 gives "12.5" under en-GB.
  ''' </summary>
  Public ReadOnly Property SiblingDiscount_Formatted() As String
    Get
      Dim S As String = ""
      If UserGetFormattedValue("SiblingDiscount", S) = False Then
        ' The Single formats through its general form, so 0 gives "0" and 12.5 gives "12.5".
        S = String.Format("{0}", Me.SiblingDiscount)
      End If
      Return S
    End Get
  End Property

  <Tortenix.Xperios.Core.VSEditor("tblConfiguration", "SiblingDiscount")>
  Public Property SiblingDiscount() As Single
    Get
      If Bootstrapper.IsDesignMode Then
        Return 1
      Else
        If Me.ItemModel IsNot Nothing Then
          ' The stored Single is returned as is.
          Return Me.ItemModel.SiblingDiscount
        Else
          ' Nothing as a Single is 0 when there is no model, which hides the field in Browse
          ' mode.
          Return Nothing
        End If
      End If
    End Get

    Set(value As Single)
      If Me.ItemModel IsNot Nothing Then
        Dim OldValue As Single = Me.ItemModel.SiblingDiscount
        ' For a change from 5 to 0, both names below are raised, and in Browse mode the field then
        ' hides.
        If ChangePropertyValue(Me.ItemModel.SiblingDiscount, value, "SiblingDiscount") Then
          RaisePropertyChanged("SiblingDiscount")
          ' SiblingDiscount_Visible is not raised with the value.
          RaisePropertyChanged("SiblingDiscount_Formatted")
        End If
        Me.ItemModel.MarkAsModified()

        If Me.Attached Then
          CType(Me.ParentCollection, ListBaseViewModelCollection(Of GroupMember_FeeCalculationViewModel)).Modified = True
        End If
        Me.Modified = True
        PropertyModified("SiblingDiscount", OldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property SiblingDiscount_Label() As String
    Get
      Dim S As String = ""
      If UserGetLabelDsc("SiblingDiscount", S) = False Then
        ' Without a user label or a translation, "Sibling Discount" is returned.
        S = XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
      End If
      Return S
    End Get
  End Property

  Public ReadOnly Property SiblingDiscount_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("SiblingDiscount")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case TortenixCoreEnums.CheckViewModeEnum.Browse
              ' In Browse mode a sibling discount of 0 hides the field.
              If Me.SiblingDiscount = 0 Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select



    End Get
  End Property

  Public ReadOnly Property SiblingDiscount_ToolTip() As String
    Get
      Dim S As String = UserDefinedToolTip("SiblingDiscount")
      If S = "" Then
        S = XperiosLanguage.GetLanguageString("SiblingDiscount_ToolTip", "Enter Sibling Discount")
      End If
      Return S
    End Get
  End Property
  #End Region

  #Region "Public Property - SiblingDiscountType"
  ''' <summary>
  ''' MaxLength:=1 is metadata only. A longer string reaches ChangePropertyValue unchanged.
  ''' </summary>
  <Tortenix.Xperios.Core.VSEditor("tblConfiguration", "SiblingDiscountType", MaxLength:=1)>
  Public Property SiblingDiscountType() As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(SiblingDiscountType Value)"
      Else
        If Me.ItemModel IsNot Nothing Then
          ' The model's string is returned, Nothing included. SiblingDiscountType_Visible hides
          ' Nothing and "" alike in Browse mode.
          Return Me.ItemModel.SiblingDiscountType
        Else
          Return Nothing
        End If
      End If
    End Get

    Set(value As String)
      ' A Nothing type is ignored. Use "" to empty it.
      If value IsNot Nothing AndAlso Me.ItemModel IsNot Nothing Then
        Dim OldValue As String = Me.ItemModel.SiblingDiscountType
        ' OldValue may be Nothing, and it is logged as such.
        If ChangePropertyValue(Me.ItemModel.SiblingDiscountType, value, "SiblingDiscountType") Then
          ' Only the value is raised. SiblingDiscountType_Visible is not announced here, unlike in
          ' the DiscountCodeType, RemissionType and SubsidyType setters.
          RaisePropertyChanged("SiblingDiscountType")
        End If
        Me.ItemModel.MarkAsModified()

        If Me.Attached Then
          CType(Me.ParentCollection, ListBaseViewModelCollection(Of GroupMember_FeeCalculationViewModel)).Modified = True
        End If
        Me.Modified = True
        PropertyModified("SiblingDiscountType", OldValue, True)
      End If
    End Set
  End Property
  #End Region

  #Region "Public Property - SiblingDiscountType_Label"
  Public ReadOnly Property SiblingDiscountType_Label() As String
    Get
      Dim S As String = ""
      If UserGetLabelDsc("SiblingDiscountType", S) = False Then
        ' Without a user label or a translation, "Sibling Discount Type" is returned.
        S = XperiosLanguage.GetLanguageString("SiblingDiscountType", "Sibling Discount Type")
      End If
      Return S
    End Get
  End Property
  #End Region

  #Region "Public Property - SiblingDiscountType_Visible"
  Public ReadOnly Property SiblingDiscountType_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("SiblingDiscountType")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case TortenixCoreEnums.CheckViewModeEnum.Browse
              ' Nothing and "" both hide the type in Browse mode.
              If Me.SiblingDiscountType = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select



    End Get
  End Property
  #End Region

  #Region "Public Property - SiblingDiscountType_ToolTip"
  Public ReadOnly Property SiblingDiscountType_ToolTip() As String
    Get
      Dim S As String = UserDefinedToolTip("SiblingDiscountType")
      If S = "" Then
        S = XperiosLanguage.GetLanguageString("SiblingDiscountType_ToolTip", "Enter Sibling Discount Type")
      End If
      Return S
    End Get
  End Property
  #End Region

  #Region "Public Property - StartAcademicYearMonth"
  <Tortenix.Xperios.Core.VSEditor("tblConfiguration", "StartAcademicYearMonth")>
  Public Property StartAcademicYearMonth() As Integer
    Get
      If Bootstrapper.IsDesignMode Then
        Return 1
      Else
        If Me.ItemModel IsNot Nothing Then
          ' The stored Integer is returned unchanged. No month range is applied in this class.
          Return Me.ItemModel.StartAcademicYearMonth
        Else
          ' Nothing as an Integer is 0 when there is no model.
          Return Nothing
        End If
      End If
    End Get

    Set(value As Integer)
      If Me.ItemModel IsNot Nothing Then
        Dim OldValue As Integer = Me.ItemModel.StartAcademicYearMonth
        ' For a change from 9 to 8, StartAcademicYearMonth is raised and 9 is logged.
        If ChangePropertyValue(Me.ItemModel.StartAcademicYearMonth, value, "StartAcademicYearMonth") Then
          ' StartAcademicYearMonth_Visible is not raised, although a month of 0 hides the field in
          ' Browse mode.
          RaisePropertyChanged("StartAcademicYearMonth")
        End If
        Me.ItemModel.MarkAsModified()

        If Me.Attached Then
          CType(Me.ParentCollection, ListBaseViewModelCollection(Of GroupMember_FeeCalculationViewModel)).Modified = True
        End If
        Me.Modified = True
        PropertyModified("StartAcademicYearMonth", OldValue, True)
      End If
    End Set
  End Property
  #End Region

  #Region "Public Property - StartAcademicYearMonth_Label"
  Public ReadOnly Property StartAcademicYearMonth_Label() As String
    Get
      Dim S As String = ""
      If UserGetLabelDsc("StartAcademicYearMonth", S) = False Then
        ' Without a user label or a translation, "Start Academic Year Month" is returned.
        S = XperiosLanguage.GetLanguageString("StartAcademicYearMonth", "Start Academic Year Month")
      End If
      Return S
    End Get
  End Property
  #End Region

  #Region "Public Property - StartAcademicYearMonth_Visible"
  Public ReadOnly Property StartAcademicYearMonth_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("StartAcademicYearMonth")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case TortenixCoreEnums.CheckViewModeEnum.Browse
              ' In Browse mode a month of 0 hides the field.
              If Me.StartAcademicYearMonth = 0 Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select



    End Get
  End Property
  #End Region

  #Region "Public Property - StartAcademicYearMonth_ToolTip"
  Public ReadOnly Property StartAcademicYearMonth_ToolTip() As String
    Get
      Dim S As String = UserDefinedToolTip("StartAcademicYearMonth")
      If S = "" Then
        S = XperiosLanguage.GetLanguageString("StartAcademicYearMonth_ToolTip", "Enter Start Academic Year Month")
      End If
      Return S
    End Get
  End Property
  #End Region

  #Region "Public Property - SubsidyType"
  ''' <summary>
  ''' MaxLength:=1 exists only on the attribute and is not enforced in the setter.
  ''' </summary>
  <Tortenix.Xperios.Core.VSEditor("tblSubsidy", "SubsidyType", MaxLength:=1)>
  Public Property SubsidyType() As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(SubsidyType Value)"
      Else
        If Me.ItemModel IsNot Nothing Then
          ' A Nothing type is returned as is, and SubsidyType_Visible treats it like "".
          Return Me.ItemModel.SubsidyType
        Else
          Return Nothing
        End If
      End If
    End Get

    Set(value As String)
      ' A Nothing type is ignored. Use "" to empty it.
      If value IsNot Nothing AndAlso Me.ItemModel IsNot Nothing Then
        ' OldValue may be Nothing and is logged unchanged.
        Dim OldValue As String = Me.ItemModel.SubsidyType
        ' A change from "P" to "" raises both names below, and in Browse mode the field then
        ' hides.
        If ChangePropertyValue(Me.ItemModel.SubsidyType, value, "SubsidyType") Then
          RaisePropertyChanged("SubsidyType")
          ' Browse mode hides an empty type, so its visibility follows the value.
          RaisePropertyChanged("SubsidyType_Visible")
        End If
        Me.ItemModel.MarkAsModified()

        If Me.Attached Then
          CType(Me.ParentCollection, ListBaseViewModelCollection(Of GroupMember_FeeCalculationViewModel)).Modified = True
        End If
        Me.Modified = True
        PropertyModified("SubsidyType", OldValue, True)
      End If
    End Set
  End Property
  #End Region

  #Region "Public Property - SubsidyType_Label"
  Public ReadOnly Property SubsidyType_Label() As String
    Get
      Dim S As String = ""
      If UserGetLabelDsc("SubsidyType", S) = False Then
        ' Without a user label or a translation, "Subsidy Type" is returned.
        S = XperiosLanguage.GetLanguageString("SubsidyType", "Subsidy Type")
      End If
      Return S
    End Get
  End Property
  #End Region

  #Region "Public Property - SubsidyType_Visible"
  Public ReadOnly Property SubsidyType_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("SubsidyType")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case TortenixCoreEnums.CheckViewModeEnum.Browse
              ' Nothing and "" both hide the type in Browse mode.
              If Me.SubsidyType = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select



    End Get
  End Property
  #End Region

  #Region "Public Property - SubsidyType_ToolTip"
  Public ReadOnly Property SubsidyType_ToolTip() As String
    Get
      Dim S As String = UserDefinedToolTip("SubsidyType")
      If S = "" Then
        S = XperiosLanguage.GetLanguageString("SubsidyType_ToolTip", "Enter Subsidy Type")
      End If
      Return S
    End Get
  End Property
  #End Region

  #Region "Public Property - SubsidyValue"
  ''' <summary>
  ''' General formatting. A null subsidy gives an empty string.
  ''' </summary>
  Public ReadOnly Property SubsidyValue_Formatted() As String
    Get
      Dim S As String = ""
      If UserGetFormattedValue("SubsidyValue", S) = False Then
        ' A null subsidy formats as "". A value of 25 gives "25" with no symbol or fixed decimals.
        S = String.Format("{0}", Me.SubsidyValue)
      End If
      Return S
    End Get
  End Property

  <Tortenix.Xperios.Core.VSEditor("tblSubsidy", "SubsidyValue")>
  Public Property SubsidyValue() As Single?
    Get
      If Bootstrapper.IsDesignMode Then
        ' 1.0F is the design-time sample and formats as "1".
        Return 1.0F
      Else
        If Me.ItemModel IsNot Nothing Then
          ' A null model value is passed on as null, not as 0.
          If Me.ItemModel.SubsidyValue.HasValue Then
            Return Me.ItemModel.SubsidyValue
          Else
            Return Nothing
          End If
        Else
          Return Nothing
        End If
      End If
    End Get

    Set(value As Single?)
      If Me.ItemModel IsNot Nothing Then
        ' OldValue is a Single? and is Nothing when no subsidy was held before.
        Dim OldValue As Single? = Me.ItemModel.SubsidyValue
        ' Nothing is accepted and clears the subsidy. All three names below are then raised.
        If ChangePropertyValue(Me.ItemModel.SubsidyValue, value, "SubsidyValue") Then
          RaisePropertyChanged("SubsidyValue")
          RaisePropertyChanged("SubsidyValue_Formatted")
          ' Visibility can flip at 0 in Browse mode, so it is re-announced with the value.
          RaisePropertyChanged("SubsidyValue_Visible")
        End If
        Me.ItemModel.MarkAsModified()

        If Me.Attached Then
          CType(Me.ParentCollection, ListBaseViewModelCollection(Of GroupMember_FeeCalculationViewModel)).Modified = True
        End If
        Me.Modified = True
        PropertyModified("SubsidyValue", OldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property SubsidyValue_Label() As String
    Get
      Dim S As String = ""
      If UserGetLabelDsc("SubsidyValue", S) = False Then
        S = XperiosLanguage.GetLanguageString("SubsidyValue", "Subsidy Value")
      End If
      Return S
    End Get
  End Property

  ''' <summary>
  ''' SubsidyValue_IsChecked keeps no field and follows SubsidyValue.HasValue on each read.
  ''' </summary>
  Public Property SubsidyValue_IsChecked() As Boolean
    Get
      ' Null is unchecked. A value of 0 still counts as checked.
      Return Me.SubsidyValue.HasValue
    End Get
    Set(value As Boolean)
      ' The HasValue state before the call is logged under "SubsidyValue_IsChecked".
      Dim OldValue = Me.SubsidyValue.HasValue
      RaisePropertyChanged("SubsidyValue_IsChecked")
      RaisePropertyChanged("SubsidyValue_Visible")
      PropertyModified("SubsidyValue_IsChecked", OldValue, True)
    End Set
  End Property

  Public ReadOnly Property SubsidyValue_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("SubsidyValue")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case TortenixCoreEnums.CheckViewModeEnum.Browse
              ' A null SubsidyValue compares as Nothing here, so it is shown in Browse mode.
              ' Only a stored 0 hides it.
              If Me.SubsidyValue = 0 Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select



    End Get
  End Property

  Public ReadOnly Property SubsidyValue_ToolTip() As String
    Get
      Dim S As String = UserDefinedToolTip("SubsidyValue")
      If S = "" Then
        S = XperiosLanguage.GetLanguageString("SubsidyValue_ToolTip", "Enter Subsidy Value")
      End If
      Return S
    End Get
  End Property
  #End Region

  #Region "Public Property - TermlyAdvancePaymentDays"
  <Tortenix.Xperios.Core.VSEditor("tblConfiguration", "TermlyAdvancePaymentDays")>
  Public Property TermlyAdvancePaymentDays() As Byte
    Get
      If Bootstrapper.IsDesignMode Then
        Return 1
      Else
        If Me.ItemModel IsNot Nothing Then
          ' The model's Byte is returned directly, 0 included.
          Return Me.ItemModel.TermlyAdvancePaymentDays
        Else
          ' Nothing as a Byte is 0 when there is no model.
          Return Nothing
        End If
      End If
    End Get

    Set(value As Byte)
      If Me.ItemModel IsNot Nothing Then
        Dim OldValue As Byte = Me.ItemModel.TermlyAdvancePaymentDays
        ' Byte limits the days to 0 through 255. Setting 14 over 14 raises nothing but still marks
        ' the row below.
        If ChangePropertyValue(Me.ItemModel.TermlyAdvancePaymentDays, value, "TermlyAdvancePaymentDays") Then
          RaisePropertyChanged("TermlyAdvancePaymentDays")
        End If
        Me.ItemModel.MarkAsModified()

        If Me.Attached Then
          CType(Me.ParentCollection, ListBaseViewModelCollection(Of GroupMember_FeeCalculationViewModel)).Modified = True
        End If
        Me.Modified = True
        PropertyModified("TermlyAdvancePaymentDays", OldValue, True)
      End If
    End Set
  End Property
  #End Region

  #Region "Public Property - TermlyAdvancePaymentDays_Label"
  Public ReadOnly Property TermlyAdvancePaymentDays_Label() As String
    Get
      Dim S As String = ""
      If UserGetLabelDsc("TermlyAdvancePaymentDays", S) = False Then
        ' Without a user label or a translation, "Termly Advance Payment Days" is returned.
        S = XperiosLanguage.GetLanguageString("TermlyAdvancePaymentDays", "Termly Advance Payment Days")
      End If
      Return S
    End Get
  End Property
  #End Region

  #Region "Public Property - TermlyAdvancePaymentDays_Visible"
  Public ReadOnly Property TermlyAdvancePaymentDays_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("TermlyAdvancePaymentDays")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' A value of 0 days still shows in every view mode.
          Select Case Me.ViewMode
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select



    End Get
  End Property
  #End Region

  #Region "Public Property - TermlyAdvancePaymentDays_ToolTip"
  Public ReadOnly Property TermlyAdvancePaymentDays_ToolTip() As String
    Get
      Dim S As String = UserDefinedToolTip("TermlyAdvancePaymentDays")
      If S = "" Then
        S = XperiosLanguage.GetLanguageString("TermlyAdvancePaymentDays_ToolTip", "Enter Termly Advance Payment Days")
      End If
      Return S
    End Get
  End Property
  #End Region

  #Region "Public Property - UseVAT"
  <Tortenix.Xperios.Core.VSEditor("tblConfiguration", "UseVAT")>
  Public Property UseVAT() As Boolean
    Get
      If Bootstrapper.IsDesignMode Then
        Return False
      Else
        If Me.ItemModel IsNot Nothing Then
          ' The model's Boolean is returned directly.
          Return Me.ItemModel.UseVAT
        Else
          ' Nothing as a Boolean is False when there is no model.
          Return Nothing
        End If
      End If
    End Get

    Set(value As Boolean)
      If Me.ItemModel IsNot Nothing Then
        Dim OldValue As Boolean = Me.ItemModel.UseVAT
        ' Unticking from True to False raises UseVAT and logs True as the old value. The VATRate
        ' field is not touched by this setter.
        If ChangePropertyValue(Me.ItemModel.UseVAT, value, "UseVAT") Then
          RaisePropertyChanged("UseVAT")
        End If
        Me.ItemModel.MarkAsModified()

        If Me.Attached Then
          CType(Me.ParentCollection, ListBaseViewModelCollection(Of GroupMember_FeeCalculationViewModel)).Modified = True
        End If
        Me.Modified = True
        PropertyModified("UseVAT", OldValue, True)
      End If
    End Set
  End Property
  #End Region

  #Region "Public Property - UseVAT_Label"
  Public ReadOnly Property UseVAT_Label() As String
    Get
      Dim S As String = ""
      If UserGetLabelDsc("UseVAT", S) = False Then
        ' Without a user label or a translation, "Use VAT" is returned.
        S = XperiosLanguage.GetLanguageString("UseVAT", "Use VAT")
      End If
      Return S
    End Get
  End Property
  #End Region

  #Region "Public Property - UseVAT_Visible"
  Public ReadOnly Property UseVAT_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("UseVAT")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' False is not treated as empty. UseVAT shows in every view mode.
          Select Case Me.ViewMode
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select



    End Get
  End Property
  #End Region

  #Region "Public Property - UseVAT_ToolTip"
  Public ReadOnly Property UseVAT_ToolTip() As String
    Get
      Dim S As String = UserDefinedToolTip("UseVAT")
      If S = "" Then
        S = XperiosLanguage.GetLanguageString("UseVAT_ToolTip", "Enter Use VAT")
      End If
      Return S
    End Get
  End Property
  #End Region

  #Region "Public Property - VATRate"
  ''' <summary>
  ''' General formatting. A rate of 20 gives "20" and a null rate gives an empty string.
  ''' </summary>
  Public ReadOnly Property VATRate_Formatted() As String
    Get
      Dim S As String = ""
      If UserGetFormattedValue("VATRate", S) = False Then
        ' A null rate formats as "". A rate of 17.5 gives "17.5", with no percent sign added.
        S = String.Format("{0}", Me.VATRate)
      End If
      Return S
    End Get
  End Property

  <Tortenix.Xperios.Core.VSEditor("tblVATCode", "VATRate")>
  Public Property VATRate() As Single?
    Get
      If Bootstrapper.IsDesignMode Then
        ' 1.0F is the design-time sample and formats as "1".
        Return 1.0F
      Else
        If Me.ItemModel IsNot Nothing Then
          ' A null model rate is passed on as null, not as 0.
          If Me.ItemModel.VATRate.HasValue Then
            ' The Single? rate is returned with its value intact. UseVAT is not consulted here.
            Return Me.ItemModel.VATRate
          Else
            Return Nothing
          End If
        Else
          Return Nothing
        End If
      End If
    End Get

    Set(value As Single?)
      If Me.ItemModel IsNot Nothing Then
        ' OldValue is a Single? and is Nothing when no rate was held before.
        Dim OldValue As Single? = Me.ItemModel.VATRate
        ' Nothing is accepted and clears the rate. A change from 20 to Nothing raises all three
        ' names below, and VATRate_Formatted then reads "".
        If ChangePropertyValue(Me.ItemModel.VATRate, value, "VATRate") Then
          RaisePropertyChanged("VATRate")
          RaisePropertyChanged("VATRate_Formatted")
          ' Visibility can flip at 0 in Browse mode, so it is re-announced with the rate.
          RaisePropertyChanged("VATRate_Visible")
        End If
        Me.ItemModel.MarkAsModified()

        If Me.Attached Then
          CType(Me.ParentCollection, ListBaseViewModelCollection(Of GroupMember_FeeCalculationViewModel)).Modified = True
        End If
        Me.Modified = True
        PropertyModified("VATRate", OldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property VATRate_Label() As String
    Get
      Dim S As String = ""
      If UserGetLabelDsc("VATRate", S) = False Then
        ' The key and the English default are both "VATRate", so an untranslated label shows the
        ' name without a space.
        S = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
      End If
      Return S
    End Get
  End Property

  ''' <summary>
  ''' VATRate_IsChecked follows VATRate.HasValue through the getter and stores nothing itself.
  ''' </summary>
  Public Property VATRate_IsChecked() As Boolean
    Get
      ' Checked exactly when a rate is held. A rate of 0 still counts as checked.
      Return Me.VATRate.HasValue
    End Get
    Set(value As Boolean)
      ' The HasValue state before the call is logged under "VATRate_IsChecked".
      Dim OldValue = Me.VATRate.HasValue
      RaisePropertyChanged("VATRate_IsChecked")
      RaisePropertyChanged("VATRate_Visible")
      PropertyModified("VATRate_IsChecked", OldValue, True)
    End Set
  End Property

  Public ReadOnly Property VATRate_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("VATRate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case TortenixCoreEnums.CheckViewModeEnum.Browse
              ' A null VATRate compares as Nothing here, so it is shown in Browse mode. Only a
              ' rate of exactly 0 hides it.
              If Me.VATRate = 0 Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select



    End Get
  End Property

  Public ReadOnly Property VATRate_ToolTip() As String
    Get
      Dim S As String = UserDefinedToolTip("VATRate")
      If S = "" Then
        ' The fallback tooltip is "Enter VATRate", as written.
        S = XperiosLanguage.GetLanguageString("VATRate_ToolTip", "Enter VATRate")
      End If
      Return S
    End Get
  End Property
  #End Region

#End Region

#Region "Public Properties - Multiple Selection"
  ''' <summary>
  ''' The backing field starts as Nothing. The getter below returns Nothing until the property
  ''' setter assigns a collection.
  ''' </summary>
  Private m_GroupMember_FeeCalculation_TermNoViewModelCollection As GroupMember_FeeCalculation_TermNoViewModelCollection
  ''' <summary>
  ''' These child collections are held here, not in ItemModel. Replacing one does not mark the
  ''' model, this view model or the parent as modified.
  ''' </summary>
  Public Property GroupMember_FeeCalculation_TermNoViewModelCollection() As GroupMember_FeeCalculation_TermNoViewModelCollection
    Get
      ' The collection is returned by reference, so edits made inside it are not routed through
      ' ItemModel or the modified marking used by the field setters.
      Return Me.m_GroupMember_FeeCalculation_TermNoViewModelCollection
    End Get
    Set(value As GroupMember_FeeCalculation_TermNoViewModelCollection)
      ' ChangePropertyValue is given "" as the name, and the change is announced on the next
      ' line under the property's own name.
      If ChangePropertyValue(Me.m_GroupMember_FeeCalculation_TermNoViewModelCollection, value, "") Then
        ' The event is raised only when ChangePropertyValue reports a different reference.
        ' Assigning the same collection again is silent and marks nothing.
        RaisePropertyChanged("GroupMember_FeeCalculation_TermNoViewModelCollection")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Like the other child collection fields here, this starts as Nothing and is only set through
  ''' its property.
  ''' </summary>
  Private m_GroupMember_FeeCalculation_SiblingActivityViewModelCollection As GroupMember_FeeCalculation_SiblingActivityViewModelCollection
  Public Property GroupMember_FeeCalculation_SiblingActivityViewModelCollection() As GroupMember_FeeCalculation_SiblingActivityViewModelCollection
    Get
      Return Me.m_GroupMember_FeeCalculation_SiblingActivityViewModelCollection
    End Get
    Set(value As GroupMember_FeeCalculation_SiblingActivityViewModelCollection)
      ' The property name passed is "", so the event is raised explicitly under the collection
      ' property's name.
      If ChangePropertyValue(Me.m_GroupMember_FeeCalculation_SiblingActivityViewModelCollection, value, "") Then
        ' No modified flag is set on the model, this row or the parent when the collection is
        ' replaced.
        RaisePropertyChanged("GroupMember_FeeCalculation_SiblingActivityViewModelCollection")
      End If
    End Set
  End Property

  Private m_GroupMember_FeeCalculation_ActivityNoViewModelCollection As GroupMember_FeeCalculation_ActivityNoViewModelCollection
  Public Property GroupMember_FeeCalculation_ActivityNoViewModelCollection() As GroupMember_FeeCalculation_ActivityNoViewModelCollection
    Get
      Return Me.m_GroupMember_FeeCalculation_ActivityNoViewModelCollection
    End Get
    Set(value As GroupMember_FeeCalculation_ActivityNoViewModelCollection)
      ' The event is raised explicitly because ChangePropertyValue receives no property name.
      If ChangePropertyValue(Me.m_GroupMember_FeeCalculation_ActivityNoViewModelCollection, value, "") Then
        ' Assigning the same collection again raises nothing, because ChangePropertyValue reports
        ' no change.
        RaisePropertyChanged("GroupMember_FeeCalculation_ActivityNoViewModelCollection")
      End If
    End Set
  End Property

  Private m_GroupMember_FeeCalculation_PaymentScheduleViewModelCollection As GroupMember_FeeCalculation_PaymentScheduleViewModelCollection
  Public Property GroupMember_FeeCalculation_PaymentScheduleViewModelCollection() As GroupMember_FeeCalculation_PaymentScheduleViewModelCollection
    Get
      Return Me.m_GroupMember_FeeCalculation_PaymentScheduleViewModelCollection
    End Get
    Set(value As GroupMember_FeeCalculation_PaymentScheduleViewModelCollection)
      ' The event is raised explicitly because ChangePropertyValue receives no property name.
      If ChangePropertyValue(Me.m_GroupMember_FeeCalculation_PaymentScheduleViewModelCollection, value, "") Then
        ' Only this property name is announced. No row or model state changes with the swap.
        RaisePropertyChanged("GroupMember_FeeCalculation_PaymentScheduleViewModelCollection")
      End If
    End Set
  End Property

  Private m_GroupMember_FeeCalculation_ServiceTypeCategoryViewModelCollection As GroupMember_FeeCalculation_ServiceTypeCategoryViewModelCollection
  Public Property GroupMember_FeeCalculation_ServiceTypeCategoryViewModelCollection() As GroupMember_FeeCalculation_ServiceTypeCategoryViewModelCollection
    Get
      Return Me.m_GroupMember_FeeCalculation_ServiceTypeCategoryViewModelCollection
    End Get
    Set(value As GroupMember_FeeCalculation_ServiceTypeCategoryViewModelCollection)
      ' The event is raised explicitly because ChangePropertyValue receives no property name.
      If ChangePropertyValue(Me.m_GroupMember_FeeCalculation_ServiceTypeCategoryViewModelCollection, value, "") Then
        ' As with the other collections, replacing this one is announced but not logged through
        ' PropertyModified.
        RaisePropertyChanged("GroupMember_FeeCalculation_ServiceTypeCategoryViewModelCollection")
      End If
    End Set
  End Property

#End Region

#Region "Standard Methods"

#Region "Public Sub New(ParentCollection As GroupMember_FeeCalculationViewModelCollection, Attach As Boolean)"
  ''' <summary>
  ''' Attach True requires a non-null ParentCollection, because the constructor adds the item to
  ''' ParentCollection.VmList straight away.
  ''' </summary>
  Public Sub New(ParentCollection As GroupMember_FeeCalculationViewModelCollection, Attach As Boolean)
    ' The base constructor runs first, before ParentListCollection, Attached or ItemTypeDsc are
    ' assigned.
    MyBase.New()

    ' In design mode no parent is set and the item is never added to a list. ParentCollection
    ' and RootViewModel are then Nothing.
    If Bootstrapper.IsDesignMode = False Then
      ' The parent is stored in the base as ParentListCollection. The typed ParentCollection
      ' property casts it back on every read.
      Me.ParentListCollection = ParentCollection
      ' Attached is fixed here. Every field setter reads it later to decide whether to flag the
      ' parent list as modified.
      Me.Attached = Attach

      If Attach Then
        ' The item joins the parent's VmList before ItemTypeDsc is set and before
        ' InitialiseViewModel runs. Code reacting to the add sees a view model that is not yet
        ' initialised.
        Me.ParentCollection.VmList.Add(Me)
      End If
    End If
    ' ItemTypeDsc is set before InitialiseViewModel so it is already in place when
    ' initialisation runs.
    Me.ItemTypeDsc = "GroupMember_FeeCalculations"
    ' InitialiseViewModel runs in design mode too, after ItemTypeDsc is set, even though no parent
    ' was assigned in that case.
    Me.InitialiseViewModel()
  End Sub
#End Region

#Region "Public ReadOnly Property RootViewModel() As IUpdateableViewModel"
  ''' <summary>
  ''' The root is not stored on the row. It is fetched from the parent collection on each read, so
  ''' it follows that collection's own RootViewModel.
  ''' </summary>
  Public Overrides ReadOnly Property RootViewModel() As IUpdateableViewModel
    Get
      ' Without a parent collection there is no root. This is always the case in design mode.
      If Me.ParentCollection Is Nothing Then
        Return Nothing
      Else
        ' ParentCollection is cast again here, so a parent of the wrong collection type throws
        ' InvalidCastException instead of returning Nothing.
        Return Me.ParentCollection.RootViewModel
      End If
    End Get
  End Property
#End Region

#End Region

End Class
