' Presents one row of moderator-selected vision assignments as a bindable list item, wrapping a
' typed model and exposing each of its fields with matching label, visibility and tooltip
' properties; nullable fields also get checkbox companions, and dates get formatted text. Getters
' read through ItemModel, which is the base ItemModelBase cast to the concrete model. Field
' setters go through ChangePropertyValue, raise change notifications, flag the model, the item
' and, when attached, the owning collection as modified, and then report the old value through
' PropertyModified. The base-class user hooks for labels, visibility, tooltips, formatting and
' form size are asked first, and built-in defaults apply only when a hook supplies nothing. An
' item must be constructed with its collection and have ItemModel assigned before any setter runs,
' because the setters read the model without checking it and attached items also write to
' ParentCollection.
Imports System.Collections.ObjectModel
Imports System.ComponentModel

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models


Partial Public Class VisionAssignment_Select_VisionAssignmentByModeratorViewModel
  Inherits ListItemBaseViewModel

  ''' <summary>
  ''' Owning collection of this item. The constructor stores it only outside design mode. Field
  ''' setters write its Modified flag whenever ATTACHED is true, so an attached item needs it to be
  ''' non-null. The parent record card and parent container lookups further down also go through it.
  ''' </summary>
  Public Property ParentCollection As VisionAssignment_Select_VisionAssignmentByModeratorViewModelCollection

#Region " Model Properties "

  ''' <summary>
  ''' Typed view of the base ItemModelBase. Shadows hides the base member, so bindings and code on
  ''' this class see the concrete model type rather than the base type.
  ''' </summary>
  Public Shadows Property ItemModel As VisionAssignment_Select_VisionAssignmentByModeratorModel
    Get
      ' DirectCast throws InvalidCastException if the base field holds a model of any other type;
      ' Nothing passes through unchanged as Nothing.
      Return DirectCast(ItemModelBase, VisionAssignment_Select_VisionAssignmentByModeratorModel)
    End Get
    Set(value As VisionAssignment_Select_VisionAssignmentByModeratorModel)
      ' The value is stored in the base field, so base-class code reading ItemModelBase and this
      ' typed getter see the same object.
      ItemModelBase = value
    End Set
  End Property

''' <summary>
''' Key Guid of the assignment row, readable and writable through ItemModel. Its getter and setter
''' set the pattern that the other model-backed fields below repeat.
''' </summary>
<VSEditor("tblVisionAssignment", "VisionAssignment")> Public Property VisionAssignment As Guid
    Get
      ' In design mode a fixed placeholder Guid is returned, so a designer can render the field
      ' without any model behind it.
      If isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If ItemModel IsNot Nothing Then Return ItemModel.VisionAssignment
      ' Guid is a structure, so with no model this returns its default value rather than a null
      ' reference.
      Return Nothing
    End Get
    Set(value As Guid)
      ' The old value is read before ChangePropertyValue runs so that PropertyModified can report
      ' what was replaced. Because this reads ItemModel directly, the setter requires a model to
      ' be assigned already.
      Dim oldValue As Guid = ItemModel.VisionAssignment
      Dim valueChanged As Boolean = False
      valueChanged = ChangePropertyValue(ItemModel.VisionAssignment, value, "VisionAssignment")
      ' A notification is raised only when ChangePropertyValue reports a real change, so bindings
      ' do not refresh when the same value is written again.
      If valueChanged Then
        RaisePropertyChanged("VisionAssignment")
      End If

      ' The model, the item and, if attached, the collection are flagged as modified even when no
      ' change was reported. Writing an identical value still counts as an edit for save tracking.
      ItemModel.MarkAsModified()
      ' Only attached items pass the dirty state up to the collection. A detached item sets its
      ' own Modified flag but leaves the collection untouched.
      If ATTACHED Then ParentCollection.Modified = True
      Modified = True
      ' PropertyModified runs last, after every flag is set, so any handler behind it already sees
      ' the item as modified. It receives the field name and the value captured before the change.
      PropertyModified("VisionAssignment", oldValue)
    End Set
  End Property

  ''' <summary>
  ''' Caption for the field. A user label wins: UserGetLabelDsc fills result through its argument
  ''' and returns True when it supplies one. Otherwise the language table is asked, using the field
  ''' key and an English default.
  ''' </summary>
  Public ReadOnly Property VisionAssignment_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("VisionAssignment", result) Then
        result = Language.GetLanguageString("VisionAssignment", "Vision Assignment")
      End If
      Return result
    End Get
  End Property

  ''' <summary>
  ''' Visibility is resolved in three steps. An explicit Hide or Show from the user hook is final,
  ''' Use_Default hands the decision to the view mode, and any other value hides the field.
  ''' </summary>
  Public ReadOnly Property VisionAssignment_Visible As Boolean
    Get
      Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("VisionAssignment")
      Select Case visibility
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Use_Default
          ' Both view-mode branches return True, so under Use_Default this key field is shown in
          ' every view mode.
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Single
              Return True
            Case Else
              ' All other list like singles
              Return True
          End Select
        ' A visibility value other than Hide, Show or Use_Default hides the field rather than
        ' showing it.
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' A user tooltip replaces the built-in prompt. VB string equality treats Nothing as equal to "",
  ''' so a hook returning either one falls back to the fixed English text.
  ''' </summary>
  Public ReadOnly Property VisionAssignment_ToolTip As String
    Get
      Dim result = Me.UserDefinedToolTip("VisionAssignment")
      If result = "" Then
        result = "Enter VisionAssignment"
      End If
      Return result
    End Get
  End Property

''' <summary>
''' Period Guid of the assignment, handled like VisionAssignment: a design placeholder, a model
''' read, and the standard change-tracking setter.
''' </summary>
<VSEditor("tblVisionAssignment", "VisionPeriod")> Public Property VisionPeriod As Guid
    Get
      If isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If ItemModel IsNot Nothing Then Return ItemModel.VisionPeriod
      Return Nothing
    End Get
    Set(value As Guid)
      ' Captured before the write so that PropertyModified can hand the previous period to its
      ' handlers.
      Dim oldValue As Guid = ItemModel.VisionPeriod
      Dim valueChanged As Boolean = False
      valueChanged = ChangePropertyValue(ItemModel.VisionPeriod, value, "VisionPeriod")
      If valueChanged Then
        RaisePropertyChanged("VisionPeriod")
      End If

      ' Flags are set whether or not the period actually changed, matching the other field
      ' setters.
      ItemModel.MarkAsModified()
      If ATTACHED Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("VisionPeriod", oldValue)
    End Set
  End Property

  ''' <summary>
  ''' Falls back to the caption "Vision Period" when no user label exists; VisionPeriodDsc uses the
  ''' same default text.
  ''' </summary>
  Public ReadOnly Property VisionPeriod_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("VisionPeriod", result) Then
        result = Language.GetLanguageString("VisionPeriod", "Vision Period")
      End If
      Return result
    End Get
  End Property

  ''' <summary>
  ''' Under Use_Default the period Guid is visible in single and list views alike; only the user
  ''' hook can hide it.
  ''' </summary>
  Public ReadOnly Property VisionPeriod_Visible As Boolean
    Get
      Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("VisionPeriod")
      Select Case visibility
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Use_Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Single
              Return True
            Case Else
              ' All other list like singles
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Without a user tooltip, the prompt names the raw field key rather than the spaced label text.
  ''' </summary>
  Public ReadOnly Property VisionPeriod_ToolTip As String
    Get
      Dim result = Me.UserDefinedToolTip("VisionPeriod")
      If result = "" Then
        result = "Enter VisionPeriod"
      End If
      Return result
    End Get
  End Property

''' <summary>
''' Workflow Guid of the assignment. It follows the same read and write steps as the other Guid
''' keys, including the default Guid value returned when no model is present.
''' </summary>
<VSEditor("tblVisionAssignment", "VisionWorkflow")> Public Property VisionWorkflow As Guid
    Get
      If isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If ItemModel IsNot Nothing Then Return ItemModel.VisionWorkflow
      Return Nothing
    End Get
    Set(value As Guid)
      ' The previous workflow is kept for PropertyModified before the model is updated.
      Dim oldValue As Guid = ItemModel.VisionWorkflow
      Dim valueChanged As Boolean = False
      valueChanged = ChangePropertyValue(ItemModel.VisionWorkflow, value, "VisionWorkflow")
      If valueChanged Then
        RaisePropertyChanged("VisionWorkflow")
      End If

      ' Dirty flags propagate exactly as in the other setters, including on writes that change
      ' nothing.
      ItemModel.MarkAsModified()
      If ATTACHED Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("VisionWorkflow", oldValue)
    End Set
  End Property

  ''' <summary>
  ''' The default caption "Vision Workflow" is shared with VisionWorkflowDsc's default label.
  ''' </summary>
  Public ReadOnly Property VisionWorkflow_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("VisionWorkflow", result) Then
        result = Language.GetLanguageString("VisionWorkflow", "Vision Workflow")
      End If
      Return result
    End Get
  End Property

  ''' <summary>
  ''' The same three-step visibility rule applies, with no view-mode exception for this key.
  ''' </summary>
  Public ReadOnly Property VisionWorkflow_Visible As Boolean
    Get
      Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("VisionWorkflow")
      Select Case visibility
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Use_Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Single
              Return True
            Case Else
              ' All other list like singles
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' User tooltip first; otherwise a fixed prompt built from the field key.
  ''' </summary>
  Public ReadOnly Property VisionWorkflow_ToolTip As String
    Get
      Dim result = Me.UserDefinedToolTip("VisionWorkflow")
      If result = "" Then
        result = "Enter VisionWorkflow"
      End If
      Return result
    End Get
  End Property

