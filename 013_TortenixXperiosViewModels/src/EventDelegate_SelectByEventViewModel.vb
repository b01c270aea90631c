' Wraps one EventDelegate_SelectByEventModel so a view can bind to its fields, and gives each
' field a value, a label, a visibility flag and a tooltip. The date fields also get formatted text
' and a checkbox that adds or clears the date. Every setter writes to the model through
' ChangePropertyValue and raises change events for the value and any display property built from
' it. It then flags the model, this item and, when attached, the parent collection as modified,
' and passes the old value to PropertyModified. The display getters ask the user hooks
' (UserGetFormattedValue, UserGetLabelDsc, UserCodeCheckVisibility, UserDefinedToolTip) first and
' fall back to built-in defaults. A model must be assigned through ItemModel or ItemModelBase
' before use: without one, getters return Nothing and setters do nothing.
Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Public Class EventDelegate_SelectByEventViewModel
  Inherits ListItemBaseViewModel

#Region "--- Standard header code ----------------------------------------------------------"

#Region "--- Parent Collection ------------------------------------------------------"
  ''' <summary>
  ''' Typed view of the base ParentListCollection. It returns Nothing while no parent is set, which
  ''' is the case for every instance built in design mode, and CType throws if the base holds a
  ''' collection of a different type.
  ''' </summary>
  Public ReadOnly Property ParentCollection As EventDelegate_SelectByEventViewModelCollection
    Get
      Return CType(ParentListCollection, EventDelegate_SelectByEventViewModelCollection)
    End Get
  End Property
#End Region

#Region "--- ItemModel ---------------------------------------------------------------"

  ''' <summary>
  ''' Shadows the base member so bindings on this type see the typed model. The value is stored in
  ''' ItemModelBase, so base-class code and this property always share the same model instance.
  ''' </summary>
  Public Shadows Property ItemModel As EventDelegate_SelectByEventModel
    Get
      Return CType(ItemModelBase, EventDelegate_SelectByEventModel)
    End Get
    Set(value As EventDelegate_SelectByEventModel)
      ItemModelBase = value
    End Set
  End Property

#End Region

#End Region

#Region "--- Fields ------------------------------------------------------------------"

#Region "--- DOB ---------------------------------------------------------------"

#Region "--- Formatted Value --- Read Only  ------------------------------------"

  ''' <summary>
  ''' Display text for DOB. A user formatting hook wins, otherwise the value is formatted with the
  ''' UI culture, and an empty string stands for a missing date.
  ''' </summary>
  Public ReadOnly Property DOB_Formatted As String
    Get
      Dim formattedDateTime As String = ""
      ' When the hook returns True its text is used unchanged, even if DOB is Nothing; only a
      ' False result falls through to the built-in format.
      If UserGetFormattedValue(NameOf(DOB), formattedDateTime) = False Then
        If DOB.HasValue Then
          ' The pattern gives a two-digit day, the culture's abbreviated month name and a
          ' two-digit year joined by hyphens, so the month text follows CurrentUICulture rather
          ' than CurrentCulture.
          formattedDateTime = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DOB)
        End If
      End If
      Return formattedDateTime
    End Get
  End Property

#End Region

#Region "--- Property  ---------------------------------------------------------------"

  <VSEditor("tblPupil", NameOf(ViewModels.EventDelegate_SelectByEventViewModel.DOB))>
  Public Property DOB As Date?
    Get
      ' Design-time placeholder, so the designer shows a date without a model; the string is
      ' converted implicitly to the Date? return type.
      If Bootstrapper.IsDesignMode = True Then
        Return "01-Jan-2000"
      ElseIf ItemModel IsNot Nothing Then
        If ItemModel.DOB IsNot Nothing Then
          Return ItemModel.DOB
        Else
          Return Nothing
        End If
      Else
        Return Nothing
      End If
    End Get
    Set(value As Date?)
      ' With no model attached, the assignment is dropped without any notification or modified
      ' flag.
      If ItemModel IsNot Nothing Then
        ' The prior value is captured before ChangePropertyValue writes, so PropertyModified later
        ' receives what the field held before this call.
        Dim OldValue As Date? = ItemModel.DOB
        ' Change events are raised only when ChangePropertyValue reports a change; DOB_Formatted
        ' and DOB_Visible are both computed from DOB, so bound text and visibility refresh with
        ' it.
        If ChangePropertyValue(ItemModel.DOB, value, NameOf(ViewModels.EventDelegate_SelectByEventViewModel.DOB)) Then
          RaisePropertyChanged(NameOf(ViewModels.EventDelegate_SelectByEventViewModel.DOB))
          RaisePropertyChanged(NameOf(ViewModels.EventDelegate_SelectByEventViewModel.DOB_Formatted))
          RaisePropertyChanged(NameOf(ViewModels.EventDelegate_SelectByEventViewModel.DOB_Visible))
        End If
        ' These flags and the PropertyModified call run after every assignment while a model
        ' exists, whether or not ChangePropertyValue reported a change, so assigning the same
        ' value still marks the item modified.
        ItemModel.MarkAsModified()
        ' The parent collection is flagged only for attached items, meaning those the constructor
        ' added to its VmList.
        If Attached = True Then ParentCollection.Modified = True
        Modified = True
        PropertyModified(NameOf(ViewModels.EventDelegate_SelectByEventViewModel.DOB), OldValue)
      End If
    End Set
  End Property

#End Region

#Region "--- Field Label  ------------------------------------------------------------"

  Public ReadOnly Property DOB_Label As String
    Get
      Dim fieldLabel As String = ""
      If UserGetLabelDsc(NameOf(DOB), fieldLabel) = False Then
        fieldLabel = XperiosLanguage.GetLanguageString(NameOf(DOB), "DOB")
      End If
      Return fieldLabel
    End Get
  End Property

#End Region

#Region "--- Is Nullable Checked State ------------------------------------------------"

  ''' <summary>
  ''' Checkbox state for the nullable DOB: checked exactly when a date is present, and toggling it
  ''' adds or removes the date.
  ''' </summary>
  Public Property DOB_IsChecked As Boolean
    Get
      Return (DOB IsNot Nothing)
    End Get
    Set(value As Boolean)
      Dim oldValue As Boolean = (DOB IsNot Nothing)

      ' Checking sets DOB to today's date with the time stripped, which replaces any date already
      ' present; the write goes through the DOB setter, so its notifications and modified flags
      ' apply too.
      If value = True Then
        DOB = Date.Now.Date
      Else
        ' Unchecking clears DOB through the same setter, so DOB_Formatted becomes an empty string.
        DOB = Nothing
      End If
      ' Refreshes the checkbox binding itself; DOB_Visible is raised here whether or not the DOB
      ' setter already raised it.
      RaisePropertyChanged(NameOf(ViewModels.EventDelegate_SelectByEventViewModel.DOB_IsChecked))
      RaisePropertyChanged(NameOf(ViewModels.EventDelegate_SelectByEventViewModel.DOB_Visible))

      ' Reported under the checkbox's own name with the previous checked state, so one toggle
      ' leads to two PropertyModified calls: one for DOB from the setter and one here.
      PropertyModified(NameOf(ViewModels.EventDelegate_SelectByEventViewModel.DOB_IsChecked), oldValue)
    End Set
  End Property

#End Region

#Region "--- Visiblity --- Read Only --------------------------------------------------"

  ''' <summary>
  ''' Visibility rule. The user hook decides Hidden or Visible outright, and only Undetermined falls
  ''' through to the built-in rule.
  ''' </summary>
  Public ReadOnly Property DOB_Visible As Boolean
    Get
      Dim checkVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(DOB))

      Select Case checkVisibility
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Undetermined
          ' Under Undetermined, read-only view mode hides an empty date and every other mode shows
          ' the field. For example, ViewMode with DOB Nothing gives False, while an edit mode with
          ' DOB Nothing gives True so a date can be entered.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
            If DOB Is Nothing Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      ' Reached only for an enum value outside the three cases handled above, which is treated as
      ' hidden.
      Return False

    End Get
  End Property

#End Region

#Region "--- DOB Tool tip  -----------------------------------------------------------"

  Public ReadOnly Property DOB_ToolTip As String
    Get
      ' A user-defined tooltip is used when non-empty; otherwise the default stays an empty
      ' string.
      Dim fieldToolTip As String = UserDefinedToolTip(NameOf(DOB))
      If fieldToolTip = "" Then
        ' Default Tooltip not determined by user defined parameters - Insert Default Value Here
        fieldToolTip = ""
      End If

      Return fieldToolTip
    End Get
  End Property

#End Region

#End Region

#Region "--- EventDelegate ---------------------------------------------------------------"

#Region "--- Property  --------------------------------------------------------------"

  ''' <summary>
  ''' The property name comes from NameOf, so renaming the property keeps the attribute argument in
  ''' step.
  ''' </summary>
  <VSEditor("tblEventDelegate", NameOf(ViewModels.EventDelegate_SelectByEventViewModel.EventDelegate))>
  Public Property EventDelegate As Guid
    Get
      If Bootstrapper.IsDesignMode = True Then
        ' Design-time placeholder identifier parsed from a fixed string.
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.EventDelegate
      Else
        ' Returning Nothing from a Guid property yields the default Guid value, not a null
        ' reference, so callers cannot tell "no model" apart from that value.
        Return Nothing
      End If
    End Get
    Set(value As Guid)
      ' Same write-through pattern as DOB, but only the value itself is notified, because no
      ' formatted text or value-dependent visibility exists for this field.
      If ItemModel IsNot Nothing Then
        Dim OldValue As Guid = ItemModel.EventDelegate
        If ChangePropertyValue(ItemModel.EventDelegate, value, NameOf(ViewModels.EventDelegate_SelectByEventViewModel.EventDelegate)) Then
          RaisePropertyChanged(NameOf(ViewModels.EventDelegate_SelectByEventViewModel.EventDelegate))
        End If
        ItemModel.MarkAsModified()
        If Attached = True Then ParentCollection.Modified = True
        Modified = True
        PropertyModified(NameOf(ViewModels.EventDelegate_SelectByEventViewModel.EventDelegate), OldValue)
      End If
    End Set
  End Property

#End Region

#Region "--- Field Label  -----------------------------------------------------------"

  Public ReadOnly Property EventDelegate_Label As String
    Get
      Dim fieldLabel As String = ""
      If UserGetLabelDsc(NameOf(EventDelegate), fieldLabel) = False Then
        fieldLabel = XperiosLanguage.GetLanguageString(NameOf(EventDelegate), "Event Delegate")
      End If
      Return fieldLabel
    End Get
  End Property

#End Region

#Region "--- Visiblity --- Read Only --------------------------------------------------"

  ''' <summary>
  ''' Both view-mode branches return True, so only a Hidden result from the user hook hides this
  ''' field.
  ''' </summary>
  Public ReadOnly Property EventDelegate_Visible As Boolean
    Get
      Dim checkVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(EventDelegate))

      Select Case checkVisibility
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Undetermined
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
            Return True
          Else
            Return True
          End If
      End Select
      Return False

    End Get
  End Property

#End Region

#Region "--- EventDelegate Tool tip  -----------------------------------------------"

  Public ReadOnly Property EventDelegate_ToolTip As String
    Get
      Dim fieldToolTip As String = UserDefinedToolTip(NameOf(EventDelegate))
      If fieldToolTip = "" Then
        ' Default Tooltip not determined by user defined parameters - Insert Default Value Here
        fieldToolTip = ""
      End If

      Return fieldToolTip
    End Get
  End Property

#End Region

#End Region

#Region "--- FinishDate ------------------------------------------------------------------"

#Region "--- Formatted Value --- Read Only  ------------------------------------"

  ''' <summary>
  ''' Same formatting rule as DOB_Formatted: the user hook first, then the culture-aware day,
  ''' abbreviated month and two-digit year, with empty text when FinishDate is Nothing.
  ''' </summary>
  Public ReadOnly Property FinishDate_Formatted As String
    Get
      Dim formattedDateTime As String = ""
      If UserGetFormattedValue(NameOf(FinishDate), formattedDateTime) = False Then
        If FinishDate.HasValue Then
          formattedDateTime = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", FinishDate)
        End If
      End If
      Return formattedDateTime
    End Get
  End Property

#End Region

#Region "--- Property  -----------------------------------------------------------"

  <VSEditor("tblEventDelegate", NameOf(ViewModels.EventDelegate_SelectByEventViewModel.FinishDate))>
  Public Property FinishDate As Date?
    Get
      ' Design-time placeholder converted implicitly from the string to Date?.
      If Bootstrapper.IsDesignMode = True Then
        Return "01-Jan-2000"
      ElseIf ItemModel IsNot Nothing Then
        If ItemModel.FinishDate IsNot Nothing Then
          Return ItemModel.FinishDate
        Else
          Return Nothing
        End If
      Else
        Return Nothing
      End If
    End Get
    Set(value As Date?)
      ' A dropped assignment when no model is present; otherwise the old value is captured,
      ' written and reported exactly as for DOB.
      If ItemModel IsNot Nothing Then
        Dim OldValue As Date? = ItemModel.FinishDate
        ' Formatted text and visibility both read FinishDate, so they are refreshed only when
        ' ChangePropertyValue reports a change.
        If ChangePropertyValue(ItemModel.FinishDate, value, NameOf(ViewModels.EventDelegate_SelectByEventViewModel.FinishDate)) Then
          RaisePropertyChanged(NameOf(ViewModels.EventDelegate_SelectByEventViewModel.FinishDate))
          RaisePropertyChanged(NameOf(ViewModels.EventDelegate_SelectByEventViewModel.FinishDate_Formatted))
          RaisePropertyChanged(NameOf(ViewModels.EventDelegate_SelectByEventViewModel.FinishDate_Visible))
        End If
        ' Modified flags are set even when the assignment did not change the value.
        ItemModel.MarkAsModified()
        If Attached = True Then ParentCollection.Modified = True
        Modified = True
        PropertyModified(NameOf(ViewModels.EventDelegate_SelectByEventViewModel.FinishDate), OldValue)
      End If
    End Set
  End Property

#End Region

#Region "--- Field Label  -----------------------------------------------------------"

  Public ReadOnly Property FinishDate_Label As String
    Get
      Dim fieldLabel As String = ""
      If UserGetLabelDsc(NameOf(FinishDate), fieldLabel) = False Then
        fieldLabel = XperiosLanguage.GetLanguageString(NameOf(FinishDate), "Finish Date")
      End If
      Return fieldLabel
    End Get
  End Property

#End Region

#Region "--- Is Nullable Checked State ----------------------------------------"

  ''' <summary>
  ''' Checked means a finish date is present; checking stamps today's date over any existing value,
  ''' and unchecking clears it, both through the FinishDate setter.
  ''' </summary>
  Public Property FinishDate_IsChecked As Boolean
    Get
      Return (FinishDate IsNot Nothing)
    End Get
    Set(value As Boolean)
      Dim oldValue As Boolean = (FinishDate IsNot Nothing)

      If value = True Then
        FinishDate = Date.Now.Date
      Else
        FinishDate = Nothing
      End If
      ' Along with the setter's own PropertyModified call for FinishDate, a second report follows
      ' under the checkbox name with the previous checked state.
      RaisePropertyChanged(NameOf(ViewModels.EventDelegate_SelectByEventViewModel.FinishDate_IsChecked))
      RaisePropertyChanged(NameOf(ViewModels.EventDelegate_SelectByEventViewModel.FinishDate_Visible))

      PropertyModified(NameOf(ViewModels.EventDelegate_SelectByEventViewModel.FinishDate_IsChecked), oldValue)
    End Set
  End Property

#End Region

#Region "--- Visiblity --- Read Only --------------------------------------------------"

  ''' <summary>
  ''' Hook result first; under Undetermined, view mode hides a missing finish date and every other
  ''' mode shows it.
  ''' </summary>
  Public ReadOnly Property FinishDate_Visible As Boolean
    Get
      Dim checkVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(FinishDate))

      Select Case checkVisibility
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Undetermined
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
            If FinishDate Is Nothing Then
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

#End Region

#Region "--- FinishDate Tool tip  --------------------------------------------------"

  Public ReadOnly Property FinishDate_ToolTip As String
    Get
      ' There is no built-in default, so without a user tooltip this returns an empty string.
      Dim fieldToolTip As String = UserDefinedToolTip(NameOf(FinishDate))
      If fieldToolTip = "" Then
        ' Default Tooltip not determined by user defined parameters - Insert Default Value Here
        fieldToolTip = ""
      End If

      Return fieldToolTip
    End Get
  End Property

#End Region

#End Region

#Region "--- Email ------------------------------------------------------------------"

#Region "--- Value --- Read / Write --- With / Without Model  --------------------"

  <VSEditor("tblContact", NameOf(ViewModels.EventDelegate_SelectByEventViewModel.ParentGuardianEmail), MaxLength:=100)>
  Public Property ParentGuardianEmail As String
    Get
      ' Design-time placeholder text shown in place of a real address.
      If Bootstrapper.IsDesignMode = True Then
        Return "(Email Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.ParentGuardianEmail
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      ' A Nothing assignment is ignored entirely, so the stored value is kept; to clear the field
      ' a binding must assign an empty string.
      If value IsNot Nothing Then
        If ItemModel IsNot Nothing Then
          Dim OldValue As String = ItemModel.ParentGuardianEmail
          ' Change events are raised only when ChangePropertyValue reports a change, and the
          ' visibility event is included because view-mode visibility depends on whether this text
          ' is empty.
          If ChangePropertyValue(ItemModel.ParentGuardianEmail, value, NameOf(ViewModels.EventDelegate_SelectByEventViewModel.ParentGuardianEmail)) Then
            RaisePropertyChanged(NameOf(ViewModels.EventDelegate_SelectByEventViewModel.ParentGuardianEmail))
            RaisePropertyChanged(NameOf(ViewModels.EventDelegate_SelectByEventViewModel.ParentGuardianEmail_Visible))
          End If
          ' The model, this item and an attached parent are flagged, and the old value is
          ' reported, after every non-Nothing assignment, changed or not.
          ItemModel.MarkAsModified()
          If Attached = True Then ParentCollection.Modified = True
          Modified = True
          PropertyModified(NameOf(ViewModels.EventDelegate_SelectByEventViewModel.ParentGuardianEmail), OldValue)
        End If
      End If
    End Set
  End Property

#End Region

#Region "--- Field Label  -----------------------------------------------------------"

  ''' <summary>
  ''' Label from the user hook, otherwise a language string keyed by the property name with the
  ''' English text as its default.
  ''' </summary>
  Public ReadOnly Property ParentGuardianEmail_Label As String
    Get
      Dim fieldLabel As String = ""
      If UserGetLabelDsc(NameOf(ParentGuardianEmail), fieldLabel) = False Then
        fieldLabel = XperiosLanguage.GetLanguageString(NameOf(ParentGuardianEmail), "Parent Guardian Email")
      End If
      Return fieldLabel
    End Get
  End Property

#End Region

#Region "--- Visiblity --- Read Only --------------------------------------------------"

  ''' <summary>
  ''' Hook first; under Undetermined, view mode hides an empty address and other modes show it.
  ''' </summary>
  Public ReadOnly Property ParentGuardianEmail_Visible As Boolean
    Get
      Dim checkVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(ParentGuardianEmail))

      Select Case checkVisibility
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Undetermined
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
            ' Visual Basic's string "=" treats Nothing as equal to "", so a model value of Nothing
            ' hides the field here as well.
            If ParentGuardianEmail = "" Then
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

