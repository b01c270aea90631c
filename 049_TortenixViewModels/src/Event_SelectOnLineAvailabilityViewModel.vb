' Exposes one event availability record to a bound view. Each data property reads from and writes
' to the wrapped ItemModel, and each has companion Label, Visible and ToolTip properties (plus
' Formatted for Cost and the two dates) that first ask a User* hook and fall back to a built-in
' default. Every setter passes the new value through ChangePropertyValue, raises change
' notifications, and marks the model, this item and, when attached, the owning collection as
' modified before reporting the old value to PropertyModified. While Bootstrapper.IsDesignMode is
' True, getters return fixed values, and the constructor skips parent wiring and toolbar setup. A
' model must be assigned before any setter runs, and the constructor adds the item to its
' collection's vmList when Attach is True.
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models
Imports Zendevio.DataProxy
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.DataProxy

Partial Public Class Event_SelectOnLineAvailabilityViewModel
  Inherits ListItemBaseViewModel

  ''' <summary>
  ''' Owning collection. Only the constructor sets it, and only when Bootstrapper.IsDesignMode is
  ''' False, so it can be Nothing. Setters use it only while Attached is True, and the two Parent*
  ''' lookups below return Nothing when it is missing.
  ''' </summary>
  Public Property ParentCollection As Event_SelectOnLineAvailabilityViewModelCollection


  ''' <summary>
  ''' Typed view over ItemModelBase with no storage of its own. Assigning either property replaces
  ''' the model that every data property below reads and writes.
  ''' </summary>
  Public Overloads Property ItemModel As Event_SelectOnLineAvailabilityModel
    Get
      Return ItemModelBase
    End Get
    Set(value As Event_SelectOnLineAvailabilityModel)
      ItemModelBase = value
    End Set
  End Property

  ''' <summary>
  ''' Getter order is: design-mode value first, then the model's value, then the type's default when
  ''' no model is assigned.
  ''' </summary>
  <VSEditor("tblEvent", "EventID")>
  Public Property EventID As Guid
    Get
      Dim result As Guid
      If Bootstrapper.IsDesignMode Then
        result = Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If ItemModel IsNot Nothing Then
          result = ItemModel.EventID
        Else
          ' Guid is a value type, so Nothing here gives the default Guid rather than a null
          ' reference.
          result = Nothing
        End If
      End If
      Return result
    End Get
    Set(value As Guid)
      ' Every setter dereferences ItemModel without a null check, so a model must be assigned
      ' before any data property is written.
      Dim oldValue = ItemModel.EventID    '-- Will be set by ChangePropertyValue

      ' Change notification fires only when ChangePropertyValue reports a change. Assigning the
      ' current value raises nothing for the property itself.
      If ChangePropertyValue(ItemModel.EventID, value, "EventID") = True Then
        RaisePropertyChanged("EventID")
      End If

      ' The bookkeeping from here down runs whether or not the value changed, so re-assigning an
      ' identical value still marks the model, the item and the collection as modified.
      ItemModel.MarkAsModified()

      ' A detached item (constructed with Attach False) never flags its collection. This keeps
      ' edits to items outside vmList from dirtying the list.
      If Attached = True Then
        ParentCollection.Modified = True
      End If

      Modified = True
      ' Receives the value captured before ChangePropertyValue ran, so listeners see both the old
      ' and the new value.
      PropertyModified("EventID", oldValue, True)
    End Set
  End Property

  Public ReadOnly Property EventID_Label As String
    Get
      Dim result As String = ""
      ' When the hook returns True, whatever it leaves in result is used. Otherwise the text comes
      ' from GetTextString, keyed by the property name, with the English default as fallback.
      If UserGetLabelDsc("EventID", result) = False Then
        result = EnsembleViewModel.GetTextString("EventID", "Event ID")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property EventID_Visible As Boolean
    Get
      ' Hide gives False and Show gives True. Auto falls through to the per-property rule, and any
      ' other enum value hides the field.
      Select Case UserCodeCheckVisibility("EventID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        ' For EventID, Auto yields True in both view modes, so only the hook's Hide or unknown
        ' results can hide it.
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Design Then
            Return True
          Else
            Return True
          End If

        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property EventID_ToolTip As String
    Get
      ' VB string equality treats Nothing as equal to "", so a hook returning either one gets the
      ' "Enter …" default.
      Dim result As String = UserDefinedToolTip("EventID")
      If result = "" Then result = "Enter EventID"
      Return result
    End Get
  End Property

  <VSEditor("tblEvent", "EventDsc", MaxLength:=100)>
  Public Property EventDsc As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(EventDsc Value)"
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.EventDsc
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(value As String)
      ' String setters ignore Nothing. Assigning Nothing leaves the model value and every modified
      ' flag unchanged, and no notification is raised.
      If value IsNot Nothing Then
        Dim oldValue = ItemModel.EventDsc    '-- Will be set by ChangePropertyValue

        If ChangePropertyValue(ItemModel.EventDsc, value, "EventDsc") = True Then
          RaisePropertyChanged("EventDsc")
        End If

        ItemModel.MarkAsModified()

        If Attached = True Then
          ParentCollection.Modified = True
        End If

        Modified = True
        PropertyModified("EventDsc", oldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property EventDsc_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("EventDsc", result) = False Then
        result = EnsembleViewModel.GetTextString("EventDsc", "Event")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property EventDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Design Then
            ' Because Nothing = "" is True in VB, a null or empty description hides the field in
            ' Design view. Any non-empty text, even a single space, shows it.
            If EventDsc = "" Then Return False Else Return True
          Else
            Return True
          End If

        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property EventDsc_ToolTip As String
    Get
      Dim result As String = UserDefinedToolTip("EventDsc")
      If result = "" Then result = "Enter EventDsc"
      Return result
    End Get
  End Property

  <VSEditor("tblContact", "ContactName", MaxLength:=100)>
  Public Property ContactName As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(ContactName Value)"
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.ContactName
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(value As String)
      If value IsNot Nothing Then
        Dim oldValue = ItemModel.ContactName    '-- Will be set by ChangePropertyValue

        If ChangePropertyValue(ItemModel.ContactName, value, "ContactName") = True Then
          RaisePropertyChanged("ContactName")
        End If

        ItemModel.MarkAsModified()

        If Attached = True Then
          ParentCollection.Modified = True
        End If

        Modified = True
        PropertyModified("ContactName", oldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property ContactName_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("ContactName", result) = False Then
        result = EnsembleViewModel.GetTextString("ContactName", "Contact Name")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property ContactName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Design Then
            ' Same rule as EventDsc: in Design view a Nothing or empty contact name hides the
            ' field. Outside Design view it is always shown under Auto.
            If ContactName = "" Then Return False Else Return True
          Else
            Return True
          End If

        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ContactName_ToolTip As String
    Get
      Dim result As String = UserDefinedToolTip("ContactName")
      If result = "" Then result = "Enter ContactName"
      Return result
    End Get
  End Property

  ''' <summary>
  ''' Read-only text for display. Cost_Formatted has no setter and is refreshed by the Cost setter's
  ''' extra notification.
  ''' </summary>
  Public ReadOnly Property Cost_Formatted As String
    Get
      Dim result As String = ""
      If UserGetFormattedValue("Cost", result) = False Then
        ' String.Format without a provider uses the current culture's currency format. For
        ' example, a Cost of 12.5 under an en-US culture renders as "$12.50".
        result = String.Format("{0:c}", Cost)
      End If
      Return result
    End Get
  End Property

  <VSEditor("tblEvent", "Cost")>
  Public Property Cost As Decimal
    Get
      Dim result As Decimal
      If Bootstrapper.IsDesignMode Then
        ' In design mode a non-zero value is returned, so Cost_Visible's Auto rule in Design view
        ' shows the field.
        result = 1
      Else
        If ItemModel IsNot Nothing Then
          result = ItemModel.Cost
        Else
          ' Decimal is a value type, so Nothing yields 0. A missing model is indistinguishable
          ' from a zero cost here.
          result = Nothing
        End If
      End If
      Return result
    End Get
    Set(value As Decimal)
      Dim oldValue = ItemModel.Cost    '-- Will be set by ChangePropertyValue

      If ChangePropertyValue(ItemModel.Cost, value, "Cost") = True Then
        RaisePropertyChanged("Cost")
        ' The formatted text derives from Cost, so it is re-announced whenever Cost changes.
        ' Without this, bound formatted labels would keep showing the old amount.
        RaisePropertyChanged("Cost_Formatted")
      End If

      ItemModel.MarkAsModified()

      If Attached = True Then
        ParentCollection.Modified = True
      End If

      Modified = True
      PropertyModified("Cost", oldValue, True)
    End Set
  End Property

  Public ReadOnly Property Cost_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("Cost", result) = False Then
        result = EnsembleViewModel.GetTextString("Cost", "Cost")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property Cost_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Cost")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Design Then
            ' In Design view, a zero cost hides the field. For example, 0 gives False and 0.01
            ' gives True, and a missing model also reads as 0 and hides it.
            If Cost = 0 Then Return False Else Return True
          Else
            Return True
          End If

        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property Cost_ToolTip As String
    Get
      Dim result As String = UserDefinedToolTip("Cost")
      If result = "" Then result = "Enter Cost"
      Return result
    End Get
  End Property

  ''' <summary>
  ''' Long free-text field. Its setter follows the same Nothing-ignoring rule as the other string
  ''' properties.
  ''' </summary>
  <VSEditor("tblEvent", "FullDsc", MaxLength:=10000)>
  Public Property FullDsc As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(FullDsc Value)"
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.FullDsc
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(value As String)
      If value IsNot Nothing Then
        Dim oldValue = ItemModel.FullDsc    '-- Will be set by ChangePropertyValue

        If ChangePropertyValue(ItemModel.FullDsc, value, "FullDsc") = True Then
          RaisePropertyChanged("FullDsc")
        End If

        ItemModel.MarkAsModified()

        If Attached = True Then
          ParentCollection.Modified = True
        End If

        Modified = True
        PropertyModified("FullDsc", oldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property FullDsc_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("FullDsc", result) = False Then
        result = EnsembleViewModel.GetTextString("FullDsc", "Full")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property FullDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("FullDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Design Then
            ' A null or empty full description hides the field only in Design view. Elsewhere,
            ' Auto always shows it.
            If FullDsc = "" Then Return False Else Return True
          Else
            Return True
          End If

        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property FullDsc_ToolTip As String
    Get
      Dim result As String = UserDefinedToolTip("FullDsc")
      If result = "" Then result = "Enter FullDsc"
      Return result
    End Get
  End Property

  <VSEditor("tblEvent", "AgeFrom")>
  Public Property AgeFrom As Byte
    Get
      If Bootstrapper.IsDesignMode Then
        Return 1
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.AgeFrom
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(value As Byte)
      Dim oldValue = ItemModel.AgeFrom    '-- Will be set by ChangePropertyValue

      If ChangePropertyValue(ItemModel.AgeFrom, value, "AgeFrom") = True Then
        RaisePropertyChanged("AgeFrom")
      End If

      ItemModel.MarkAsModified()

      If Attached = True Then
        ParentCollection.Modified = True
      End If

      Modified = True
      PropertyModified("AgeFrom", oldValue, True)
    End Set
  End Property

  Public ReadOnly Property AgeFrom_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("AgeFrom", result) = False Then
        result = EnsembleViewModel.GetTextString("AgeFrom", "Age From")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property AgeFrom_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AgeFrom")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          ' Ages are shown under Auto in both view modes, even when the value is 0.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Design Then
            Return True
          Else
            Return True
          End If

        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property AgeFrom_ToolTip As String
    Get
      Dim result As String = UserDefinedToolTip("AgeFrom")
      If result = "" Then result = "Enter AgeFrom"
      Return result
    End Get
  End Property

  <VSEditor("tblEvent", "AgeTo")>
  Public Property AgeTo As Byte
    Get
      If Bootstrapper.IsDesignMode Then
        Return 1
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.AgeTo
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(value As Byte)
      Dim oldValue = ItemModel.AgeTo    '-- Will be set by ChangePropertyValue

      If ChangePropertyValue(ItemModel.AgeTo, value, "AgeTo") = True Then
        RaisePropertyChanged("AgeTo")
      End If

      ItemModel.MarkAsModified()

      If Attached = True Then
        ParentCollection.Modified = True
      End If

      Modified = True
      PropertyModified("AgeTo", oldValue, True)
    End Set
  End Property

  Public ReadOnly Property AgeTo_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("AgeTo", result) = False Then
        result = EnsembleViewModel.GetTextString("AgeTo", "Age To")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property AgeTo_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AgeTo")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Design Then
            Return True
          Else
            Return True
          End If

        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property AgeTo_ToolTip As String
    Get
      Dim result As String = UserDefinedToolTip("AgeTo")
      If result = "" Then result = "Enter AgeTo"
      Return result
    End Get
  End Property

  Public ReadOnly Property StartDate_Formatted As String
    Get
      Dim result As String = ""
      If UserGetFormattedValue("StartDate", result) = False Then
        ' Uses the UI culture rather than the formatting culture, so month abbreviations follow
        ' the user-interface language. The pattern gives a two-digit day, an abbreviated month
        ' name and a two-digit year, joined by hyphens.
        result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDate)
      End If
      Return result
    End Get
  End Property

  <VSEditor("tblEvent", "StartDate")>
  Public Property StartDate As Date
    Get
      If Bootstrapper.IsDesignMode Then
        ' The string literal is implicitly converted to a Date, so the designer value depends on
        ' the current culture being able to parse this text.
        Return "01-Jan-2000"
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.StartDate
        Else
          ' Date is a value type, so Nothing yields its default value. StartDate_Visible compares
          ' against that same default.
          Return Nothing
        End If
      End If
    End Get
    Set(value As Date)
      Dim oldValue = ItemModel.StartDate    '-- Will be set by ChangePropertyValue

      If ChangePropertyValue(ItemModel.StartDate, value, "StartDate") = True Then
        RaisePropertyChanged("StartDate")
        ' StartDate_Formatted is derived from this value, so it is notified alongside it.
        RaisePropertyChanged("StartDate_Formatted")
      End If

      ItemModel.MarkAsModified()

      If Attached = True Then
        ParentCollection.Modified = True
      End If

      Modified = True
      PropertyModified("StartDate", oldValue, True)
    End Set
  End Property

  Public ReadOnly Property StartDate_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("StartDate", result) = False Then
        result = EnsembleViewModel.GetTextString("StartDate", "Start Date")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property StartDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("StartDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Design Then
            ' StartDate = Nothing compares against the default Date. In Design view, a record
            ' whose start date was never set, or a missing model, hides the field.
            If StartDate = Nothing Then Return False Else Return True
          Else
            Return True
          End If

        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property StartDate_ToolTip As String
    Get
      Dim result As String = UserDefinedToolTip("StartDate")
      If result = "" Then result = "Enter StartDate"
      Return result
    End Get
  End Property

  Public ReadOnly Property EndDate_Formatted As String
    Get
      Dim result As String = ""
      If UserGetFormattedValue("EndDate", result) = False Then
        result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EndDate)
      End If
      Return result
    End Get
  End Property

  <VSEditor("tblEvent", "EndDate")>
  Public Property EndDate As Date
    Get
      If Bootstrapper.IsDesignMode Then
        Return "01-Jan-2000"
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.EndDate
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(value As Date)
      Dim oldValue = ItemModel.EndDate    '-- Will be set by ChangePropertyValue

      If ChangePropertyValue(ItemModel.EndDate, value, "EndDate") = True Then
        RaisePropertyChanged("EndDate")
        ' Keeps the bound EndDate_Formatted text in step with the raw date.
        RaisePropertyChanged("EndDate_Formatted")
      End If

      ItemModel.MarkAsModified()

      If Attached = True Then
        ParentCollection.Modified = True
      End If

      Modified = True
      PropertyModified("EndDate", oldValue, True)
    End Set
  End Property

  Public ReadOnly Property EndDate_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("EndDate", result) = False Then
        result = EnsembleViewModel.GetTextString("EndDate", "End Date")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property EndDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EndDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Design Then
            ' Same default-Date test as StartDate: in Design view, an unset end date hides the
            ' field.
            If EndDate = Nothing Then Return False Else Return True
          Else
            Return True
          End If

        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property EndDate_ToolTip As String
    Get
      Dim result As String = UserDefinedToolTip("EndDate")
      If result = "" Then result = "Enter EndDate"
      Return result
    End Get
  End Property

  <VSEditor("tblEvent", "EventCode", MaxLength:=30)>
  Public Property EventCode As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(EventCode Value)"
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.EventCode
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(value As String)
      ' A Nothing code is ignored rather than stored, like the other string setters.
      If value IsNot Nothing Then
        Dim oldValue = ItemModel.EventCode    '-- Will be set by ChangePropertyValue

        If ChangePropertyValue(ItemModel.EventCode, value, "EventCode") = True Then
          RaisePropertyChanged("EventCode")
        End If

        ItemModel.MarkAsModified()

        If Attached = True Then
          ParentCollection.Modified = True
        End If

        Modified = True
        PropertyModified("EventCode", oldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property EventCode_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("EventCode", result) = False Then
        result = EnsembleViewModel.GetTextString("EventCode", "Event Code")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property EventCode_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Design Then
            ' In Design view, an empty or Nothing code hides the field.
            If EventCode = "" Then Return False Else Return True
          Else
            Return True
          End If

        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property EventCode_ToolTip As String
    Get
      Dim result As String = UserDefinedToolTip("EventCode")
      If result = "" Then result = "Enter EventCode"
      Return result
    End Get
  End Property

  <VSEditor("tblEvent", "ActivityLevel")>
  Public Property ActivityLevel As Guid?
    Get
      Dim result As Guid?
      If Bootstrapper.IsDesignMode Then
        ' In design mode a non-null Guid is returned, so the IsChecked property reads True in the
        ' designer.
        result = Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If ItemModel IsNot Nothing Then
          If ItemModel.ActivityLevel.HasValue Then
            result = ItemModel.ActivityLevel
          Else
            result = Nothing
          End If
        Else
          result = Nothing
        End If
      End If
      Return result
    End Get
    Set(value As Guid?)
      Dim oldValue = ItemModel.ActivityLevel    '-- Will be set by ChangePropertyValue

      ' ChangePropertyValue receives the nullable value itself, so clearing to Nothing counts as a
      ' change when a value was present.
      If ChangePropertyValue(ItemModel.ActivityLevel, value, "ActivityLevel") = True Then
        RaisePropertyChanged("ActivityLevel")
      End If

      ItemModel.MarkAsModified()

      If Attached = True Then
        ParentCollection.Modified = True
      End If

      Modified = True
      PropertyModified("ActivityLevel", oldValue, True)
    End Set
  End Property

  Public ReadOnly Property ActivityLevel_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("ActivityLevel", result) = False Then
        result = EnsembleViewModel.GetTextString("ActivityLevel", "Activity Level")
      End If
      Return result
    End Get
  End Property

  ''' <summary>
  ''' Checkbox companion for the optional ActivityLevel: checked exactly when a value is present.
  ''' </summary>
  Public Property ActivityLevel_IsChecked As Boolean
    Get
      Return ActivityLevel IsNot Nothing
    End Get
    Set(value As Boolean)
      Dim oldValue As Boolean = ActivityLevel IsNot Nothing
      ' Only unchecking alters data. It clears ActivityLevel through its own setter, so the model,
      ' item and collection are marked modified. Checking leaves the value as it is, so the box
      ' reads unchecked again until a value is assigned.
      If value = False Then
        ActivityLevel = Nothing
      Else
      End If

      RaisePropertyChanged("ActivityLevel_IsChecked")
      ' ActivityLevel_Visible is re-announced because in Design view its Auto rule depends on
      ' whether ActivityLevel is Nothing.
      RaisePropertyChanged("ActivityLevel_Visible")

      ' Reported as a separate property name, with the checkbox state from before the call as its
      ' old value. It is reported even when the state did not change.
      PropertyModified("ActivityLevel_IsChecked", oldValue, True)
    End Set
  End Property

  Public ReadOnly Property ActivityLevel_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityLevel")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Design Then
            ' In Design view, a cleared activity level hides its editor. Unchecking the box
            ' therefore hides the field there.
            If ActivityLevel Is Nothing Then Return False Else Return True
          Else
            Return True
          End If

        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ActivityLevel_ToolTip As String
    Get
      Dim result As String = UserDefinedToolTip("ActivityLevel")
      If result = "" Then result = "Enter ActivityLevel"
      Return result
    End Get
  End Property

  <VSEditor("tblEvent", "ActivitySection")>
  Public Property ActivitySection As Guid?
    Get
      Dim result As Guid?
      If Bootstrapper.IsDesignMode Then
        result = Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If ItemModel IsNot Nothing Then
          If ItemModel.ActivitySection.HasValue Then
            result = ItemModel.ActivitySection
          Else
            result = Nothing
          End If
        Else
          result = Nothing
        End If
      End If
      Return result
    End Get
    Set(value As Guid?)
      Dim oldValue = ItemModel.ActivitySection    '-- Will be set by ChangePropertyValue

      If ChangePropertyValue(ItemModel.ActivitySection, value, "ActivitySection") = True Then
        RaisePropertyChanged("ActivitySection")
      End If

      ItemModel.MarkAsModified()

      If Attached = True Then
        ParentCollection.Modified = True
      End If

      Modified = True
      PropertyModified("ActivitySection", oldValue, True)
    End Set
  End Property

  Public ReadOnly Property ActivitySection_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("ActivitySection", result) = False Then
        result = EnsembleViewModel.GetTextString("ActivitySection", "Activity Section")
      End If
      Return result
    End Get
  End Property

  ''' <summary>
  ''' Same checkbox pattern as ActivityLevel_IsChecked: it reads True when a section is set, and
  ''' writing False clears the section through its setter.
  ''' </summary>
  Public Property ActivitySection_IsChecked As Boolean
    Get
      Return ActivitySection IsNot Nothing
    End Get
    Set(value As Boolean)
      Dim oldValue As Boolean = ActivitySection IsNot Nothing
      If value = False Then
        ' Clearing goes through the ActivitySection setter, so the usual modified bookkeeping and
        ' its own change notification happen before the notifications below.
        ActivitySection = Nothing
      Else
      End If

      RaisePropertyChanged("ActivitySection_IsChecked")
      RaisePropertyChanged("ActivitySection_Visible")

      PropertyModified("ActivitySection_IsChecked", oldValue, True)
    End Set
  End Property

  Public ReadOnly Property ActivitySection_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivitySection")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Design Then
            ' In Design view, a Nothing section hides the field, so it disappears in step with the
            ' unchecked box.
            If ActivitySection Is Nothing Then Return False Else Return True
          Else
            Return True
          End If

        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ActivitySection_ToolTip As String
    Get
      Dim result As String = UserDefinedToolTip("ActivitySection")
      If result = "" Then result = "Enter ActivitySection"
      Return result
    End Get
  End Property

  ''' <summary>
  ''' A positive value from the hook wins. A result of zero or less falls back to 800, so a hook
  ''' returning 1024 gives 1024 and one returning 0 gives 800.
  ''' </summary>
  Public ReadOnly Property FormWidth As Integer
    Get
      If UserGetFormWidth() > 0 Then
        ' The hook is called a second time here rather than its first result being reused, so both
        ' calls are expected to agree.
        Return UserGetFormWidth()
      End If
      Return 800
    End Get
  End Property


  ''' <summary>
  ''' Same rule as FormWidth, with 300 as the fallback height when the hook returns zero or less.
  ''' </summary>
  Public ReadOnly Property FormHeight As Integer
    Get
      If UserGetFormHeight() > 0 Then
        Return UserGetFormHeight()
      End If
      Return 300
    End Get
  End Property

  ''' <summary>
  ''' Forwards to the owning collection. Without a collection, as after design-mode construction, it
  ''' returns Nothing instead of throwing.
  ''' </summary>
  Public ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
    Get
      If ParentCollection Is Nothing Then Return Nothing
      Return ParentCollection.ParentRecordCardViewModel
    End Get
  End Property

  ''' <summary>
  ''' Same forwarding as ParentRecordCardViewModel, with the same Nothing result when no collection
  ''' is set.
  ''' </summary>
  Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
    Get
      If ParentCollection Is Nothing Then Return Nothing
      Return ParentCollection.ParentContainerViewModel
    End Get
  End Property


  ''' <summary>
  ''' Outside design mode, this records the owner and attach state and, when Attach is True, adds
  ''' the item to the owner's vmList. Initialisation runs in every mode.
  ''' </summary>
  Public Sub New(ParentCollection As Event_SelectOnLineAvailabilityViewModelCollection, Attach As Boolean)

    If Bootstrapper.IsDesignMode = False Then
      ' ParentCollection must be non-null whenever Attach is True, because it is dereferenced on
      ' the next lines.
      Me.ParentCollection = ParentCollection
      Attached = Attach

      If Attach = True Then
        ' Each construction with Attach True appends once. Constructing two view models for the
        ' same record adds two entries.
        Me.ParentCollection.vmList.Add(Me)
      End If
    End If

    ' Called after the parent wiring so that toolbar setup can see the owning collection when it
    ' runs.
    ViewModelInitialisation()

  End Sub

  ''' <summary>
  ''' Resets the tab to the first one and sets the type description. Menu and toolbar definition is
  ''' skipped in design mode.
  ''' </summary>
  Private Sub ViewModelInitialisation()

    SelectedTabIndex = 0

    ItemTypeDsc = "Event_SelectOnLineAvailabilitys"

    If Bootstrapper.IsDesignMode = False Then
      DefineMenuToolBar()
    End If

  End Sub

  ''' <summary>
  ''' Builds a fresh instance for designer binding, with a new empty collection and a new empty
  ''' model, so the data getters have a model to read outside design mode.
  ''' </summary>
  Public Shared ReadOnly Property Event_SelectOnLineAvailabilityViewModel_DesignMode As Event_SelectOnLineAvailabilityViewModel
    Get
      ' If Bootstrapper.IsDesignMode is False when this runs, the new item is added to the
      ' throwaway collection's vmList because Attach is True.
      Dim result As New Event_SelectOnLineAvailabilityViewModel(New Event_SelectOnLineAvailabilityViewModelCollection, True)
      Dim ItemModel = New Event_SelectOnLineAvailabilityModel
      ' The model is assigned after construction, so DefineMenuToolBar, when it runs, sees no
      ' model yet.
      result.ItemModelBase = ItemModel
      Return result
    End Get
  End Property

End Class