''' <summary>
''' Text description of the period, held on the model next to the period Guid.
''' </summary>
<VSEditor("", "VisionPeriodDsc", MaxLength:=358)> Public Property VisionPeriodDsc As String
    Get
      ' The design placeholder wraps the field name in parentheses, so it is recognisable in a
      ' designer.
      If isDesignMode Then Return "(VisionPeriodDsc Value)"
      If ItemModel IsNot Nothing Then Return ItemModel.VisionPeriodDsc
      ' With no model this returns Nothing, which the single-view visibility check below treats as
      ' empty.
      Return Nothing
    End Get
    Set(value As String)
      ' A Nothing value is dropped before any state is read or changed, so a binding that pushes
      ' Nothing leaves the model, the flags and the change report untouched. An empty string is
      ' not blocked and goes through as a normal edit.
      If value Is Nothing Then Exit Property
      Dim oldValue As String = ItemModel.VisionPeriodDsc
      Dim valueChanged As Boolean = False
      valueChanged = ChangePropertyValue(ItemModel.VisionPeriodDsc, value, "VisionPeriodDsc")
      If valueChanged Then
        RaisePropertyChanged("VisionPeriodDsc")
      End If

      ' Reached only for non-Nothing text, so clearing the field to "" still marks it modified.
      ItemModel.MarkAsModified()
      If ATTACHED Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("VisionPeriodDsc", oldValue)
    End Set
  End Property

  Public ReadOnly Property VisionPeriodDsc_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("VisionPeriodDsc", result) Then
        ' The fallback caption matches VisionPeriod's default label, so both fields show "Vision
        ' Period" unless a user label or a language entry tells them apart.
        result = Language.GetLanguageString("VisionPeriodDsc", "Vision Period")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property VisionPeriodDsc_Visible As Boolean
    Get
      Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("VisionPeriodDsc")
      Select Case visibility
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Use_Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Single
              ' In single view an empty description hides the field. Nothing also counts as empty
              ' under VB string comparison, so a missing model value hides it too; list views show
              ' it regardless.
              If VisionPeriodDsc = "" Then
                Return False
              End If
              Return True
            Case Else
              ' All other list like singles
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property VisionPeriodDsc_ToolTip As String
    Get
      ' The tooltip key is the field's own name, unlike the name fields further down, which share
      ' generic keys.
      Dim result = Me.UserDefinedToolTip("VisionPeriodDsc")
      If result = "" Then
        result = "Enter VisionPeriodDsc"
      End If
      Return result
    End Get
  End Property

''' <summary>
''' Text description of the workflow, with the same Nothing-blocking setter as VisionPeriodDsc.
''' </summary>
<VSEditor("tblVisionWorkflow", "VisionWorkflowDsc", MaxLength:=100)> Public Property VisionWorkflowDsc As String
    Get
      If isDesignMode Then Return "(VisionWorkflowDsc Value)"
      If ItemModel IsNot Nothing Then Return ItemModel.VisionWorkflowDsc
      Return Nothing
    End Get
    Set(value As String)
      ' Nothing from a binding is ignored outright; there is no notification, dirty flag or
      ' PropertyModified call.
      If value Is Nothing Then Exit Property
      Dim oldValue As String = ItemModel.VisionWorkflowDsc
      Dim valueChanged As Boolean = False
      valueChanged = ChangePropertyValue(ItemModel.VisionWorkflowDsc, value, "VisionWorkflowDsc")
      If valueChanged Then
        RaisePropertyChanged("VisionWorkflowDsc")
      End If

      ' Any non-Nothing write, including an unchanged one, flags the item and, when attached, its
      ' collection.
      ItemModel.MarkAsModified()
      If ATTACHED Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("VisionWorkflowDsc", oldValue)
    End Set
  End Property

  Public ReadOnly Property VisionWorkflowDsc_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("VisionWorkflowDsc", result) Then
        ' Shares the default caption "Vision Workflow" with the VisionWorkflow key field.
        result = Language.GetLanguageString("VisionWorkflowDsc", "Vision Workflow")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property VisionWorkflowDsc_Visible As Boolean
    Get
      Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("VisionWorkflowDsc")
      Select Case visibility
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Use_Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Single
              ' An empty or missing workflow description is hidden in single view; list views keep
              ' the column.
              If VisionWorkflowDsc = "" Then
                Return False
              End If
              Return True
            Case Else
              ' All other list like singles
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property VisionWorkflowDsc_ToolTip As String
    Get
      ' User-defined tooltip first, then the fixed prompt.
      Dim result = Me.UserDefinedToolTip("VisionWorkflowDsc")
      If result = "" Then
        result = "Enter VisionWorkflowDsc"
      End If
      Return result
    End Get
  End Property

''' <summary>
''' Teacher Guid for the assignment, non-nullable like the other keys, so it always carries a Guid
''' value even without a model.
''' </summary>
<VSEditor("tblVisionAssignment", "TeacherID")> Public Property TeacherID As Guid
    Get
      If isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If ItemModel IsNot Nothing Then Return ItemModel.TeacherID
      Return Nothing
    End Get
    Set(value As Guid)
      ' The old teacher Guid is captured before the write; this read also requires ItemModel to be
      ' set.
      Dim oldValue As Guid = ItemModel.TeacherID
      Dim valueChanged As Boolean = False
      valueChanged = ChangePropertyValue(ItemModel.TeacherID, value, "TeacherID")
      If valueChanged Then
        RaisePropertyChanged("TeacherID")
      End If

      ' Standard dirty propagation, identical to the other key setters.
      ItemModel.MarkAsModified()
      If ATTACHED Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("TeacherID", oldValue)
    End Set
  End Property

  Public ReadOnly Property TeacherID_Label As String
    Get
      Dim result As String = ""
      ' Default caption "Teacher ID" is used when no user label is defined.
      If Not UserGetLabelDsc("TeacherID", result) Then
        result = Language.GetLanguageString("TeacherID", "Teacher ID")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property TeacherID_Visible As Boolean
    Get
      Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("TeacherID")
      ' The only route to hiding the teacher key is an explicit Hide, or an unhandled value, from
      ' the user hook.
      Select Case visibility
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Use_Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Single
              Return True
            Case Else
              ' All other list like singles
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property TeacherID_ToolTip As String
    Get
      ' Built-in tooltip text is used only when the user hook gives back an empty or Nothing
      ' string.
      Dim result = Me.UserDefinedToolTip("TeacherID")
      If result = "" Then
        result = "Enter TeacherID"
      End If
      Return result
    End Get
  End Property