#End Region

#Region "--- ParentGuardianEmail Tool tip  -----------------------------------------"

  Public ReadOnly Property ParentGuardianEmail_ToolTip As String
    Get
      ' The user tooltip is looked up under the key "Email" rather than the property name, and the
      ' fallback is a language string keyed by the tooltip property's own name with an empty
      ' default.
      Dim fieldToolTip As String = UserDefinedToolTip("Email")
      If fieldToolTip = "" Then
        ' Default Tooltip not determined by user defined parameters - Insert Default Value Here
        fieldToolTip = XperiosLanguage.GetLanguageString(NameOf(ParentGuardianEmail_ToolTip), "")
      End If

      Return fieldToolTip
    End Get
  End Property

#End Region

#End Region

#Region "--- Mobile1 ----------------------------------------------------------------"

#Region "--- Value --- Read / Write --- With / Without Model  --------------------"

  <VSEditor("tblContact", NameOf(ViewModels.EventDelegate_SelectByEventViewModel.ParentGuardianMobile), MaxLength:=20)>
  Public Property ParentGuardianMobile As String
    Get
      ' Design-time placeholder text.
      If Bootstrapper.IsDesignMode = True Then
        Return "(Mobile1 Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.ParentGuardianMobile
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      ' Nothing is ignored here as well, so clearing needs an empty string; the old value is
      ' captured only once a model is known to exist.
      If value IsNot Nothing Then
        If ItemModel IsNot Nothing Then
          Dim OldValue As String = ItemModel.ParentGuardianMobile
          ' Both the value and its visibility are notified, because view mode hides this field
          ' when it is empty.
          If ChangePropertyValue(ItemModel.ParentGuardianMobile, value, NameOf(ViewModels.EventDelegate_SelectByEventViewModel.ParentGuardianMobile)) Then
            RaisePropertyChanged(NameOf(ViewModels.EventDelegate_SelectByEventViewModel.ParentGuardianMobile))
            RaisePropertyChanged(NameOf(ViewModels.EventDelegate_SelectByEventViewModel.ParentGuardianMobile_Visible))
          End If
          ' Flags are set and the old value reported even when the assigned text equals the stored
          ' one.
          ItemModel.MarkAsModified()
          If Attached = True Then ParentCollection.Modified = True
          Modified = True
          PropertyModified(NameOf(ViewModels.EventDelegate_SelectByEventViewModel.ParentGuardianMobile), OldValue)
        End If
      End If
    End Set
  End Property

