' Wraps one activity record model so a list row can bind to it. Each model field has a property
' plus companion _Label, _Visible and _ToolTip properties, and some also have _IsChecked or
' _Formatted. Getters read from ItemModel and return fixed sample values in design mode. Setters
' write through ChangePropertyValue, raise change notifications, mark the model, this item and,
' when attached, the parent collection as modified, and then report the old value through
' PropertyModified. Companion properties ask the User* hooks first and fall back to built-in text
' or rules.
Imports Zendevio.Models
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums

''' <summary>
''' One row of the activity list. Edits made through its properties mark both this item and, when
''' Attached, its ParentCollection as modified.
''' </summary>
Public Class Activity_SelectByContactIDViewModel
  Inherits ListItemBaseViewModel

  ''' <summary>
  ''' The constructor sets this only outside design mode. The Parent* properties near the end guard
  ''' against Nothing, but every setter reads it whenever Attached is True.
  ''' </summary>
  Public Property ParentCollection As Activity_SelectByContactIDViewModelCollection

  ''' <summary>
  ''' Overloads hides the base member by name and gives a typed view over ItemModelBase. CType
  ''' returns Nothing for an empty base and raises InvalidCastException if the base holds a model of
  ''' another type.
  ''' </summary>
  Overloads Property ItemModel As [Activity_SelectByContactIDModel]
    Get
      Return CType(ItemModelBase, Activity_SelectByContactIDModel)
    End Get
    Set(value As [Activity_SelectByContactIDModel])
      ' Storing straight into ItemModelBase keeps a single backing object, so the base class and
      ' this typed property read the same model.
      ItemModelBase = value
    End Set
  End Property

#Region " Property Definitions and Support Code"

  <VSEditor("", "ServiceTypeCategory")>
  Public Property ServiceTypeCategory As Int32
  Get
    ' Design mode returns a fixed sample value so a designer can render the field without any
    ' model being loaded.
    If isDesignMode Then
      Return 1
    Else
      If ItemModel Is Nothing = False Then Return ItemModel.ServiceTypeCategory
      ' For an Int32 return, Nothing converts to 0, so a row with no model reads as category 0.
      Return Nothing
    End If
  End Get
  Set(value As Int32)
    ' Captured before the change so PropertyModified can be given the previous value. Like the
    ' other non-string setters, this reads ItemModel at once, so ItemModel must be assigned first
    ' or a NullReferenceException results.
    Dim CurrentValue = ItemModel.ServiceTypeCategory
    ' Only a True result from ChangePropertyValue raises the notification. The modified flags and
    ' PropertyModified below run even when the new value equals the old one.
    If ChangePropertyValue(ItemModel.ServiceTypeCategory, value, "ServiceTypeCategory") Then
      RaisePropertyChanged("ServiceTypeCategory")
    End If
    ' Marking runs in this order: the model first, then the parent collection if attached, then
    ' this view model, and finally the PropertyModified report carrying the old value.
    ItemModel.MarkAsModified()
    If Attached Then ParentCollection.Modified = True
    Modified = True
    PropertyModified("ServiceTypeCategory", CurrentValue, True)
  End Set
End Property
''' <summary>
''' UserGetLabelDsc gets first say. When it returns False, the label comes from
''' Language.GetLanguageString, keyed by the property name, with the spaced-out text "Service Type
''' Category" passed alongside.
''' </summary>
Public ReadOnly Property ServiceTypeCategory_Label As String
  Get
    Dim Label As String = ""
    If UserGetLabelDsc("ServiceTypeCategory", Label) = False Then
      Label = Language.GetLanguageString("ServiceTypeCategory", "Service Type Category")
    End If
    Return Label
  End Get
End Property
''' <summary>
''' UserCodeCheckVisibility decides outright for DefinitelyYes and DefinitelyNoWay. Only Maybe falls
''' through to the data-driven rule below, and any other result hides the field.
''' </summary>
Public ReadOnly Property ServiceTypeCategory_Visible As Boolean
  Get
    Select Case UserCodeCheckVisibility("ServiceTypeCategory")
      Case CheckVisibilityEnum.DefinitelyNoWay
        Return False
      Case CheckVisibilityEnum.DefinitelyYes
        Return True
      Case CheckVisibilityEnum.Maybe
        If ViewMode = ViewModeEnum.View Then
          ' Comparing an Int32 with Nothing compares it with 0. In View mode a category of 0 hides
          ' the field and 3 shows it. Outside View mode the field is shown whatever its value.
          If ServiceTypeCategory = Nothing Then Return False
          Return True
        Else
          Return True
        End If
      Case Else ' Nothing
        Return False
    End Select
  End Get
End Property

  Public ReadOnly Property ServiceTypeCategory_ToolTip As String
    Get
      ' VB treats Nothing as equal to an empty string, so a hook that returns either falls back to
      ' the generated prompt "Enter ServiceTypeCategory".
      Dim ToolTip As String = UserDefinedToolTip("ServiceTypeCategory")
      If ToolTip = "" Then ToolTip = "Enter ServiceTypeCategory"
      Return ToolTip
    End Get
  End Property

  <VSEditor("", "Booker")>
  Public Property Booker As System.Nullable(Of Guid)
  Get
    If isDesignMode Then
      Return Guid.Parse("00000000-0000-0000-0000-000000000000")
    Else
      ' With a model present, the result mirrors ItemModel.Booker, either its value or an empty
      ' Nullable. With no model, the getter also returns an empty Nullable.
      If ItemModel Is Nothing = False Then
        If ItemModel.Booker.HasValue Then
          Return ItemModel.Booker
        Else
          Return Nothing
        End If
      End If
      Return Nothing
    End If
  End Get
  Set(value As System.Nullable(Of Guid))
    ' The prior Nullable value, which may be empty, is what PropertyModified receives, even if
    ' ChangePropertyValue reports no change.
    Dim CurrentValue = ItemModel.Booker
    If ChangePropertyValue(ItemModel.Booker, value, "Booker") Then
      RaisePropertyChanged("Booker")
    End If
    ItemModel.MarkAsModified()
    If Attached Then ParentCollection.Modified = True
    Modified = True
    PropertyModified("Booker", CurrentValue, True)
  End Set