''' <summary>
''' Optional partner Guid. Being nullable, it can report the absence of a partner, which drives both
''' Partner_IsChecked and single-view visibility.
''' </summary>
<VSEditor("tblVisionAssignment", "Partner")> Public Property Partner As Guid?
    Get
      ' The design placeholder Guid is widened to Guid? on return, so the designer sees a present
      ' value.
      If isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ' The model value is returned only when it has one. An empty Guid? and a missing model both
      ' come back as Nothing, so callers can test HasValue either way.
      If ItemModel IsNot Nothing Then
        If ItemModel.Partner.HasValue Then
          Return ItemModel.Partner
        Else
          Return Nothing
        End If
      Else
        Return Nothing
      End If
    End Get
    Set(value As Guid?)
      ' The old nullable value, empty or not, is what PropertyModified receives. Assigning Nothing
      ' here clears the partner.
      Dim oldValue As Guid? = ItemModel.Partner
      Dim valueChanged As Boolean = False
      valueChanged = ChangePropertyValue(ItemModel.Partner, value, "Partner")
      If valueChanged Then
        RaisePropertyChanged("Partner")
      End If

      ' Clearing the partner counts as a modification in the same way as setting one.
      ItemModel.MarkAsModified()
      If ATTACHED Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("Partner", oldValue)
    End Set
  End Property

  Public ReadOnly Property Partner_Label As String
    Get
      Dim result As String = ""
      ' Both the language key and the default caption are "Partner".
      If Not UserGetLabelDsc("Partner", result) Then
        result = Language.GetLanguageString("Partner", "Partner")
      End If
      Return result
    End Get
  End Property

  Public Property Partner_IsChecked As Boolean
    Get
      ' The checkbox reads as checked exactly when a partner Guid is present.
      Return Partner.HasValue
    End Get
    Set(value As Boolean)
      ' The HasValue state is captured before the assignment so that PropertyModified reports the
      ' previous checkbox state rather than a Guid.
      Dim oldValue As Boolean = Partner.HasValue
      If value Then
        Partner = Nothing
      Else
        Partner = Nothing
      End If
      ' Both the checkbox and Partner_Visible are re-announced, because single-view visibility
      ' depends on Partner.HasValue.
      RaisePropertyChanged("Partner_IsChecked")
      RaisePropertyChanged("Partner_Visible")
      PropertyModified("Partner_IsChecked", oldValue)
    End Set
  End Property

  ''' <summary>
  ''' Unlike the key Guids, the partner can be hidden automatically when empty.
  ''' </summary>
  Public ReadOnly Property Partner_Visible As Boolean
    Get
      Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Partner")
      Select Case visibility
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Use_Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Single
              ' In single view an unset partner hides the field; list views show it regardless of
              ' value.
              If Not Partner.HasValue Then
                Return False
              End If
              Return True
            Case Else
              ' All other list like singles
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property Partner_ToolTip As String
    Get
      ' The user tooltip for the key "Partner" overrides the fixed prompt.
      Dim result = Me.UserDefinedToolTip("Partner")
      If result = "" Then
        result = "Enter Partner"
      End If
      Return result
    End Get
  End Property

  ''' <summary>
  ''' Display text for the partner-requested date. A user-formatted value wins; otherwise a present
  ''' date is rendered with the pattern dd-MMM-yy and an absent date yields an empty string.
  ''' </summary>
  Public ReadOnly Property PartnerRequested_Formatted As String
    Get
      Dim tmpResult As String = ""
      ' UserGetFormattedValue fills tmpResult and returns True when it supplies its own text,
      ' skipping the built-in pattern entirely.
      If Not UserGetFormattedValue("PartnerRequested", tmpResult) Then
        If PartnerRequested.HasValue Then
          ' The pattern gives a two-digit day, the UI culture's abbreviated month name and a
          ' two-digit year, joined by hyphens. The nullable date is boxed as its underlying Date,
          ' so the pattern applies as it would to a plain date.
          tmpResult = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PartnerRequested)
        End If
      End If
      Return tmpResult
    End Get
  End Property

''' <summary>
''' Date on which a partner was requested, nullable so that "not requested" can be shown and toggled
''' with PartnerRequested_IsChecked.
''' </summary>
<VSEditor("tblVisionAssignment", "PartnerRequested")> Public Property PartnerRequested As Date?
    Get
      ' The design-mode string is converted to Date? on return through VB's implicit conversion,
      ' which parses it under the current culture.
      If isDesignMode Then Return "01-Jan-2000"
      ' An empty model date and a missing model both give Nothing, which leaves the formatted text
      ' blank.
      If ItemModel IsNot Nothing Then
        If ItemModel.PartnerRequested.HasValue Then
          Return ItemModel.PartnerRequested
        Else
          Return Nothing
        End If
      Else
        Return Nothing
      End If
    End Get
    Set(value As Date?)
      ' The previous nullable date is held for PropertyModified before the model changes.
      Dim oldValue As Date? = ItemModel.PartnerRequested
      Dim valueChanged As Boolean = False
      valueChanged = ChangePropertyValue(ItemModel.PartnerRequested, value, "PartnerRequested")
      ' A real change also re-announces PartnerRequested_Formatted, since that text is derived
      ' from this date and would otherwise stay stale in the view.
      If valueChanged Then
        RaisePropertyChanged("PartnerRequested")
        RaisePropertyChanged("PartnerRequested_Formatted")
      End If

      ItemModel.MarkAsModified()
      If ATTACHED Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("PartnerRequested", oldValue)
    End Set
  End Property

  Public ReadOnly Property PartnerRequested_Label As String
    Get
      Dim result As String = ""
      ' The language lookup falls back to the spaced caption "Partner Requested".
      If Not UserGetLabelDsc("PartnerRequested", result) Then
        result = Language.GetLanguageString("PartnerRequested", "Partner Requested")
      End If
      Return result
    End Get
  End Property

  ''' <summary>
  ''' Checkbox that turns the requested date on or off.
  ''' </summary>
  Public Property PartnerRequested_IsChecked As Boolean
    Get
      ' Checked exactly when a requested date is present.
      Return PartnerRequested.HasValue
    End Get
    Set(value As Boolean)
      ' The checkbox state before the toggle goes to PropertyModified, not the date itself.
      Dim oldValue As Boolean = PartnerRequested.HasValue
      ' Unchecking clears the date. Checking stamps today's local date with the time removed, even
      ' if a date was already set, so an older date is overwritten with today. Both paths go
      ' through the PartnerRequested setter and so raise its notifications and dirty flags.
      If Not value Then
        PartnerRequested = Nothing
      Else
        PartnerRequested = Date.Now.Date
      End If
      ' The visibility notification follows because single-view visibility depends on whether a
      ' date is present.
      RaisePropertyChanged("PartnerRequested_IsChecked")
      RaisePropertyChanged("PartnerRequested_Visible")
      PropertyModified("PartnerRequested_IsChecked", oldValue)
    End Set
  End Property

  Public ReadOnly Property PartnerRequested_Visible As Boolean
    Get
      Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PartnerRequested")
      Select Case visibility
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Use_Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Single
              ' In single view an absent requested date hides the field; other view modes show it.
              If Not PartnerRequested.HasValue Then
                Return False
              End If
              Return True
            Case Else
              ' All other list like singles
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property PartnerRequested_ToolTip As String
    Get
      ' A user tooltip takes priority over the fixed prompt.
      Dim result = Me.UserDefinedToolTip("PartnerRequested")
      If result = "" Then
        result = "Enter PartnerRequested"
      End If
      Return result
    End Get
  End Property

  ''' <summary>
  ''' Display text for the partner response date, built the same way as PartnerRequested_Formatted:
  ''' user formatting first, then dd-MMM-yy in the current UI culture, otherwise an empty string.
  ''' </summary>
  Public ReadOnly Property PartnerResponseDate_Formatted As String
    Get
      Dim tmpResult As String = ""
      If Not UserGetFormattedValue("PartnerResponseDate", tmpResult) Then
        If PartnerResponseDate.HasValue Then
          ' Formatting uses CurrentUICulture, so the month abbreviation follows the user's
          ' interface language.
          tmpResult = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PartnerResponseDate)
        End If
      End If
      Return tmpResult
    End Get
  End Property