#End Region

#Region "--- Field Label  -----------------------------------------------------------"

  Public ReadOnly Property ParentGuardianMobile_Label As String
    Get
      Dim fieldLabel As String = ""
      If UserGetLabelDsc(NameOf(ParentGuardianMobile), fieldLabel) = False Then
        fieldLabel = XperiosLanguage.GetLanguageString(NameOf(ParentGuardianMobile), "Parent Guardian Mobile")
      End If
      Return fieldLabel
    End Get
  End Property

#End Region

#Region "--- Visiblity --- Read Only --------------------------------------------------"

  Public ReadOnly Property ParentGuardianMobile_Visible As Boolean
    Get
      ' Under Undetermined, view mode hides an empty or Nothing mobile value through VB string
      ' equality, and edit modes always show it.
      Dim checkVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(ParentGuardianMobile))

      Select Case checkVisibility
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Undetermined
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
            If ParentGuardianMobile = "" Then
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

#End Region

#Region "--- ParentGuardianMobile Tool tip  ------------------------------------------"

  Public ReadOnly Property ParentGuardianMobile_ToolTip As String
    Get
      ' The user tooltip is keyed by "Mobile1", not the property name, and there is no
      ' language-string fallback, so the default is empty.
      Dim fieldToolTip As String = UserDefinedToolTip("Mobile1")
      If fieldToolTip = "" Then
        ' Default Tooltip not determined by user defined parameters - Insert Default Value Here
        fieldToolTip = ""
      End If

      Return fieldToolTip
    End Get
  End Property