End Property
Public ReadOnly Property Booker_Label As String
  Get
    Dim Label As String = ""
    If UserGetLabelDsc("Booker", Label) = False Then
      Label = Language.GetLanguageString("Booker", "Booker")
    End If
    Return Label
  End Get
End Property
''' <summary>
''' Reports whether Booker holds a value, so a check box can be bound to this optional field.
''' </summary>
Public Property Booker_IsChecked As Boolean
  Get
    Return Booker.HasValue
  End Get
  Set(value As Boolean)
    Dim CurrentValue = Booker.HasValue
    ' Unchecking clears Booker through its own setter, which carries the Booker notification and
    ' the modified flags. A True value makes no change to Booker, so the getter keeps reporting
    ' Booker.HasValue.
    If value = False Then
      Booker = Nothing
    Else
    End If
    ' Booker_Visible is raised as well because, in View mode, its result depends on whether Booker
    ' has a value.
    RaisePropertyChanged("Booker_IsChecked")
    RaisePropertyChanged("Booker_Visible")
    ' CurrentValue here is the HasValue state before the change, not the Guid itself.
    PropertyModified("Booker_IsChecked", CurrentValue, True)
  End Set
End Property
Public ReadOnly Property Booker_Visible As Boolean
  Get
    Select Case UserCodeCheckVisibility("Booker")
      Case CheckVisibilityEnum.DefinitelyNoWay
        Return False
      Case CheckVisibilityEnum.DefinitelyYes
        Return True
      Case CheckVisibilityEnum.Maybe
        If ViewMode = ViewModeEnum.View Then
          ' In View mode an empty Booker is hidden. In the other modes it stays visible so that a
          ' value can be entered.
          If Booker.HasValue = False Then Return False
          Return True
        Else
          Return True
        End If
      Case Else ' Nothing
        Return False
    End Select
  End Get
End Property

  Public ReadOnly Property Booker_ToolTip As String
    Get
      Dim ToolTip As String = UserDefinedToolTip("Booker")
      If ToolTip = "" Then ToolTip = "Enter Booker"
      Return ToolTip
    End Get
  End Property

  <VSEditor("", "Debtor")>
  Public Property Debtor As System.Nullable(Of Guid)
  Get
    If isDesignMode Then
      Return Guid.Parse("00000000-0000-0000-0000-000000000000")
    Else
      If ItemModel Is Nothing = False Then
        If ItemModel.Debtor.HasValue Then
          Return ItemModel.Debtor
        Else
          Return Nothing
        End If
      End If
      Return Nothing
    End If
  End Get
  Set(value As System.Nullable(Of Guid))
    ' This setter needs ItemModel to be assigned. The old Debtor value is kept so it can be
    ' reported after the write.
    Dim CurrentValue = ItemModel.Debtor
    If ChangePropertyValue(ItemModel.Debtor, value, "Debtor") Then
      RaisePropertyChanged("Debtor")
    End If
    ItemModel.MarkAsModified()
    If Attached Then ParentCollection.Modified = True
    Modified = True
    PropertyModified("Debtor", CurrentValue, True)
  End Set
End Property
Public ReadOnly Property Debtor_Label As String
  Get
    Dim Label As String = ""
    If UserGetLabelDsc("Debtor", Label) = False Then
      Label = Language.GetLanguageString("Debtor", "Debtor")
    End If
    Return Label
  End Get
End Property
Public Property Debtor_IsChecked As Boolean
  Get
    Return Debtor.HasValue
  End Get
  Set(value As Boolean)
    Dim CurrentValue = Debtor.HasValue
    ' Clearing goes through the Debtor setter, so one uncheck raises the Debtor notification in
    ' addition to the two raised below.
    If value = False Then
      Debtor = Nothing
    Else
    End If
    RaisePropertyChanged("Debtor_IsChecked")
    RaisePropertyChanged("Debtor_Visible")
    PropertyModified("Debtor_IsChecked", CurrentValue, True)
  End Set
End Property
Public ReadOnly Property Debtor_Visible As Boolean
  Get
    Select Case UserCodeCheckVisibility("Debtor")
      Case CheckVisibilityEnum.DefinitelyNoWay
        Return False
      Case CheckVisibilityEnum.DefinitelyYes
        Return True
      Case CheckVisibilityEnum.Maybe
        If ViewMode = ViewModeEnum.View Then
          ' A Debtor with no value is hidden only in View mode. For example, a row with no Debtor
          ' shows the field in edit mode but not in view mode.
          If Debtor.HasValue = False Then Return False
          Return True
        Else
          Return True
        End If
      Case Else ' Nothing
        Return False
    End Select
  End Get
End Property

  Public ReadOnly Property Debtor_ToolTip As String
    Get
      Dim ToolTip As String = UserDefinedToolTip("Debtor")
      If ToolTip = "" Then ToolTip = "Enter Debtor"
      Return ToolTip
    End Get
  End Property

  <VSEditor("", "ServiceType")>
  Public Property ServiceType As Guid
  Get
    If isDesignMode Then
      Return Guid.Parse("00000000-0000-0000-0000-000000000000")
    Else
      If ItemModel Is Nothing = False Then Return ItemModel.ServiceType
      ' Nothing converts to the default Guid value when no model is loaded, because Guid is not
      ' nullable here.
      Return Nothing
    End If
  End Get
  Set(value As Guid)
    Dim CurrentValue = ItemModel.ServiceType
    If ChangePropertyValue(ItemModel.ServiceType, value, "ServiceType") Then
      RaisePropertyChanged("ServiceType")
    End If
    ItemModel.MarkAsModified()
    If Attached Then ParentCollection.Modified = True
    Modified = True
    PropertyModified("ServiceType", CurrentValue, True)
  End Set
End Property
Public ReadOnly Property ServiceType_Label As String
  Get
    Dim Label As String = ""
    If UserGetLabelDsc("ServiceType", Label) = False Then
      Label = Language.GetLanguageString("ServiceType", "Service Type")
    End If
    Return Label
  End Get
End Property
Public ReadOnly Property ServiceType_Visible As Boolean
  Get
    Select Case UserCodeCheckVisibility("ServiceType")
      Case CheckVisibilityEnum.DefinitelyNoWay
        Return False
      Case CheckVisibilityEnum.DefinitelyYes
        Return True
      Case CheckVisibilityEnum.Maybe
        ' Under Maybe both branches return True. ServiceType is therefore shown in every view mode
        ' unless the hook says DefinitelyNoWay or returns an unlisted result.
        If ViewMode = ViewModeEnum.View Then
          Return True
        Else
          Return True
        End If
      Case Else ' Nothing
        Return False
    End Select
  End Get
End Property

  Public ReadOnly Property ServiceType_ToolTip As String
    Get
      Dim ToolTip As String = UserDefinedToolTip("ServiceType")
      If ToolTip = "" Then ToolTip = "Enter ServiceType"
      Return ToolTip
    End Get
  End Property

  <VSEditor("", "ActivityID")>
  Public Property ActivityID As Guid
  Get
    If isDesignMode Then
      Return Guid.Parse("00000000-0000-0000-0000-000000000000")
    Else
      If ItemModel Is Nothing = False Then Return ItemModel.ActivityID
      Return Nothing
    End If
  End Get
  Set(value As Guid)
    ' The old ActivityID is captured before ChangePropertyValue so that PropertyModified receives
    ' the value from before the write.
    Dim CurrentValue = ItemModel.ActivityID
    If ChangePropertyValue(ItemModel.ActivityID, value, "ActivityID") Then
      RaisePropertyChanged("ActivityID")
    End If
    ItemModel.MarkAsModified()
    If Attached Then ParentCollection.Modified = True
    Modified = True
    PropertyModified("ActivityID", CurrentValue, True)
  End Set
End Property
Public ReadOnly Property ActivityID_Label As String
  Get
    Dim Label As String = ""
    If UserGetLabelDsc("ActivityID", Label) = False Then
      Label = Language.GetLanguageString("ActivityID", "Activity ID")
    End If
    Return Label
  End Get
End Property
Public ReadOnly Property ActivityID_Visible As Boolean
  Get
    Select Case UserCodeCheckVisibility("ActivityID")
      Case CheckVisibilityEnum.DefinitelyNoWay
        Return False
      Case CheckVisibilityEnum.DefinitelyYes
        Return True
      Case CheckVisibilityEnum.Maybe
        ' As with ServiceType, Maybe shows ActivityID in View mode and edit modes alike. The value
        ' is never tested here.
        If ViewMode = ViewModeEnum.View Then
          Return True
        Else
          Return True
        End If
      Case Else ' Nothing
        Return False
    End Select
  End Get
End Property

  Public ReadOnly Property ActivityID_ToolTip As String
    Get
      Dim ToolTip As String = UserDefinedToolTip("ActivityID")
      If ToolTip = "" Then ToolTip = "Enter ActivityID"
      Return ToolTip
    End Get
  End Property

  Public ReadOnly Property ApplicationDateTime_Formatted As String
    Get
      Dim FormattedValue As String = ""
      ' A True result from UserGetFormattedValue means the hook supplied the text. Otherwise an
      ' empty date gives an empty string, and a date is formatted as day-month-year using the
      ' current UI culture, so 1 Jan 2000 becomes "01-Jan-00" under an English culture.
      If UserGetFormattedValue("ApplicationDateTime", FormattedValue) = False Then
        If ApplicationDateTime.HasValue Then _
          FormattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ApplicationDateTime)
      End If
      Return FormattedValue
    End Get
  End Property
  <VSEditor("", "ApplicationDateTime")>
  Public Property ApplicationDateTime As System.Nullable(Of Date)
  Get
    If isDesignMode Then
      ' CDate parses this text using the current culture to produce the design-time sample date.
      Return CDate("01-Jan-2000")
    Else
      If ItemModel Is Nothing = False Then
        If ItemModel.ApplicationDateTime.HasValue Then
          Return ItemModel.ApplicationDateTime
        Else
          Return Nothing
        End If
      End If
      Return Nothing
    End If
  End Get
  Set(value As System.Nullable(Of Date))
    Dim CurrentValue = ItemModel.ApplicationDateTime
    ' The _Formatted text is derived from this value, so it is raised alongside it. Both
    ' notifications are skipped together when ChangePropertyValue reports no change.
    If ChangePropertyValue(ItemModel.ApplicationDateTime, value, "ApplicationDateTime") Then
      RaisePropertyChanged("ApplicationDateTime")
      RaisePropertyChanged("ApplicationDateTime_Formatted")
    End If
    ItemModel.MarkAsModified()
    If Attached Then ParentCollection.Modified = True
    Modified = True
    PropertyModified("ApplicationDateTime", CurrentValue, True)
  End Set
End Property
Public ReadOnly Property ApplicationDateTime_Label As String
  Get
    Dim Label As String = ""
    If UserGetLabelDsc("ApplicationDateTime", Label) = False Then
      Label = Language.GetLanguageString("ApplicationDateTime", "Application Date Time")
    End If
    Return Label
  End Get
End Property
Public Property ApplicationDateTime_IsChecked As Boolean
  Get
    Return ApplicationDateTime.HasValue
  End Get
  Set(value As Boolean)
    Dim CurrentValue = ApplicationDateTime.HasValue
    If value = False Then
      ApplicationDateTime = Nothing
    Else
      ' Checking the box sets today's date at midnight, replacing any date already held.
      ' Unchecking clears it. Both paths go through the ApplicationDateTime setter and its
      ' modified flags.
      ApplicationDateTime = Date.Now.Date
    End If
    RaisePropertyChanged("ApplicationDateTime_IsChecked")
    ' Visibility is re-raised because in View mode it depends on HasValue, which has just changed.
    RaisePropertyChanged("ApplicationDateTime_Visible")
    PropertyModified("ApplicationDateTime_IsChecked", CurrentValue, True)
  End Set
End Property
Public ReadOnly Property ApplicationDateTime_Visible As Boolean
  Get
    Select Case UserCodeCheckVisibility("ApplicationDateTime")
      Case CheckVisibilityEnum.DefinitelyNoWay
        Return False
      Case CheckVisibilityEnum.DefinitelyYes
        Return True
      Case CheckVisibilityEnum.Maybe
        If ViewMode = ViewModeEnum.View Then
          ' In View mode a missing date hides the field. Any set date, including the sample 1 Jan
          ' 2000, shows it.
          If ApplicationDateTime.HasValue = False Then Return False
          Return True
        Else
          Return True
        End If
      Case Else ' Nothing
        Return False
    End Select
  End Get
End Property

  Public ReadOnly Property ApplicationDateTime_ToolTip As String
    Get
      Dim ToolTip As String = UserDefinedToolTip("ApplicationDateTime")
      If ToolTip = "" Then ToolTip = "Enter ApplicationDateTime"
      Return ToolTip
    End Get
  End Property

  <VSEditor("", "ApplicationRef", MaxLength:=20)>
  Public Property ApplicationRef As String
  Get
    If isDesignMode Then
      Return "(ApplicationRef Value)"
    Else
      If ItemModel Is Nothing = False Then Return ItemModel.ApplicationRef
      Return Nothing
    End If
  End Get
  Set(value As String)
    ' Assigning Nothing is ignored entirely: no write, no notification, no modified flags and no
    ' PropertyModified call. An empty string is still written like any other text.
    If value IsNot Nothing Then
      Dim CurrentValue = ItemModel.ApplicationRef
      If ChangePropertyValue(ItemModel.ApplicationRef, value, "ApplicationRef") Then
      RaisePropertyChanged("ApplicationRef")
      End If
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("ApplicationRef", CurrentValue, True)
    End If
  End Set
End Property
Public ReadOnly Property ApplicationRef_Label As String
  Get
    Dim Label As String = ""
    If UserGetLabelDsc("ApplicationRef", Label) = False Then
      Label = Language.GetLanguageString("ApplicationRef", "Application Ref")
    End If
    Return Label
  End Get
End Property
Public ReadOnly Property ApplicationRef_Visible As Boolean
  Get
    Select Case UserCodeCheckVisibility("ApplicationRef")
      Case CheckVisibilityEnum.DefinitelyNoWay
        Return False
      Case CheckVisibilityEnum.DefinitelyYes
        Return True
      Case CheckVisibilityEnum.Maybe
        If ViewMode = ViewModeEnum.View Then
          ' In VB string comparison Nothing equals "", so in View mode a missing or empty
          ' reference hides the field and any non-empty one shows it.
          If ApplicationRef = "" Then Return False
          Return True
        Else
          Return True
        End If
      Case Else ' Nothing
        Return False
    End Select
  End Get
End Property

  Public ReadOnly Property ApplicationRef_ToolTip As String
    Get
      Dim ToolTip As String = UserDefinedToolTip("ApplicationRef")
      If ToolTip = "" Then ToolTip = "Enter ApplicationRef"
      Return ToolTip
    End Get
  End Property


  <VSEditor("", "ActivityStatus", MaxLength:=1)> _
  Public Property ActivityStatus As String
  Get
    If isDesignMode Then
      Return "(ActivityStatus Value)"
    Else
      If ItemModel Is Nothing = False Then Return ItemModel.ActivityStatus
      Return Nothing
    End If
  End Get
  Set(value As String)
    ' As with ApplicationRef, a Nothing assignment skips the whole update. The attribute declares
    ' MaxLength 1, but this setter passes the value to ChangePropertyValue as given.
    If value IsNot Nothing Then
      Dim CurrentValue = ItemModel.ActivityStatus
      If ChangePropertyValue(ItemModel.ActivityStatus, value, "ActivityStatus") Then
      RaisePropertyChanged("ActivityStatus")
      End If
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("ActivityStatus", CurrentValue, True)
    End If
  End Set
End Property
Public ReadOnly Property ActivityStatus_Label As String
  Get
    Dim Label As String = ""
    If UserGetLabelDsc("ActivityStatus", Label) = False Then
      Label = Language.GetLanguageString("ActivityStatus", "Activity Status")
    End If
    Return Label
  End Get
End Property
Public ReadOnly Property ActivityStatus_Visible As Boolean
  Get
    Select Case UserCodeCheckVisibility("ActivityStatus")
      Case CheckVisibilityEnum.DefinitelyNoWay
        Return False
      Case CheckVisibilityEnum.DefinitelyYes
        Return True
      Case CheckVisibilityEnum.Maybe
        If ViewMode = ViewModeEnum.View Then
          ' An empty or missing status hides the field in View mode. Any status text makes it
          ' visible.
          If ActivityStatus = "" Then Return False
          Return True
        Else
          Return True
        End If
      Case Else ' Nothing
        Return False
    End Select
  End Get
End Property

  Public ReadOnly Property ActivityStatus_ToolTip As String
    Get
      Dim ToolTip As String = UserDefinedToolTip("ActivityStatus")
      If ToolTip = "" Then ToolTip = "Enter ActivityStatus"
      Return ToolTip
    End Get
  End Property


  <VSEditor("", "LeaveReasonInfo", MaxLength:=1000)> _
  Public Property LeaveReasonInfo As String
  Get
    If isDesignMode Then
      Return "(LeaveReasonInfo Value)"
    Else
      If ItemModel Is Nothing = False Then Return ItemModel.LeaveReasonInfo
      Return Nothing
    End If
  End Get
  Set(value As String)
    ' Nothing leaves the model and every modified flag untouched. Only a non-Nothing string, empty
    ' or not, reaches ChangePropertyValue and marks the row modified.
    If value IsNot Nothing Then
      Dim CurrentValue = ItemModel.LeaveReasonInfo
      If ChangePropertyValue(ItemModel.LeaveReasonInfo, value, "LeaveReasonInfo") Then
      RaisePropertyChanged("LeaveReasonInfo")
      End If
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("LeaveReasonInfo", CurrentValue, True)
    End If
  End Set
End Property
Public ReadOnly Property LeaveReasonInfo_Label As String
  Get
    Dim Label As String = ""
    If UserGetLabelDsc("LeaveReasonInfo", Label) = False Then
      Label = Language.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
    End If
    Return Label
  End Get
End Property
Public ReadOnly Property LeaveReasonInfo_Visible As Boolean
  Get
    Select Case UserCodeCheckVisibility("LeaveReasonInfo")
      Case CheckVisibilityEnum.DefinitelyNoWay
        Return False
      Case CheckVisibilityEnum.DefinitelyYes
        Return True
      Case CheckVisibilityEnum.Maybe
        If ViewMode = ViewModeEnum.View Then
          ' Hidden in View mode when there is no reason text. Always shown in edit modes so text
          ' can be typed.
          If LeaveReasonInfo = "" Then Return False
          Return True
        Else
          Return True
        End If
      Case Else ' Nothing
        Return False
    End Select
  End Get
End Property

  Public ReadOnly Property LeaveReasonInfo_ToolTip As String
    Get
      Dim ToolTip As String = UserDefinedToolTip("LeaveReasonInfo")
      If ToolTip = "" Then ToolTip = "Enter LeaveReasonInfo"
      Return ToolTip
    End Get
  End Property


  <VSEditor("", "PupilFirstName", MaxLength:=30)> _
  Public Property PupilFirstName As String
  Get
    If isDesignMode Then
      Return "(PupilFirstName Value)"
    Else
      If ItemModel Is Nothing = False Then Return ItemModel.PupilFirstName
      Return Nothing
    End If
  End Get
  Set(value As String)
    If value IsNot Nothing Then
      ' The previous first name is read before the write. This dereferences ItemModel, so a row
      ' whose model is unset fails here for any non-Nothing value.
      Dim CurrentValue = ItemModel.PupilFirstName
      If ChangePropertyValue(ItemModel.PupilFirstName, value, "PupilFirstName") Then
      RaisePropertyChanged("PupilFirstName")
      End If
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("PupilFirstName", CurrentValue, True)
    End If
  End Set
End Property
Public ReadOnly Property PupilFirstName_Label As String
  Get
    Dim Label As String = ""
    If UserGetLabelDsc("PupilFirstName", Label) = False Then
      Label = Language.GetLanguageString("PupilFirstName", "Pupil First Name")
    End If
    Return Label
  End Get
End Property
Public ReadOnly Property PupilFirstName_Visible As Boolean
  Get
    Select Case UserCodeCheckVisibility("PupilFirstName")
      Case CheckVisibilityEnum.DefinitelyNoWay
        Return False
      Case CheckVisibilityEnum.DefinitelyYes
        Return True
      Case CheckVisibilityEnum.Maybe
        If ViewMode = ViewModeEnum.View Then
          ' A first name of "" or Nothing hides the field in View mode. Outside View mode it is
          ' shown regardless.
          If PupilFirstName = "" Then Return False
          Return True
        Else
          Return True
        End If
      Case Else ' Nothing
        Return False
    End Select
  End Get
End Property

  Public ReadOnly Property PupilFirstName_ToolTip As String
    Get
      Dim ToolTip As String = UserDefinedToolTip("PupilFirstName")
      If ToolTip = "" Then ToolTip = "Enter PupilFirstName"
      Return ToolTip
    End Get
  End Property


  <VSEditor("", "PupilLastName", MaxLength:=30)> _
  Public Property PupilLastName As String
  Get
    If isDesignMode Then
      Return "(PupilLastName Value)"
    Else
      If ItemModel Is Nothing = False Then Return ItemModel.PupilLastName
      Return Nothing
    End If
  End Get
  Set(value As String)
    ' Same guard as the other string fields: Nothing returns without raising anything, and other
    ' values flow through ChangePropertyValue and the modified chain.
    If value IsNot Nothing Then
      Dim CurrentValue = ItemModel.PupilLastName
      If ChangePropertyValue(ItemModel.PupilLastName, value, "PupilLastName") Then
      RaisePropertyChanged("PupilLastName")
      End If
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("PupilLastName", CurrentValue, True)
    End If
  End Set
End Property
Public ReadOnly Property PupilLastName_Label As String
  Get
    Dim Label As String = ""
    If UserGetLabelDsc("PupilLastName", Label) = False Then
      Label = Language.GetLanguageString("PupilLastName", "Pupil Last Name")
    End If
    Return Label
  End Get
End Property
Public ReadOnly Property PupilLastName_Visible As Boolean
  Get
    Select Case UserCodeCheckVisibility("PupilLastName")
      Case CheckVisibilityEnum.DefinitelyNoWay
        Return False
      Case CheckVisibilityEnum.DefinitelyYes
        Return True
      Case CheckVisibilityEnum.Maybe
        If ViewMode = ViewModeEnum.View Then
          ' Blank last names are hidden in View mode only.
          If PupilLastName = "" Then Return False
          Return True
        Else
          Return True
        End If
      Case Else ' Nothing
        Return False
    End Select
  End Get
End Property

  Public ReadOnly Property PupilLastName_ToolTip As String
    Get
      Dim ToolTip As String = UserDefinedToolTip("PupilLastName")
      If ToolTip = "" Then ToolTip = "Enter PupilLastName"
      Return ToolTip
    End Get
  End Property

  <VSEditor("", "PupilID")>
  Public Property PupilID As Guid
  Get
    If isDesignMode Then
      Return Guid.Parse("00000000-0000-0000-0000-000000000000")
    Else
      If ItemModel Is Nothing = False Then Return ItemModel.PupilID
      Return Nothing
    End If
  End Get
  Set(value As Guid)
    ' PupilID is a plain Guid, so unlike the nullable fields it has no _IsChecked companion and no
    ' empty state to hide.
    Dim CurrentValue = ItemModel.PupilID
    If ChangePropertyValue(ItemModel.PupilID, value, "PupilID") Then
      RaisePropertyChanged("PupilID")
    End If
    ItemModel.MarkAsModified()
    If Attached Then ParentCollection.Modified = True
    Modified = True
    PropertyModified("PupilID", CurrentValue, True)
  End Set
End Property
Public ReadOnly Property PupilID_Label As String
  Get
    Dim Label As String = ""
    If UserGetLabelDsc("PupilID", Label) = False Then
      Label = Language.GetLanguageString("PupilID", "Pupil ID")
    End If
    Return Label
  End Get
End Property
Public ReadOnly Property PupilID_Visible As Boolean
  Get
    Select Case UserCodeCheckVisibility("PupilID")
      Case CheckVisibilityEnum.DefinitelyNoWay
        Return False
      Case CheckVisibilityEnum.DefinitelyYes
        Return True
      Case CheckVisibilityEnum.Maybe
        ' Maybe shows PupilID whatever the view mode, because there is no empty value to test for.
        If ViewMode = ViewModeEnum.View Then
          Return True
        Else
          Return True
        End If
      Case Else ' Nothing
        Return False
    End Select
  End Get
End Property

  Public ReadOnly Property PupilID_ToolTip As String
    Get
      Dim ToolTip As String = UserDefinedToolTip("PupilID")
      If ToolTip = "" Then ToolTip = "Enter PupilID"
      Return ToolTip
    End Get
  End Property

  <VSEditor("", "InvoiceTransID")>
  Public Property InvoiceTransID As System.Nullable(Of Guid)
  Get
    If isDesignMode Then
      Return Guid.Parse("00000000-0000-0000-0000-000000000000")
    Else
      If ItemModel Is Nothing = False Then
        If ItemModel.InvoiceTransID.HasValue Then
          Return ItemModel.InvoiceTransID
        Else
          Return Nothing
        End If
      End If
      Return Nothing
    End If
  End Get
  Set(value As System.Nullable(Of Guid))
    ' The prior Nullable value, possibly empty, is passed on to PropertyModified after the model
    ' has been marked modified.
    Dim CurrentValue = ItemModel.InvoiceTransID
    If ChangePropertyValue(ItemModel.InvoiceTransID, value, "InvoiceTransID") Then
      RaisePropertyChanged("InvoiceTransID")
    End If
    ItemModel.MarkAsModified()
    If Attached Then ParentCollection.Modified = True
    Modified = True
    PropertyModified("InvoiceTransID", CurrentValue, True)
  End Set
End Property
Public ReadOnly Property InvoiceTransID_Label As String
  Get
    Dim Label As String = ""
    If UserGetLabelDsc("InvoiceTransID", Label) = False Then
      Label = Language.GetLanguageString("InvoiceTransID", "Invoice Trans ID")
    End If
    Return Label
  End Get
End Property
Public Property InvoiceTransID_IsChecked As Boolean
  Get
    Return InvoiceTransID.HasValue
  End Get
  Set(value As Boolean)
    Dim CurrentValue = InvoiceTransID.HasValue
    ' False clears InvoiceTransID through its setter. True makes no change, so the box follows
    ' InvoiceTransID.HasValue.
    If value = False Then
      InvoiceTransID = Nothing
    Else
    End If
    RaisePropertyChanged("InvoiceTransID_IsChecked")
    RaisePropertyChanged("InvoiceTransID_Visible")
    PropertyModified("InvoiceTransID_IsChecked", CurrentValue, True)
  End Set
End Property
Public ReadOnly Property InvoiceTransID_Visible As Boolean
  Get
    Select Case UserCodeCheckVisibility("InvoiceTransID")
      Case CheckVisibilityEnum.DefinitelyNoWay
        Return False
      Case CheckVisibilityEnum.DefinitelyYes
        Return True
      Case CheckVisibilityEnum.Maybe
        If ViewMode = ViewModeEnum.View Then
          ' An InvoiceTransID without a value is hidden in View mode and shown in the other modes.
          If InvoiceTransID.HasValue = False Then Return False
          Return True
        Else
          Return True
        End If
      Case Else ' Nothing
        Return False
    End Select
  End Get
End Property

  Public ReadOnly Property InvoiceTransID_ToolTip As String
    Get
      Dim ToolTip As String = UserDefinedToolTip("InvoiceTransID")
      If ToolTip = "" Then ToolTip = "Enter InvoiceTransID"
      Return ToolTip
    End Get
  End Property

  <VSEditor("", "ActivityDsc", MaxLength:=100)> _
  Public Property ActivityDsc As String
  Get
    If isDesignMode Then
      Return "(ActivityDsc Value)"
    Else
      If ItemModel Is Nothing = False Then Return ItemModel.ActivityDsc
      Return Nothing
    End If
  End Get
  Set(value As String)
    If value IsNot Nothing Then
      Dim CurrentValue = ItemModel.ActivityDsc
      If ChangePropertyValue(ItemModel.ActivityDsc, value, "ActivityDsc") Then
      RaisePropertyChanged("ActivityDsc")
      End If
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("ActivityDsc", CurrentValue, True)
    End If
  End Set
End Property
Public ReadOnly Property ActivityDsc_Label As String
  Get
    Dim Label As String = ""
    If UserGetLabelDsc("ActivityDsc", Label) = False Then
      ' The fallback text here is "Activity", not the spaced-out property name that the other
      ' labels pass.
      Label = Language.GetLanguageString("ActivityDsc", "Activity")
    End If
    Return Label
  End Get
End Property
Public ReadOnly Property ActivityDsc_Visible As Boolean
  Get
    Select Case UserCodeCheckVisibility("ActivityDsc")
      Case CheckVisibilityEnum.DefinitelyNoWay
        Return False
      Case CheckVisibilityEnum.DefinitelyYes
        Return True
      Case CheckVisibilityEnum.Maybe
        If ViewMode = ViewModeEnum.View Then
          ' An empty or missing description hides the field in View mode.
          If ActivityDsc = "" Then Return False
          Return True
        Else
          Return True
        End If
      Case Else ' Nothing
        Return False
    End Select
  End Get
End Property

  Public ReadOnly Property ActivityDsc_ToolTip As String
    Get
      Dim ToolTip As String = UserDefinedToolTip("ActivityDsc")
      If ToolTip = "" Then ToolTip = "Enter ActivityDsc"
      Return ToolTip
    End Get
  End Property


  <VSEditor("", "ParentStatus", MaxLength:=1)> _
  Public Property ParentStatus As String
  Get
    If isDesignMode Then
      Return "(ParentStatus Value)"
    Else
      If ItemModel Is Nothing = False Then Return ItemModel.ParentStatus
      Return Nothing
    End If
  End Get
  Set(value As String)
    ' A Nothing value returns at once, so the old ParentStatus is neither replaced nor reported.
    If value IsNot Nothing Then
      Dim CurrentValue = ItemModel.ParentStatus
      If ChangePropertyValue(ItemModel.ParentStatus, value, "ParentStatus") Then
      RaisePropertyChanged("ParentStatus")
      End If
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("ParentStatus", CurrentValue, True)
    End If
  End Set
End Property
Public ReadOnly Property ParentStatus_Label As String
  Get
    Dim Label As String = ""
    If UserGetLabelDsc("ParentStatus", Label) = False Then
      Label = Language.GetLanguageString("ParentStatus", "Parent Status")
    End If
    Return Label
  End Get
End Property
Public ReadOnly Property ParentStatus_Visible As Boolean
  Get
    Select Case UserCodeCheckVisibility("ParentStatus")
      Case CheckVisibilityEnum.DefinitelyNoWay
        Return False
      Case CheckVisibilityEnum.DefinitelyYes
        Return True
      Case CheckVisibilityEnum.Maybe
        If ViewMode = ViewModeEnum.View Then
          ' In View mode ParentStatus shows only when it holds text. In other modes it is always
          ' shown.
          If ParentStatus = "" Then Return False
          Return True
        Else
          Return True
        End If
      Case Else ' Nothing
        Return False
    End Select
  End Get
End Property

  Public ReadOnly Property ParentStatus_ToolTip As String
    Get
      Dim ToolTip As String = UserDefinedToolTip("ParentStatus")
      If ToolTip = "" Then ToolTip = "Enter ParentStatus"
      Return ToolTip
    End Get
  End Property

  Public ReadOnly Property StartDate_Formatted As String
    Get
      Dim FormattedValue As String = ""
      ' This follows the same rule as ApplicationDateTime_Formatted: hook text wins, an empty date
      ' gives "", and otherwise the date is formatted as "dd-MMM-yy" under the current UI culture.
      If UserGetFormattedValue("StartDate", FormattedValue) = False Then
        If StartDate.HasValue Then _
          FormattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDate)
      End If
      Return FormattedValue
    End Get
  End Property
  <VSEditor("", "StartDate")>
  Public Property StartDate As System.Nullable(Of Date)
  Get
    If isDesignMode Then
      ' The fixed sample start date, parsed with CDate, lets the designer show a formatted date.
      Return CDate("01-Jan-2000")
    Else
      If ItemModel Is Nothing = False Then
        If ItemModel.StartDate.HasValue Then
          Return ItemModel.StartDate
        Else
          Return Nothing
        End If
      End If
      Return Nothing
    End If
  End Get
  Set(value As System.Nullable(Of Date))
    Dim CurrentValue = ItemModel.StartDate
    ' Both StartDate and StartDate_Formatted are raised only on a real change, so bound text
    ' refreshes together with the date.
    If ChangePropertyValue(ItemModel.StartDate, value, "StartDate") Then
      RaisePropertyChanged("StartDate")
      RaisePropertyChanged("StartDate_Formatted")
    End If
    ItemModel.MarkAsModified()
    If Attached Then ParentCollection.Modified = True
    Modified = True
    PropertyModified("StartDate", CurrentValue, True)
  End Set
End Property
Public ReadOnly Property StartDate_Label As String
  Get
    Dim Label As String = ""
    If UserGetLabelDsc("StartDate", Label) = False Then
      Label = Language.GetLanguageString("StartDate", "Start Date")
    End If
    Return Label
  End Get
End Property
Public Property StartDate_IsChecked As Boolean
  Get
    Return StartDate.HasValue
  End Get
  Set(value As Boolean)
    Dim CurrentValue = StartDate.HasValue
    If value = False Then
      StartDate = Nothing
    Else
      ' Checking stamps today's date with the time cleared, overwriting any earlier start date.
      ' Unchecking sets it to Nothing through the StartDate setter.
      StartDate = Date.Now.Date
    End If
    RaisePropertyChanged("StartDate_IsChecked")
    RaisePropertyChanged("StartDate_Visible")
    PropertyModified("StartDate_IsChecked", CurrentValue, True)
  End Set
End Property
Public ReadOnly Property StartDate_Visible As Boolean
  Get
    Select Case UserCodeCheckVisibility("StartDate")
      Case CheckVisibilityEnum.DefinitelyNoWay
        Return False
      Case CheckVisibilityEnum.DefinitelyYes
        Return True
      Case CheckVisibilityEnum.Maybe
        If ViewMode = ViewModeEnum.View Then
          ' A StartDate with no value is hidden in View mode. In edit modes it stays shown so a
          ' date can be chosen.
          If StartDate.HasValue = False Then Return False
          Return True
        Else
          Return True
        End If
      Case Else ' Nothing
        Return False
    End Select
  End Get
End Property

  Public ReadOnly Property StartDate_ToolTip As String
    Get
      Dim ToolTip As String = UserDefinedToolTip("StartDate")
      If ToolTip = "" Then ToolTip = "Enter StartDate"
      Return ToolTip
    End Get
  End Property

  <VSEditor("", "ParentArchive")>
  Public Property ParentArchive As Int32
  Get
    If isDesignMode Then
      Return 1
    Else
      If ItemModel Is Nothing = False Then Return ItemModel.ParentArchive
      ' Nothing converts to 0 for this Int32 result when no model is present.
      Return Nothing
    End If
  End Get
  Set(value As Int32)
    Dim CurrentValue = ItemModel.ParentArchive
    If ChangePropertyValue(ItemModel.ParentArchive, value, "ParentArchive") Then
      RaisePropertyChanged("ParentArchive")
    End If
    ItemModel.MarkAsModified()
    If Attached Then ParentCollection.Modified = True
    Modified = True
    PropertyModified("ParentArchive", CurrentValue, True)
  End Set
End Property
Public ReadOnly Property ParentArchive_Label As String
  Get
    Dim Label As String = ""
    If UserGetLabelDsc("ParentArchive", Label) = False Then
      Label = Language.GetLanguageString("ParentArchive", "Parent Archive")
    End If
    Return Label
  End Get
End Property
Public ReadOnly Property ParentArchive_Visible As Boolean
  Get
    Select Case UserCodeCheckVisibility("ParentArchive")
      Case CheckVisibilityEnum.DefinitelyNoWay
        Return False
      Case CheckVisibilityEnum.DefinitelyYes
        Return True
      Case CheckVisibilityEnum.Maybe
        If ViewMode = ViewModeEnum.View Then
          ' The Int32 is compared with 0. In View mode a ParentArchive of 0 hides the field and 1
          ' shows it.
          If ParentArchive = Nothing Then Return False
          Return True
        Else
          Return True
        End If
      Case Else ' Nothing
        Return False
    End Select
  End Get
End Property

  Public ReadOnly Property ParentArchive_ToolTip As String
    Get
      Dim ToolTip As String = UserDefinedToolTip("ParentArchive")
      If ToolTip = "" Then ToolTip = "Enter ParentArchive"
      Return ToolTip
    End Get
  End Property

  <VSEditor("", "ApplicantsRequireApproval")>
  Public Property ApplicantsRequireApproval As Int32
  Get
    If isDesignMode Then
      Return 1
    Else
      If ItemModel Is Nothing = False Then Return ItemModel.ApplicantsRequireApproval
      Return Nothing
    End If
  End Get
  Set(value As Int32)
    ' The old value is captured first so PropertyModified reports it. The modified chain runs
    ' whether or not ChangePropertyValue saw a change.
    Dim CurrentValue = ItemModel.ApplicantsRequireApproval
    If ChangePropertyValue(ItemModel.ApplicantsRequireApproval, value, "ApplicantsRequireApproval") Then
      RaisePropertyChanged("ApplicantsRequireApproval")
    End If
    ItemModel.MarkAsModified()
    If Attached Then ParentCollection.Modified = True
    Modified = True
    PropertyModified("ApplicantsRequireApproval", CurrentValue, True)
  End Set
End Property
Public ReadOnly Property ApplicantsRequireApproval_Label As String
  Get
    Dim Label As String = ""
    If UserGetLabelDsc("ApplicantsRequireApproval", Label) = False Then
      Label = Language.GetLanguageString("ApplicantsRequireApproval", "Applicants Require Approval")
    End If
    Return Label
  End Get
End Property
Public ReadOnly Property ApplicantsRequireApproval_Visible As Boolean
  Get
    Select Case UserCodeCheckVisibility("ApplicantsRequireApproval")
      Case CheckVisibilityEnum.DefinitelyNoWay
        Return False
      Case CheckVisibilityEnum.DefinitelyYes
        Return True
      Case CheckVisibilityEnum.Maybe
        If ViewMode = ViewModeEnum.View Then
          ' A value of 0 hides this field in View mode, and any non-zero value such as 1 shows it.
          If ApplicantsRequireApproval = Nothing Then Return False
          Return True
        Else
          Return True
        End If
      Case Else ' Nothing
        Return False
    End Select
  End Get
End Property

  Public ReadOnly Property ApplicantsRequireApproval_ToolTip As String
    Get
      Dim ToolTip As String = UserDefinedToolTip("ApplicantsRequireApproval")
      If ToolTip = "" Then ToolTip = "Enter ApplicantsRequireApproval"
      Return ToolTip
    End Get
  End Property

#End Region



  Public ReadOnly Property FormWidth As Integer
    Get
      ' The hook is called twice, once to test its result and once to return it. Any result of 0
      ' or below falls back to 800, so 1024 gives 1024 and 0 gives 800.
      If UserGetFormWidth() > 0 Then Return UserGetFormWidth()
      Return 800
    End Get
  End Property
  Public ReadOnly Property FormHeight As Integer
    Get
      ' Same rule as FormWidth: a positive hook result wins, and anything else gives 300.
      If UserGetFormHeight() > 0 Then Return UserGetFormHeight()
      Return 300
    End Get
  End Property
  Public ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
    Get
      ' Returns Nothing for an item whose ParentCollection was never set, such as one built in
      ' design mode. Otherwise it defers to the collection.
      If ParentCollection Is Nothing Then Return Nothing
      Return ParentCollection.ParentRecordCardViewModel
    End Get
  End Property
  Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
    Get
      ' Same delegation as ParentRecordCardViewModel, with the same Nothing result when there is
      ' no collection.
      If ParentCollection Is Nothing Then Return Nothing
      Return ParentCollection.ParentContainerViewModel
    End Get
  End Property

  ''' <summary>
  ''' In design mode the parent, Attached and list membership are all left unset. At run time the
  ''' collection is stored, and Attach True makes later edits mark the collection modified.
  ''' </summary>
  Sub New(ParentCollection As Activity_SelectByContactIDViewModelCollection, Attach As Boolean)
    If isDesignMode = False Then
      Me.ParentCollection = ParentCollection
      Attached = Attach
      ' The item joins vmList before ViewModelInitialisation runs, so it is already in the list
      ' when the toolbar is defined.
      If Attach Then Me.ParentCollection.vmList.Add(Me)
    End If
    ViewModelInitialisation()
  End Sub

  Private Sub ViewModelInitialisation()
    ' Resets to the first tab and sets the item type description. DefineMenuToolBar is skipped in
    ' design mode.
    SelectedTabIndex = 0
    ItemTypeDsc = "Activity_SelectByContactIDs"
    If isDesignMode = False Then DefineMenuToolBar()
  End Sub


  Public Shared ReadOnly Property Activity_SelectByContactIDViewModel_DesignMode As Activity_SelectByContactIDViewModel
    Get

      ' Builds a sample item with a fresh collection and Attach True. Outside design mode this
      ' also adds the item to that new collection's vmList.
      Dim vmActivity_SelectByContactIDes As New Activity_SelectByContactIDViewModel(New Activity_SelectByContactIDViewModelCollection, True)
      Dim mActivity_SelectByContactIDes As New Activity_SelectByContactIDModel

      ' The empty model is assigned after construction so the typed getters and setters have an
      ' object to read and write.
      vmActivity_SelectByContactIDes.ItemModel = mActivity_SelectByContactIDes
      Return vmActivity_SelectByContactIDes

    End Get
  End Property

End Class