''' <summary>
''' Date of the partner's response, nullable and paired with a checkbox and formatted text.
''' </summary>
<VSEditor("tblVisionAssignment", "PartnerResponseDate")> Public Property PartnerResponseDate As Date?
    Get
      ' The placeholder string becomes a Date? when returned, as in the other date getters.
      If isDesignMode Then Return "01-Jan-2000"
      If ItemModel IsNot Nothing Then
        If ItemModel.PartnerResponseDate.HasValue Then
          Return ItemModel.PartnerResponseDate
        Else
          Return Nothing
        End If
      Else
        Return Nothing
      End If
    End Get
    Set(value As Date?)
      ' The old date is captured before ChangePropertyValue so that PropertyModified can report
      ' it.
      Dim oldValue As Date? = ItemModel.PartnerResponseDate
      Dim valueChanged As Boolean = False
      valueChanged = ChangePropertyValue(ItemModel.PartnerResponseDate, value, "PartnerResponseDate")
      ' A change also refreshes the formatted text binding, which depends on this date.
      If valueChanged Then
        RaisePropertyChanged("PartnerResponseDate")
        RaisePropertyChanged("PartnerResponseDate_Formatted")
      End If

      ItemModel.MarkAsModified()
      If ATTACHED Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("PartnerResponseDate", oldValue)
    End Set
  End Property

  Public ReadOnly Property PartnerResponseDate_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("PartnerResponseDate", result) Then
        ' The default caption is "Partner Response Date" when no label is supplied.
        result = Language.GetLanguageString("PartnerResponseDate", "Partner Response Date")
      End If
      Return result
    End Get
  End Property

  Public Property PartnerResponseDate_IsChecked As Boolean
    Get
      ' Checked exactly when a response date exists.
      Return PartnerResponseDate.HasValue
    End Get
    Set(value As Boolean)
      Dim oldValue As Boolean = PartnerResponseDate.HasValue
      ' Unchecking removes the date; checking sets it to today at midnight local time and replaces
      ' any earlier value.
      If Not value Then
        PartnerResponseDate = Nothing
      Else
        PartnerResponseDate = Date.Now.Date
      End If
      ' Visibility is re-announced because in single view an empty date hides the field.
      RaisePropertyChanged("PartnerResponseDate_IsChecked")
      RaisePropertyChanged("PartnerResponseDate_Visible")
      PropertyModified("PartnerResponseDate_IsChecked", oldValue)
    End Set
  End Property

  Public ReadOnly Property PartnerResponseDate_Visible As Boolean
    Get
      Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PartnerResponseDate")
      Select Case visibility
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Use_Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Single
              ' Single view hides the field when no response date is stored.
              If Not PartnerResponseDate.HasValue Then
                Return False
              End If
              Return True
            Case Else
              ' All other list like singles
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property PartnerResponseDate_ToolTip As String
    Get
      ' Falls back to the built-in prompt only for an empty or Nothing user tooltip.
      Dim result = Me.UserDefinedToolTip("PartnerResponseDate")
      If result = "" Then
        result = "Enter PartnerResponseDate"
      End If
      Return result
    End Get
  End Property

''' <summary>
''' Nullable byte response code from the partner; empty means no response is recorded.
''' </summary>
<VSEditor("tblVisionAssignment", "PartnerResponse")> Public Property PartnerResponse As Byte?
    Get
      ' Design mode returns a fixed sample value so the field renders in a designer.
      If isDesignMode Then Return 1
      ' An empty model value and a missing model both return Nothing.
      If ItemModel IsNot Nothing Then
        If ItemModel.PartnerResponse.HasValue Then
          Return ItemModel.PartnerResponse
        Else
          Return Nothing
        End If
      Else
        Return Nothing
      End If
    End Get
    Set(value As Byte?)
      ' The old nullable byte is kept for PropertyModified before the write.
      Dim oldValue As Byte? = ItemModel.PartnerResponse
      Dim valueChanged As Boolean = False
      valueChanged = ChangePropertyValue(ItemModel.PartnerResponse, value, "PartnerResponse")
      If valueChanged Then
        RaisePropertyChanged("PartnerResponse")
      End If

      ' Dirty flags follow the standard pattern, including for unchanged writes.
      ItemModel.MarkAsModified()
      If ATTACHED Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("PartnerResponse", oldValue)
    End Set
  End Property

  Public ReadOnly Property PartnerResponse_Label As String
    Get
      Dim result As String = ""
      ' The default caption is "Partner Response" when no user label is supplied.
      If Not UserGetLabelDsc("PartnerResponse", result) Then
        result = Language.GetLanguageString("PartnerResponse", "Partner Response")
      End If
      Return result
    End Get
  End Property

  Public Property PartnerResponse_IsChecked As Boolean
    Get
      ' Checked exactly when a response value is stored.
      Return PartnerResponse.HasValue
    End Get
    Set(value As Boolean)
      ' The checkbox state before the call is what PropertyModified reports.
      Dim oldValue As Boolean = PartnerResponse.HasValue
      ' Only unchecking touches the data: it clears the response. Checking leaves the stored value
      ' as it is, so the box reads back as checked only once a response exists.
      If Not value Then
        PartnerResponse = Nothing
      End If
      ' Both notifications fire on every call, including a check that changed no data.
      RaisePropertyChanged("PartnerResponse_IsChecked")
      RaisePropertyChanged("PartnerResponse_Visible")
      PropertyModified("PartnerResponse_IsChecked", oldValue)
    End Set
  End Property

  Public ReadOnly Property PartnerResponse_Visible As Boolean
    Get
      Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PartnerResponse")
      Select Case visibility
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Use_Default
          ' Under Use_Default the response is shown in every view mode, even when empty; this
          ' differs from the date fields, which hide themselves when empty.
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Single
              Return True
            Case Else
              ' All other list like singles
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property PartnerResponse_ToolTip As String
    Get
      ' A user tooltip for "PartnerResponse" overrides the fixed prompt.
      Dim result = Me.UserDefinedToolTip("PartnerResponse")
      If result = "" Then
        result = "Enter PartnerResponse"
      End If
      Return result
    End Get
  End Property