#End Region

#End Region

#Region "--- FirstName --------------------------------------------------------------"

#Region "--- Value --- Read / Write --- With / Without Model  --------------------"

  <VSEditor("tblContact", NameOf(ViewModels.EventDelegate_SelectByEventViewModel.PupilFirstName), MaxLength:=30)>
  Public Property PupilFirstName As String
    Get
      ' Design-time placeholder text.
      If Bootstrapper.IsDesignMode = True Then
        Return "(FirstName Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.PupilFirstName
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      ' Nothing assignments are ignored, so the stored first name stays as it was.
      If value IsNot Nothing Then
        If ItemModel IsNot Nothing Then
          Dim OldValue As String = ItemModel.PupilFirstName
          ' Only the value is notified, with no event for PupilFirstName_Visible, so a bound
          ' visibility reflects a new emptiness state only when it is read again.
          If ChangePropertyValue(ItemModel.PupilFirstName, value, NameOf(ViewModels.EventDelegate_SelectByEventViewModel.PupilFirstName)) Then
            RaisePropertyChanged(NameOf(ViewModels.EventDelegate_SelectByEventViewModel.PupilFirstName))
          End If
          ' Modified state is recorded on every non-Nothing assignment while a model exists.
          ItemModel.MarkAsModified()
          If Attached = True Then ParentCollection.Modified = True
          Modified = True
          PropertyModified(NameOf(ViewModels.EventDelegate_SelectByEventViewModel.PupilFirstName), OldValue)
        End If
      End If
    End Set
  End Property