''' <summary>
''' Free-text note accompanying the partner's response.
''' </summary>
<VSEditor("tblVisionAssignment", "PartnerResponseNote", MaxLength:=255)> Public Property PartnerResponseNote As String
    Get
      If isDesignMode Then Return "(PartnerResponseNote Value)"
      If ItemModel IsNot Nothing Then Return ItemModel.PartnerResponseNote
      Return Nothing
    End Get
    Set(value As String)
      ' A Nothing write is ignored, so a binding cannot null the note; "" clears it instead.
      If value Is Nothing Then Exit Property
      Dim oldValue As String = ItemModel.PartnerResponseNote
      Dim valueChanged As Boolean = False
      valueChanged = ChangePropertyValue(ItemModel.PartnerResponseNote, value, "PartnerResponseNote")
      If valueChanged Then
        RaisePropertyChanged("PartnerResponseNote")
      End If

      ' Any non-Nothing write marks the item modified, whether or not the note changed.
      ItemModel.MarkAsModified()
      If ATTACHED Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("PartnerResponseNote", oldValue)
    End Set
  End Property

  Public ReadOnly Property PartnerResponseNote_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("PartnerResponseNote", result) Then
        ' The default caption is "Partner Response Note".
        result = Language.GetLanguageString("PartnerResponseNote", "Partner Response Note")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property PartnerResponseNote_Visible As Boolean
    Get
      Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PartnerResponseNote")
      Select Case visibility
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Use_Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Single
              ' An empty or missing note hides the field in single view, but not in list views.
              If PartnerResponseNote = "" Then
                Return False
              End If
              Return True
            Case Else
              ' All other list like singles
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property PartnerResponseNote_ToolTip As String
    Get
      ' Uses the note's own key for any user tooltip.
      Dim result = Me.UserDefinedToolTip("PartnerResponseNote")
      If result = "" Then
        result = "Enter PartnerResponseNote"
      End If
      Return result
    End Get
  End Property

''' <summary>
''' Optional moderator Guid, nullable like Partner and handled the same way.
''' </summary>
<VSEditor("tblVisionAssignment", "Moderator")> Public Property Moderator As Guid?
    Get
      ' The design placeholder is widened to Guid? and so reads as present in a designer.
      If isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ' Returns Nothing for an empty moderator or a missing model, so HasValue checks stay
      ' meaningful.
      If ItemModel IsNot Nothing Then
        If ItemModel.Moderator.HasValue Then
          Return ItemModel.Moderator
        Else
          Return Nothing
        End If
      Else
        Return Nothing
      End If
    End Get
    Set(value As Guid?)
      ' The old moderator, possibly empty, is captured for PropertyModified.
      Dim oldValue As Guid? = ItemModel.Moderator
      Dim valueChanged As Boolean = False
      valueChanged = ChangePropertyValue(ItemModel.Moderator, value, "Moderator")
      If valueChanged Then
        RaisePropertyChanged("Moderator")
      End If

      ' Clearing or setting the moderator both count as modifications.
      ItemModel.MarkAsModified()
      If ATTACHED Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("Moderator", oldValue)
    End Set
  End Property

  Public ReadOnly Property Moderator_Label As String
    Get
      Dim result As String = ""
      ' Both the language key and the default caption are "Moderator".
      If Not UserGetLabelDsc("Moderator", result) Then
        result = Language.GetLanguageString("Moderator", "Moderator")
      End If
      Return result
    End Get
  End Property

  Public Property Moderator_IsChecked As Boolean
    Get
      ' Checked exactly when a moderator Guid is present.
      Return Moderator.HasValue
    End Get
    Set(value As Boolean)
      ' The prior checkbox state, not the Guid, is what PropertyModified receives.
      Dim oldValue As Boolean = Moderator.HasValue
      If value Then
        Moderator = Nothing
      Else
        Moderator = Nothing
      End If
      ' Moderator_Visible is re-announced because single-view visibility depends on
      ' Moderator.HasValue.
      RaisePropertyChanged("Moderator_IsChecked")
      RaisePropertyChanged("Moderator_Visible")
      PropertyModified("Moderator_IsChecked", oldValue)
    End Set
  End Property

  Public ReadOnly Property Moderator_Visible As Boolean
    Get
      Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Moderator")
      Select Case visibility
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Use_Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Single
              ' In single view the moderator is hidden when no Guid is set.
              If Not Moderator.HasValue Then
                Return False
              End If
              Return True
            Case Else
              ' All other list like singles
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property Moderator_ToolTip As String
    Get
      ' The user tooltip for "Moderator" wins over the built-in prompt.
      Dim result = Me.UserDefinedToolTip("Moderator")
      If result = "" Then
        result = "Enter Moderator"
      End If
      Return result
    End Get
  End Property

  ''' <summary>
  ''' Display text for the moderator-requested date: user formatting first, then dd-MMM-yy in the UI
  ''' culture, otherwise empty.
  ''' </summary>
  Public ReadOnly Property ModeratorRequested_Formatted As String
    Get
      Dim tmpResult As String = ""
      ' A True result from the hook means tmpResult already holds the final text.
      If Not UserGetFormattedValue("ModeratorRequested", tmpResult) Then
        If ModeratorRequested.HasValue Then
          tmpResult = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ModeratorRequested)
        End If
      End If
      Return tmpResult
    End Get
  End Property

''' <summary>
''' Date on which a moderator was requested, nullable and toggled by ModeratorRequested_IsChecked.
''' </summary>
<VSEditor("tblVisionAssignment", "ModeratorRequested")> Public Property ModeratorRequested As Date?
    Get
      ' The design string is converted to Date? under the current culture when returned.
      If isDesignMode Then Return "01-Jan-2000"
      If ItemModel IsNot Nothing Then
        If ItemModel.ModeratorRequested.HasValue Then
          Return ItemModel.ModeratorRequested
        Else
          Return Nothing
        End If
      Else
        Return Nothing
      End If
    End Get
    Set(value As Date?)
      ' The previous date is stored for PropertyModified before the update.
      Dim oldValue As Date? = ItemModel.ModeratorRequested
      Dim valueChanged As Boolean = False
      valueChanged = ChangePropertyValue(ItemModel.ModeratorRequested, value, "ModeratorRequested")
      ' A real change also refreshes ModeratorRequested_Formatted, which is derived from this
      ' value.
      If valueChanged Then
        RaisePropertyChanged("ModeratorRequested")
        RaisePropertyChanged("ModeratorRequested_Formatted")
      End If

      ItemModel.MarkAsModified()
      If ATTACHED Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("ModeratorRequested", oldValue)
    End Set
  End Property

  Public ReadOnly Property ModeratorRequested_Label As String
    Get
      Dim result As String = ""
      ' The default caption is "Moderator Requested".
      If Not UserGetLabelDsc("ModeratorRequested", result) Then
        result = Language.GetLanguageString("ModeratorRequested", "Moderator Requested")
      End If
      Return result
    End Get
  End Property

  Public Property ModeratorRequested_IsChecked As Boolean
    Get
      ' Checked exactly when a requested date exists.
      Return ModeratorRequested.HasValue
    End Get
    Set(value As Boolean)
      Dim oldValue As Boolean = ModeratorRequested.HasValue
      ' Unchecking clears the date; checking writes today's date with no time part and overwrites
      ' any earlier date. Both go through the property setter with its notifications and dirty
      ' flags.
      If Not value Then
        ModeratorRequested = Nothing
      Else
        ModeratorRequested = Date.Now.Date
      End If
      ' Visibility depends on whether a date is present, so it is re-announced alongside the
      ' checkbox.
      RaisePropertyChanged("ModeratorRequested_IsChecked")
      RaisePropertyChanged("ModeratorRequested_Visible")
      PropertyModified("ModeratorRequested_IsChecked", oldValue)
    End Set
  End Property

  Public ReadOnly Property ModeratorRequested_Visible As Boolean
    Get
      Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ModeratorRequested")
      Select Case visibility
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Use_Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Single
              ' An absent date hides the field in single view only.
              If Not ModeratorRequested.HasValue Then
                Return False
              End If
              Return True
            Case Else
              ' All other list like singles
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ModeratorRequested_ToolTip As String
    Get
      ' A user tooltip, if present, replaces the fixed prompt.
      Dim result = Me.UserDefinedToolTip("ModeratorRequested")
      If result = "" Then
        result = "Enter ModeratorRequested"
      End If
      Return result
    End Get
  End Property

  ''' <summary>
  ''' Display text for the moderator response date, built by the same rules as the other formatted
  ''' dates.
  ''' </summary>
  Public ReadOnly Property ModeratorResponseDate_Formatted As String
    Get
      Dim tmpResult As String = ""
      If Not UserGetFormattedValue("ModeratorResponseDate", tmpResult) Then
        If ModeratorResponseDate.HasValue Then
          ' The output follows the current UI culture's month names and uses a two-digit year.
          tmpResult = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ModeratorResponseDate)
        End If
      End If
      Return tmpResult
    End Get
  End Property

''' <summary>
''' Date of the moderator's response, nullable, with checkbox and formatted companions.
''' </summary>
<VSEditor("tblVisionAssignment", "ModeratorResponseDate")> Public Property ModeratorResponseDate As Date?
    Get
      ' In design mode a string date is returned and converted to Date? implicitly.
      If isDesignMode Then Return "01-Jan-2000"
      If ItemModel IsNot Nothing Then
        If ItemModel.ModeratorResponseDate.HasValue Then
          Return ItemModel.ModeratorResponseDate
        Else
          Return Nothing
        End If
      Else
        Return Nothing
      End If
    End Get
    Set(value As Date?)
      ' The old date is captured so that PropertyModified can report it after the flags are set.
      Dim oldValue As Date? = ItemModel.ModeratorResponseDate
      Dim valueChanged As Boolean = False
      valueChanged = ChangePropertyValue(ItemModel.ModeratorResponseDate, value, "ModeratorResponseDate")
      ' The formatted text is refreshed together with the date whenever the date really changes.
      If valueChanged Then
        RaisePropertyChanged("ModeratorResponseDate")
        RaisePropertyChanged("ModeratorResponseDate_Formatted")
      End If

      ItemModel.MarkAsModified()
      If ATTACHED Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("ModeratorResponseDate", oldValue)
    End Set
  End Property

  Public ReadOnly Property ModeratorResponseDate_Label As String
    Get
      Dim result As String = ""
      ' The default caption is "Moderator Response Date".
      If Not UserGetLabelDsc("ModeratorResponseDate", result) Then
        result = Language.GetLanguageString("ModeratorResponseDate", "Moderator Response Date")
      End If
      Return result
    End Get
  End Property

  Public Property ModeratorResponseDate_IsChecked As Boolean
    Get
      ' Checked exactly when a response date is stored.
      Return ModeratorResponseDate.HasValue
    End Get
    Set(value As Boolean)
      Dim oldValue As Boolean = ModeratorResponseDate.HasValue
      ' Unchecking clears the date; checking sets today's local date at midnight, replacing any
      ' existing value.
      If Not value Then
        ModeratorResponseDate = Nothing
      Else
        ModeratorResponseDate = Date.Now.Date
      End If
      ' The visibility notification keeps single-view hiding in step with the date's presence.
      RaisePropertyChanged("ModeratorResponseDate_IsChecked")
      RaisePropertyChanged("ModeratorResponseDate_Visible")
      PropertyModified("ModeratorResponseDate_IsChecked", oldValue)
    End Set
  End Property

  Public ReadOnly Property ModeratorResponseDate_Visible As Boolean
    Get
      Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ModeratorResponseDate")
      Select Case visibility
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Use_Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Single
              ' Single view hides the field when no response date is present.
              If Not ModeratorResponseDate.HasValue Then
                Return False
              End If
              Return True
            Case Else
              ' All other list like singles
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ModeratorResponseDate_ToolTip As String
    Get
      ' User tooltip first, then the built-in prompt.
      Dim result = Me.UserDefinedToolTip("ModeratorResponseDate")
      If result = "" Then
        result = "Enter ModeratorResponseDate"
      End If
      Return result
    End Get
  End Property

''' <summary>
''' Moderator response code as a plain Byte. It has no empty state, so unlike PartnerResponse it has
''' no checkbox companion.
''' </summary>
<VSEditor("tblVisionAssignment", "ModeratorResponse")> Public Property ModeratorResponse As Byte
    Get
      ' Design mode returns a fixed sample value.
      If isDesignMode Then Return 1
      If ItemModel IsNot Nothing Then Return ItemModel.ModeratorResponse
      ' Nothing converts to 0 for a Byte, so with no model this returns 0 rather than an absent
      ' value.
      Return Nothing
    End Get
    Set(value As Byte)
      ' A non-nullable old value is captured before the write; as with the other setters,
      ' ItemModel must already be assigned.
      Dim oldValue As Byte = ItemModel.ModeratorResponse
      Dim valueChanged As Boolean = False
      valueChanged = ChangePropertyValue(ItemModel.ModeratorResponse, value, "ModeratorResponse")
      If valueChanged Then
        RaisePropertyChanged("ModeratorResponse")
      End If

      ' Dirty flags are set even when the same byte is written again.
      ItemModel.MarkAsModified()
      If ATTACHED Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("ModeratorResponse", oldValue)
    End Set
  End Property

  Public ReadOnly Property ModeratorResponse_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("ModeratorResponse", result) Then
        ' The default caption is "Moderator Response".
        result = Language.GetLanguageString("ModeratorResponse", "Moderator Response")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property ModeratorResponse_Visible As Boolean
    Get
      Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ModeratorResponse")
      Select Case visibility
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Use_Default
          ' Both branches return True, so under Use_Default the response shows in every view mode.
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Single
              Return True
            Case Else
              ' All other list like singles
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ModeratorResponse_ToolTip As String
    Get
      ' A user tooltip for "ModeratorResponse" takes priority.
      Dim result = Me.UserDefinedToolTip("ModeratorResponse")
      If result = "" Then
        result = "Enter ModeratorResponse"
      End If
      Return result
    End Get
  End Property