#End Region

#Region "--- Field Label  -----------------------------------------------------------"

  Public ReadOnly Property PupilFirstName_Label As String
    Get
      Dim fieldLabel As String = ""
      If UserGetLabelDsc(NameOf(PupilFirstName), fieldLabel) = False Then
        fieldLabel = XperiosLanguage.GetLanguageString(NameOf(PupilFirstName), "Pupil First Name")
      End If
      Return fieldLabel
    End Get
  End Property

#End Region

#Region "--- Visiblity --- Read Only --------------------------------------------------"

  Public ReadOnly Property PupilFirstName_Visible As Boolean
    Get
      ' Under Undetermined, view mode hides an empty first name and every other mode shows it.
      Dim checkVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(PupilFirstName))

      Select Case checkVisibility
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Undetermined
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
            If PupilFirstName = "" Then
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

#End Region

#Region "--- PupilFirstName Tool tip  ------------------------------------------------"

  Public ReadOnly Property PupilFirstName_ToolTip As String
    Get
      ' The tooltip is keyed by "FirstName"; the fallback is a language string under the tooltip
      ' property's name with an empty default.
      Dim fieldToolTip As String = UserDefinedToolTip("FirstName")
      If fieldToolTip = "" Then
        ' Default Tooltip not determined by user defined parameters - Insert Default Value Here
        fieldToolTip = XperiosLanguage.GetLanguageString(NameOf(PupilFirstName_ToolTip), "")
      End If

      Return fieldToolTip
    End Get
  End Property