''' <summary>
''' Free-text note accompanying the moderator's response.
''' </summary>
<VSEditor("tblVisionAssignment", "ModeratorResponseNote", MaxLength:=255)> Public Property ModeratorResponseNote As String
    Get
      If isDesignMode Then Return "(ModeratorResponseNote Value)"
      If ItemModel IsNot Nothing Then Return ItemModel.ModeratorResponseNote
      Return Nothing
    End Get
    Set(value As String)
      ' Nothing writes are discarded before any state changes; an empty string still clears the
      ' note and marks the item modified.
      If value Is Nothing Then Exit Property
      Dim oldValue As String = ItemModel.ModeratorResponseNote
      Dim valueChanged As Boolean = False
      valueChanged = ChangePropertyValue(ItemModel.ModeratorResponseNote, value, "ModeratorResponseNote")
      If valueChanged Then
        RaisePropertyChanged("ModeratorResponseNote")
      End If

      ' Flags are set for every non-Nothing write.
      ItemModel.MarkAsModified()
      If ATTACHED Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("ModeratorResponseNote", oldValue)
    End Set
  End Property

  Public ReadOnly Property ModeratorResponseNote_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("ModeratorResponseNote", result) Then
        ' The default caption is "Moderator Response Note".
        result = Language.GetLanguageString("ModeratorResponseNote", "Moderator Response Note")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property ModeratorResponseNote_Visible As Boolean
    Get
      Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ModeratorResponseNote")
      Select Case visibility
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Use_Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Single
              ' An empty or Nothing note hides the field in single view.
              If ModeratorResponseNote = "" Then
                Return False
              End If
              Return True
            Case Else
              ' All other list like singles
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ModeratorResponseNote_ToolTip As String
    Get
      ' Uses the note's own key for the user tooltip.
      Dim result = Me.UserDefinedToolTip("ModeratorResponseNote")
      If result = "" Then
        result = "Enter ModeratorResponseNote"
      End If
      Return result
    End Get
  End Property

''' <summary>
''' Moderator's first name, carried on the assignment row model and editable like the other text
''' fields.
''' </summary>
<VSEditor("tblContact", "ModeratorFirstName", MaxLength:=30)> Public Property ModeratorFirstName As String
    Get
      ' The design placeholder reads "(FirstName Value)", the same text used for the partner and
      ' teacher first names.
      If isDesignMode Then Return "(FirstName Value)"
      If ItemModel IsNot Nothing Then Return ItemModel.ModeratorFirstName
      Return Nothing
    End Get
    Set(value As String)
      ' Nothing from a binding leaves the name and all flags untouched.
      If value Is Nothing Then Exit Property
      Dim oldValue As String = ItemModel.ModeratorFirstName
      Dim valueChanged As Boolean = False
      valueChanged = ChangePropertyValue(ItemModel.ModeratorFirstName, value, "ModeratorFirstName")
      If valueChanged Then
        RaisePropertyChanged("ModeratorFirstName")
      End If

      ' Editing the name flags this item, and the collection when attached, as modified.
      ItemModel.MarkAsModified()
      If ATTACHED Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("ModeratorFirstName", oldValue)
    End Set
  End Property


  Public ReadOnly Property ModeratorFirstName_Label As String
    Get
      Dim result As String = ""
      ' Label and visibility use the full key "ModeratorFirstName", while the tooltip below uses a
      ' shared key.
      If Not UserGetLabelDsc("ModeratorFirstName", result) Then
        result = Language.GetLanguageString("ModeratorFirstName", "Moderator First Name")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property ModeratorFirstName_Visible As Boolean
    Get
      Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ModeratorFirstName")
      Select Case visibility
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Use_Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Single
              ' In single view an empty or missing first name hides the field.
              If ModeratorFirstName = "" Then
                Return False
              End If
              Return True
            Case Else
              ' All other list like singles
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ModeratorFirstName_ToolTip As String
    Get
      ' The tooltip key is the shared "FirstName", also used by the partner and teacher first-name
      ' tooltips, so one user tooltip for that key appears on all three.
      Dim result = Me.UserDefinedToolTip("FirstName")
      If result = "" Then
        result = "Enter FirstName"
      End If
      Return result
    End Get
  End Property

''' <summary>
''' Moderator's last name, with the same Nothing-blocking setter as the first name.
''' </summary>
<VSEditor("tblContact", "ModeratorLastName", MaxLength:=30)> Public Property ModeratorLastName As String
    Get
      If isDesignMode Then Return "(LastName Value)"
      If ItemModel IsNot Nothing Then Return ItemModel.ModeratorLastName
      Return Nothing
    End Get
    Set(value As String)
      ' A Nothing value exits before the old value is read, so nothing is reported.
      If value Is Nothing Then Exit Property
      Dim oldValue As String = ItemModel.ModeratorLastName
      Dim valueChanged As Boolean = False
      valueChanged = ChangePropertyValue(ItemModel.ModeratorLastName, value, "ModeratorLastName")
      If valueChanged Then
        RaisePropertyChanged("ModeratorLastName")
      End If

      ItemModel.MarkAsModified()
      If ATTACHED Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("ModeratorLastName", oldValue)
    End Set
  End Property


  Public ReadOnly Property ModeratorLastName_Label As String
    Get
      Dim result As String = ""
      ' The default caption is "Moderator Last Name" when no label is supplied.
      If Not UserGetLabelDsc("ModeratorLastName", result) Then
        result = Language.GetLanguageString("ModeratorLastName", "Moderator Last Name")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property ModeratorLastName_Visible As Boolean
    Get
      Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ModeratorLastName")
      Select Case visibility
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Use_Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Single
              ' Single view hides an empty or missing last name.
              If ModeratorLastName = "" Then
                Return False
              End If
              Return True
            Case Else
              ' All other list like singles
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ModeratorLastName_ToolTip As String
    Get
      ' Uses the shared "LastName" tooltip key, which the partner and teacher last-name tooltips
      ' also use.
      Dim result = Me.UserDefinedToolTip("LastName")
      If result = "" Then
        result = "Enter LastName"
      End If
      Return result
    End Get
  End Property

''' <summary>
''' Partner's first name on the assignment row.
''' </summary>
<VSEditor("tblContact", "PartnerFirstName", MaxLength:=30)> Public Property PartnerFirstName As String
    Get
      If isDesignMode Then Return "(FirstName Value)"
      If ItemModel IsNot Nothing Then Return ItemModel.PartnerFirstName
      Return Nothing
    End Get
    Set(value As String)
      ' Ignores Nothing, so a binding cannot set the name to a null reference.
      If value Is Nothing Then Exit Property
      Dim oldValue As String = ItemModel.PartnerFirstName
      Dim valueChanged As Boolean = False
      valueChanged = ChangePropertyValue(ItemModel.PartnerFirstName, value, "PartnerFirstName")
      If valueChanged Then
        RaisePropertyChanged("PartnerFirstName")
      End If

      ' Standard dirty propagation for text edits.
      ItemModel.MarkAsModified()
      If ATTACHED Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("PartnerFirstName", oldValue)
    End Set
  End Property


  Public ReadOnly Property PartnerFirstName_Label As String
    Get
      Dim result As String = ""
      ' The default caption is "Partner First Name".
      If Not UserGetLabelDsc("PartnerFirstName", result) Then
        result = Language.GetLanguageString("PartnerFirstName", "Partner First Name")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property PartnerFirstName_Visible As Boolean
    Get
      Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PartnerFirstName")
      Select Case visibility
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Use_Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Single
              ' An empty or missing first name hides the field in single view.
              If PartnerFirstName = "" Then
                Return False
              End If
              Return True
            Case Else
              ' All other list like singles
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property PartnerFirstName_ToolTip As String
    Get
      ' The shared "FirstName" key means a user tooltip defined for it also shows here.
      Dim result = Me.UserDefinedToolTip("FirstName")
      If result = "" Then
        result = "Enter FirstName"
      End If
      Return result
    End Get
  End Property

''' <summary>
''' Partner's last name. Its label, visibility and change keys use the spelling "PartnerLastname",
''' while its tooltip key is "LastName", so hooks keyed by name need the matching spelling.
''' </summary>
<VSEditor("tblContact", "PartnerLastname", MaxLength:=30)> Public Property PartnerLastname As String
    Get
      If isDesignMode Then Return "(LastName Value)"
      If ItemModel IsNot Nothing Then Return ItemModel.PartnerLastname
      Return Nothing
    End Get
    Set(value As String)
      ' A Nothing value is discarded without any side effects.
      If value Is Nothing Then Exit Property
      Dim oldValue As String = ItemModel.PartnerLastname
      Dim valueChanged As Boolean = False
      valueChanged = ChangePropertyValue(ItemModel.PartnerLastname, value, "PartnerLastname")
      If valueChanged Then
        RaisePropertyChanged("PartnerLastname")
      End If

      ' Any non-Nothing write marks the item, and the attached collection, as modified.
      ItemModel.MarkAsModified()
      If ATTACHED Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("PartnerLastname", oldValue)
    End Set
  End Property


  Public ReadOnly Property PartnerLastname_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("PartnerLastname", result) Then
        ' The fallback caption keeps the lowercase spelling "Partner Lastname".
        result = Language.GetLanguageString("PartnerLastname", "Partner Lastname")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property PartnerLastname_Visible As Boolean
    Get
      Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PartnerLastname")
      Select Case visibility
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Use_Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Single
              ' Single view hides an empty or missing last name.
              If PartnerLastname = "" Then
                Return False
              End If
              Return True
            Case Else
              ' All other list like singles
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property PartnerLastname_ToolTip As String
    Get
      ' The shared "LastName" key links this tooltip to the moderator and teacher last-name
      ' tooltips.
      Dim result = Me.UserDefinedToolTip("LastName")
      If result = "" Then
        result = "Enter LastName"
      End If
      Return result
    End Get
  End Property

''' <summary>
''' Teacher's first name on the assignment row.
''' </summary>
<VSEditor("tblContact", "TeacherFirstName", MaxLength:=30)> Public Property TeacherFirstName As String
    Get
      If isDesignMode Then Return "(FirstName Value)"
      If ItemModel IsNot Nothing Then Return ItemModel.TeacherFirstName
      Return Nothing
    End Get
    Set(value As String)
      ' Nothing leaves the model and flags untouched; "" is accepted as an edit.
      If value Is Nothing Then Exit Property
      Dim oldValue As String = ItemModel.TeacherFirstName
      Dim valueChanged As Boolean = False
      valueChanged = ChangePropertyValue(ItemModel.TeacherFirstName, value, "TeacherFirstName")
      If valueChanged Then
        RaisePropertyChanged("TeacherFirstName")
      End If

      ' The teacher name setter propagates dirty state like every other field.
      ItemModel.MarkAsModified()
      If ATTACHED Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("TeacherFirstName", oldValue)
    End Set
  End Property


  Public ReadOnly Property TeacherFirstName_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("TeacherFirstName", result) Then
        ' The default caption is "Teacher First Name".
        result = Language.GetLanguageString("TeacherFirstName", "Teacher First Name")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property TeacherFirstName_Visible As Boolean
    Get
      Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("TeacherFirstName")
      Select Case visibility
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Use_Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Single
              ' An empty or missing first name hides the field in single view.
              If TeacherFirstName = "" Then
                Return False
              End If
              Return True
            Case Else
              ' All other list like singles
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property TeacherFirstName_ToolTip As String
    Get
      ' Shares the "FirstName" tooltip key with the moderator and partner first names.
      Dim result = Me.UserDefinedToolTip("FirstName")
      If result = "" Then
        result = "Enter FirstName"
      End If
      Return result
    End Get
  End Property