#End Region

#End Region

#Region "--- PupilID ---------------------------------------------------------------"

#Region "--- Property  --------------------------------------------------------------"

  <VSEditor("tblPupil", NameOf(ViewModels.EventDelegate_SelectByEventViewModel.PupilID))>
  Public Property PupilID As Guid
    Get
      ' Design-time placeholder identifier.
      If Bootstrapper.IsDesignMode = True Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.PupilID
      Else
        ' With no model this yields the default Guid value.
        Return Nothing
      End If
    End Get
    Set(value As Guid)
      ' Write-through with notification of the value only; the modified flags and PropertyModified
      ' follow on every assignment while a model exists.
      If ItemModel IsNot Nothing Then
        Dim OldValue As Guid = ItemModel.PupilID
        If ChangePropertyValue(ItemModel.PupilID, value, NameOf(ViewModels.EventDelegate_SelectByEventViewModel.PupilID)) Then
          RaisePropertyChanged(NameOf(ViewModels.EventDelegate_SelectByEventViewModel.PupilID))
        End If
        ItemModel.MarkAsModified()
        If Attached = True Then ParentCollection.Modified = True
        Modified = True
        PropertyModified(NameOf(ViewModels.EventDelegate_SelectByEventViewModel.PupilID), OldValue)
      End If
    End Set
  End Property

#End Region

#Region "--- Field Label  -----------------------------------------------------------"

  Public ReadOnly Property PupilID_Label As String
    Get
      Dim fieldLabel As String = ""
      If UserGetLabelDsc(NameOf(PupilID), fieldLabel) = False Then
        fieldLabel = XperiosLanguage.GetLanguageString(NameOf(PupilID), "Pupil ID")
      End If
      Return fieldLabel
    End Get
  End Property

#End Region

#Region "--- Visiblity --- Read Only --------------------------------------------------"

  ''' <summary>
  ''' Both view-mode branches return True, so only the user hook can hide this field.
  ''' </summary>
  Public ReadOnly Property PupilID_Visible As Boolean
    Get
      Dim checkVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(PupilID))

      Select Case checkVisibility
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Undetermined
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
            Return True
          Else
            Return True
          End If
      End Select
      Return False

    End Get
  End Property

#End Region

#Region "--- PupilID Tool tip  -----------------------------------------------------"

  Public ReadOnly Property PupilID_ToolTip As String
    Get
      ' No built-in default tooltip, so the result is empty unless the user hook supplies text.
      Dim fieldToolTip As String = UserDefinedToolTip(NameOf(PupilID))
      If fieldToolTip = "" Then
        ' Default Tooltip not determined by user defined parameters - Insert Default Value Here
        fieldToolTip = ""
      End If

      Return fieldToolTip
    End Get
  End Property

#End Region

#End Region

#Region "--- LastName --------------------------------------------------------------"

#Region "--- Value --- Read / Write --- With / Without Model  --------------------"

  <VSEditor("tblContact", NameOf(ViewModels.EventDelegate_SelectByEventViewModel.PupilLastName), MaxLength:=30)>
  Public Property PupilLastName As String
    Get
      ' Design-time placeholder text.
      If Bootstrapper.IsDesignMode = True Then
        Return "(LastName Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.PupilLastName
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      ' Nothing is ignored; with a model present the old value is kept for PropertyModified before
      ' the write.
      If value IsNot Nothing Then
        If ItemModel IsNot Nothing Then
          Dim OldValue As String = ItemModel.PupilLastName
          ' Only the value event is raised, so PupilLastName_Visible is not re-notified when the
          ' name becomes empty or non-empty.
          If ChangePropertyValue(ItemModel.PupilLastName, value, NameOf(ViewModels.EventDelegate_SelectByEventViewModel.PupilLastName)) Then
            RaisePropertyChanged(NameOf(ViewModels.EventDelegate_SelectByEventViewModel.PupilLastName))
          End If
          ItemModel.MarkAsModified()
          If Attached = True Then ParentCollection.Modified = True
          Modified = True
          PropertyModified(NameOf(ViewModels.EventDelegate_SelectByEventViewModel.PupilLastName), OldValue)
        End If
      End If
    End Set
  End Property

#End Region

#Region "--- Field Label  -----------------------------------------------------------"

  Public ReadOnly Property PupilLastName_Label As String
    Get
      Dim fieldLabel As String = ""
      If UserGetLabelDsc(NameOf(PupilLastName), fieldLabel) = False Then
        fieldLabel = XperiosLanguage.GetLanguageString(NameOf(PupilLastName), "Pupil Last Name")
      End If
      Return fieldLabel
    End Get
  End Property

#End Region

#Region "--- Visiblity --- Read Only --------------------------------------------------"

  Public ReadOnly Property PupilLastName_Visible As Boolean
    Get
      ' Under Undetermined, view mode hides an empty last name and other modes show it.
      Dim checkVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(PupilLastName))

      Select Case checkVisibility
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Undetermined
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
            If PupilLastName = "" Then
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

#End Region

#Region "--- PupilLastName Tool tip  -------------------------------------------------"

  Public ReadOnly Property PupilLastName_ToolTip As String
    Get
      ' Keyed by "LastName" for the user tooltip, with a fallback language string named after this
      ' tooltip property and an empty default.
      Dim fieldToolTip As String = UserDefinedToolTip("LastName")
      If fieldToolTip = "" Then
        ' Default Tooltip not determined by user defined parameters - Insert Default Value Here
        fieldToolTip = XperiosLanguage.GetLanguageString(NameOf(PupilLastName_ToolTip), "")
      End If

      Return fieldToolTip
    End Get
  End Property

#End Region

#End Region

#Region "--- Status ----------------------------------------------------------------"

#Region "--- Value --- Read / Write --- With / Without Model  -----------------------"

  <VSEditor("tblEventDelegate", NameOf(ViewModels.EventDelegate_SelectByEventViewModel.Status), MaxLength:=1)>
  Public Property Status As String
    Get
      ' Design-time placeholder text.
      If Bootstrapper.IsDesignMode = True Then
        Return "(Status Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.Status
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      ' Nothing leaves the status unchanged; any other string goes through ChangePropertyValue and
      ' then always sets the modified flags.
      If value IsNot Nothing Then
        If ItemModel IsNot Nothing Then
          Dim OldValue As String = ItemModel.Status
          ' Only the value is notified, even though Status_Visible depends on whether Status is
          ' empty.
          If ChangePropertyValue(ItemModel.Status, value, NameOf(ViewModels.EventDelegate_SelectByEventViewModel.Status)) Then
            RaisePropertyChanged(NameOf(ViewModels.EventDelegate_SelectByEventViewModel.Status))
          End If
          ItemModel.MarkAsModified()
          If Attached = True Then ParentCollection.Modified = True
          Modified = True
          PropertyModified(NameOf(ViewModels.EventDelegate_SelectByEventViewModel.Status), OldValue)
        End If
      End If
    End Set
  End Property

#End Region

#Region "--- Field Label  -----------------------------------------------------------"

  Public ReadOnly Property Status_Label As String
    Get
      Dim fieldLabel As String = ""
      If UserGetLabelDsc(NameOf(Status), fieldLabel) = False Then
        fieldLabel = XperiosLanguage.GetLanguageString(NameOf(Status), "Status")
      End If
      Return fieldLabel
    End Get
  End Property

#End Region

#Region "--- Visiblity --- Read Only --------------------------------------------------"

  Public ReadOnly Property Status_Visible As Boolean
    Get
      ' Under Undetermined, view mode hides an empty or Nothing status and edit modes show it.
      Dim checkVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(Status))

      Select Case checkVisibility
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Undetermined
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
            If Status = "" Then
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

#End Region

#Region "--- Status Tool tip  -----------------------------------------------------"

  Public ReadOnly Property Status_ToolTip As String
    Get
      ' Unlike the other string fields, the user tooltip key here is the property name itself; the
      ' fallback is the language string for "Status_ToolTip" with an empty default.
      Dim fieldToolTip As String = UserDefinedToolTip(NameOf(Status))
      If fieldToolTip = "" Then
        ' Default Tooltip not determined by user defined parameters - Insert Default Value Here
        fieldToolTip = XperiosLanguage.GetLanguageString(NameOf(Status_ToolTip), "")
      End If

      Return fieldToolTip
    End Get
  End Property

#End Region

#End Region

#End Region

#Region "--- ParentViewModel --------------------------------------------------------"

  ''' <summary>
  ''' Passes through the parent collection's updateable view model and returns Nothing when there is
  ''' no parent, as for any design-mode instance.
  ''' </summary>
  Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
    Get
      If ParentCollection Is Nothing Then Return Nothing
      Return ParentCollection.ParentUpdateableViewModel
    End Get
  End Property

#End Region

#Region "--- ParentContainerViewModel --------------------------------------------------------"

  ''' <summary>
  ''' Passes through the parent collection's container view model, and is likewise Nothing without a
  ''' parent.
  ''' </summary>
  Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
    Get
      If ParentCollection Is Nothing Then Return Nothing
      Return ParentCollection.ParentContainerViewModel
    End Get
  End Property

#End Region

#Region "--- New ---------------------------------------------------------------------"

  ''' <summary>
  ''' In design mode no parent is set and nothing is attached; otherwise the item links to its
  ''' collection and, when Attach is True, joins its VmList so setters also flag the collection as
  ''' modified.
  ''' </summary>
  Public Sub New(ParentCollection As EventDelegate_SelectByEventViewModelCollection, Attach As Boolean)
    If Bootstrapper.IsDesignMode = False Then
      ParentListCollection = ParentCollection

      Attached = Attach
      If Attach = True Then
        ' Me. is required because the parameter shadows the property; the property reads
        ' ParentListCollection, which was assigned just above, so this resolves to the same
        ' collection.
        Me.ParentCollection.VmList.Add(Me)
      End If
    End If

    ' Set before InitialiseViewModel, which runs last, so by then the parent link, the attached
    ' flag and this description are all in place.
    ItemTypeDsc = "EventDelegate_SelectByEvents"

    InitialiseViewModel()

  End Sub

#End Region

#Region "--- Design Mode Items -------------------------------------------------------"

  ''' <summary>
  ''' Each read builds a fresh collection, view model and model. In design mode the constructor
  ''' ignores the collection, so the instance has no parent and the getters return their placeholder
  ''' values.
  ''' </summary>
  Public Shared ReadOnly Property EventDelegate_SelectByEventViewModel_DesignMode As EventDelegate_SelectByEventViewModel
    Get
      Dim vm As New EventDelegate_SelectByEventViewModel(New EventDelegate_SelectByEventViewModelCollection, True)
      Dim MockItemModel As New EventDelegate_SelectByEventModel
      ' Assigned through ItemModelBase, the same storage the shadowing ItemModel property reads,
      ' so outside design mode the getters return the freshly constructed model's values.
      vm.ItemModelBase = MockItemModel
      Return vm
    End Get
  End Property

#End Region

End Class