''' <summary>
''' Teacher's last name, spelled "TeacherLastname" in its label, visibility and change keys.
''' </summary>
<VSEditor("tblContact", "TeacherLastname", MaxLength:=30)> Public Property TeacherLastname As String
    Get
      If isDesignMode Then Return "(LastName Value)"
      If ItemModel IsNot Nothing Then Return ItemModel.TeacherLastname
      Return Nothing
    End Get
    Set(value As String)
      ' A Nothing value is dropped before the old value is captured.
      If value Is Nothing Then Exit Property
      Dim oldValue As String = ItemModel.TeacherLastname
      Dim valueChanged As Boolean = False
      valueChanged = ChangePropertyValue(ItemModel.TeacherLastname, value, "TeacherLastname")
      If valueChanged Then
        RaisePropertyChanged("TeacherLastname")
      End If

      ' Flags are set for any non-Nothing write, changed or not.
      ItemModel.MarkAsModified()
      If ATTACHED Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("TeacherLastname", oldValue)
    End Set
  End Property


  Public ReadOnly Property TeacherLastname_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("TeacherLastname", result) Then
        ' The fallback caption is "Teacher Lastname".
        result = Language.GetLanguageString("TeacherLastname", "Teacher Lastname")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property TeacherLastname_Visible As Boolean
    Get
      Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("TeacherLastname")
      Select Case visibility
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Use_Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Single
              ' Single view hides the field when the last name is empty or Nothing.
              If TeacherLastname = "" Then
                Return False
              End If
              Return True
            Case Else
              ' All other list like singles
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property TeacherLastname_ToolTip As String
    Get
      ' Shares the "LastName" tooltip key with the other two last-name fields.
      Dim result = Me.UserDefinedToolTip("LastName")
      If result = "" Then
        result = "Enter LastName"
      End If
      Return result
    End Get
  End Property

#End Region

#Region " Form Defaults "
  ''' <summary>
  ''' Default form width for this item's editor.
  ''' </summary>
  Public ReadOnly Property FormWidth As Integer
    Get
      ' A positive width from the user hook wins, and zero or a negative value falls back to 800.
      ' The hook is called twice when it wins, so it must return the same value both times.
      If UserGetFormWidth() > 0 Then Return UserGetFormWidth()
      Return 800
    End Get
  End Property

  ''' <summary>
  ''' Default form height for this item's editor.
  ''' </summary>
  Public ReadOnly Property FormHeight As Integer
    Get
      ' A positive user height wins; otherwise the height is 300, on the same two-call pattern as
      ' FormWidth.
      If UserGetFormHeight() > 0 Then Return UserGetFormHeight()
      Return 300
    End Get
  End Property
#End Region

#Region " Parent Relationships "
  ''' <summary>
  ''' Link to Parent View Model (which will either be a RecordCard / ContainerBase)
  ''' Parent is a singular ItemModel
  ''' </summary>
  Public ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
    Get
      ' In design mode the constructor never stores a collection, so this guard returns Nothing
      ' there instead of throwing.
      If ParentCollection Is Nothing Then Return Nothing
      Return ParentCollection.ParentRecordCardViewModel
    End Get
  End Property

  ''' <summary>
  ''' Link to Parent View Model (which will either be a LookupPopupContainer / ListItem / Container)
  ''' Parent is an ItemsSource / Collection of ItemModels
  ''' </summary>
  Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
    Get
      ' Returns Nothing without a collection; otherwise the collection supplies its container
      ' parent.
      If ParentCollection Is Nothing Then Return Nothing
      Return ParentCollection.ParentContainerViewModel
    End Get
  End Property
#End Region

#Region " Constructor / Initialisation "
  ''' <summary>
  ''' Links the item to its collection. Attach decides both whether the item is registered in the
  ''' collection's list and whether later edits flag the collection as modified.
  ''' </summary>
  Public Sub New(ParentCollection As VisionAssignment_Select_VisionAssignmentByModeratorViewModelCollection, ByVal Attach As Boolean)
    ' In design mode neither the collection nor the attach flag is stored, so the parent lookups
    ' return Nothing.
    If Not isDesignMode Then
      Me.ParentCollection = ParentCollection
      ATTACHED = Attach
      ' Attaching appends this item to the collection's vmList at construction, so creating an
      ' attached item is enough to list it.
      If Attach Then Me.ParentCollection.vmList.Add(Me)
    End If
    ' Initialisation runs in both modes; only its toolbar step depends on design mode.
    ViewModelInitialisation()
  End Sub

  ''' <summary>
  ''' Sets per-item UI defaults once, at construction.
  ''' </summary>
  Private Sub ViewModelInitialisation()
    ' Each new item starts on the first tab.
    SelectedTabIndex = 0
    ' The type description is the plural form of the class name.
    ItemTypeDsc = "VisionAssignment_Select_VisionAssignmentByModerators"
    If Not isDesignMode Then
      ' The menu toolbar is built only outside design mode.
      DefineMenuToolBar()
    End If
  End Sub
#End Region

#Region " Design Mode Properties "

  ''' <summary>
  ''' Shared sample item for designers, made from a fresh empty collection, an attach request and a
  ''' blank model. When isDesignMode is true the getters return their placeholders, so the blank
  ''' model is never read.
  ''' </summary>
  Public Shared ReadOnly Property VisionAssignment_Select_VisionAssignmentByModeratorViewModel_DesignMode() As VisionAssignment_Select_VisionAssignmentByModeratorViewModel
    Get
      ' Attach is True, so if this runs outside design mode the item is added to the throwaway
      ' collection's vmList and its edits will flag that collection.
      Dim vm = New VisionAssignment_Select_VisionAssignmentByModeratorViewModel(New VisionAssignment_Select_VisionAssignmentByModeratorViewModelCollection, True)
      Dim model = New VisionAssignment_Select_VisionAssignmentByModeratorModel()
      ' Assigning through the shadowed ItemModel stores the model in ItemModelBase, where the
      ' typed getter reads it back.
      vm.ItemModel = model
      Return vm
    End Get

  End Property


#End Region

End Class
