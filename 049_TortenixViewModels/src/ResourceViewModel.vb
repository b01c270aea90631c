' Exposes the fields of a resource record to data-bound UI. Each field gets a value property plus
' label, visibility and tooltip properties, and the dates, the currency value and the disposal
' code also get a formatted text property. Value getters return a fixed sample in design mode,
' otherwise read the loaded ItemModel, otherwise read the LKResourceViewModel lookup row. Value
' setters write only to ItemModel through ChangePropertyValue, raise change notifications for the
' field and any text derived from it, and then report the old value to PropertyModified. Label,
' visibility, tooltip and format each ask a user hook first (UserGetLabelDsc,
' UserCodeCheckVisibility, UserDefinedToolTip, UserGetFormattedValue) and use a built-in default
' when it declines, and visibility also depends on ViewMode.
Imports Tortenix.Models
Imports Tortenix.Core
Imports Zendevio.DataProxy
Imports System.Collections.ObjectModel
Imports Tortenix.Core.ViewModels

Partial Public Class ResourceViewModel
  Inherits RecordCardBaseViewModel(Of ResourceModel)

#Region "Lookups"

#End Region

#Region "References Fields"

  'Property fields for references that are this model's collection owner
  Private m_ResourceGroup_ResourceGroupLK As LKResourceGroupViewModel
  Private m_ResourceType_ResourceTypeLK As LKResourceTypeViewModel
  Private m_ResourceLocation_ResourceLocationLK As LKResourceLocationViewModel
  Private m_ResourceCategory_ResourceCategoryLK As LKResourceCategoryViewModel
  'Property fields for this model's collections
  Private m_HireAssignmentViewModelCollection As HireAssignmentViewModelCollection


#End Region

#Region "Properties"

  ''' <summary>
  ''' VSEditor ties the property to the ResourceID column of tblResource; the other VSEditor
  ''' attributes in this class add MaxLength where the column is text.
  ''' </summary>
  <VSEditor("tblResource", "ResourceID")>
  Public Property ResourceID As Guid
    Get
      ' Reads in priority order: the design-time value, then the loaded ItemModel, then the lookup
      ' view model; every field getter in this class uses the same chain.
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.ResourceID
      ElseIf LKResourceViewModel IsNot Nothing Then
        ' The lookup row is read by the key "ID" here, while the other fields read the lookup by
        ' their own names.
        Return LKResourceViewModel.GetValue(Of Guid)("ID")
      Else
        ' Nothing converts to the Guid type's default value here, as VB does for any value type,
        ' so the getter never returns a null.
        Return Nothing
      End If
    End Get
    Set(value As Guid)
      ' The setter reads ItemModel directly, so unlike the getter it needs an item model loaded,
      ' and it never writes to the lookup view model.
      Dim OldValue As Guid = ItemModel.ResourceID
      ' RaisePropertyChanged fires only when ChangePropertyValue returns True, while
      ' PropertyModified below runs on every assignment, even an unchanged one, and receives the
      ' value captured before the change.
      If ChangePropertyValue(ItemModel.ResourceID, value, "ResourceID") Then RaisePropertyChanged("ResourceID")
      PropertyModified("ResourceID", OldValue, True)
    End Set
  End Property

  Public ReadOnly Property ResourceID_Label As String
    Get
      Dim LabelDsc As String = ""
      ' UserGetLabelDsc is the hook for a custom caption; when it returns False the text comes
      ' from EnsembleViewModel.GetTextString with the key "ResourceID" and "Resource ID" as the
      ' fallback.
      If Not UserGetLabelDsc("ResourceID", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("ResourceID", "Resource ID")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ResourceID_Visible As Boolean
    Get
      ' Hidden and Visible from the user hook are final; CheckDefault falls through to the field's
      ' own rule, and any other value hides the field.
      Select Case UserCodeCheckVisibility("ResourceID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CheckDefault
          ' Both branches return True, so under CheckDefault the ID shows in every view mode,
          ' unlike the text fields below that hide when empty in View mode.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ResourceID_ToolTip As String
    Get
      Dim ToolTipText As String = UserDefinedToolTip("ResourceID")
      ' An empty tooltip from UserDefinedToolTip counts as none, and VB's = treats Nothing as "",
      ' so either falls back to the fixed English prompt.
      If ToolTipText = "" Then ToolTipText = "Enter ResourceID"
      Return ToolTipText
    End Get
  End Property

  <VSEditor("tblResource", "ResourceDsc", MaxLength:=100)>
  Public Property ResourceDsc As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(ResourceDsc Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.ResourceDsc
      ElseIf LKResourceViewModel IsNot Nothing Then
        Return LKResourceViewModel.GetValue(Of String)("ResourceDsc")
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      ' A Nothing assignment is dropped without notification or PropertyModified; clearing the
      ' description needs an empty string instead.
      If value IsNot Nothing Then
        Dim OldValue As String = ItemModel.ResourceDsc
        If ChangePropertyValue(ItemModel.ResourceDsc, value, "ResourceDsc") Then RaisePropertyChanged("ResourceDsc")
        PropertyModified("ResourceDsc", OldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property ResourceDsc_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("ResourceDsc", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("ResourceDsc", "Resource")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ResourceDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ResourceDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CheckDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' VB's = treats Nothing as equal to "", so in View mode the field hides whether the
            ' description is Nothing or empty.
            If ResourceDsc = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ResourceDsc_ToolTip As String
    Get
      Dim ToolTipText As String = UserDefinedToolTip("ResourceDsc")
      If ToolTipText = "" Then ToolTipText = "Enter ResourceDsc"
      Return ToolTipText
    End Get
  End Property

  ''' <summary>
  ''' RefID follows the same read chain, Nothing-guarded setter and empty-hides-in-View rule as
  ''' ResourceDsc, with a 20-character limit declared for the editor.
  ''' </summary>
  <VSEditor("tblResource", "RefID", MaxLength:=20)>
  Public Property RefID As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(RefID Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.RefID
      ElseIf LKResourceViewModel IsNot Nothing Then
        Return LKResourceViewModel.GetValue(Of String)("RefID")
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      If value IsNot Nothing Then
        Dim OldValue As String = ItemModel.RefID
        If ChangePropertyValue(ItemModel.RefID, value, "RefID") Then RaisePropertyChanged("RefID")
        PropertyModified("RefID", OldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property RefID_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("RefID", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("RefID", "Ref ID")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property RefID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("RefID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CheckDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If RefID = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property RefID_ToolTip As String
    Get
      Dim ToolTipText As String = UserDefinedToolTip("RefID")
      If ToolTipText = "" Then ToolTipText = "Enter RefID"
      Return ToolTipText
    End Get
  End Property

  ''' <summary>
  ''' Barcode also allows 20 characters and otherwise behaves like RefID.
  ''' </summary>
  <VSEditor("tblResource", "Barcode", MaxLength:=20)>
  Public Property Barcode As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(Barcode Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.Barcode
      ElseIf LKResourceViewModel IsNot Nothing Then
        Return LKResourceViewModel.GetValue(Of String)("Barcode")
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      If value IsNot Nothing Then
        Dim OldValue As String = ItemModel.Barcode
        If ChangePropertyValue(ItemModel.Barcode, value, "Barcode") Then RaisePropertyChanged("Barcode")
        PropertyModified("Barcode", OldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property Barcode_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("Barcode", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("Barcode", "Barcode")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property Barcode_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Barcode")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CheckDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Barcode = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property Barcode_ToolTip As String
    Get
      Dim ToolTipText As String = UserDefinedToolTip("Barcode")
      If ToolTipText = "" Then ToolTipText = "Enter Barcode"
      Return ToolTipText
    End Get
  End Property

  ''' <summary>
  ''' UserGetFormattedValue gets the first chance at the text; when it returns False the default
  ''' date format below applies.
  ''' </summary>
  Public ReadOnly Property PurchaseDate_Formatted As String
    Get
      Dim FormattedValue As String = ""
      If Not UserGetFormattedValue("PurchaseDate", FormattedValue) Then
        ' Without a user format, the date is written as a two-digit day, a month abbreviation from
        ' the current UI culture and a two-digit year; no date gives an empty string.
        If PurchaseDate.HasValue Then FormattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PurchaseDate)
      End If
      Return FormattedValue
    End Get
  End Property

  <VSEditor("tblResource", "PurchaseDate")>
  Public Property PurchaseDate As Date?
    Get
      If Bootstrapper.isDesignMode Then
        Return CDate("01-Jan-2000")
      ElseIf ItemModel IsNot Nothing Then
        ' A stored Nothing is passed on as Nothing, so an unset date stays null rather than
        ' becoming a default date.
        If ItemModel.PurchaseDate.HasValue Then
          Return ItemModel.PurchaseDate
        Else
          Return Nothing
        End If
      ElseIf LKResourceViewModel IsNot Nothing Then
        Return LKResourceViewModel.GetValue(Of Date?)("PurchaseDate")
      Else
        Return Nothing
      End If
    End Get
    Set(value As Date?)
      Dim OldValue As Date? = ItemModel.PurchaseDate
      ' The formatted text is derived from PurchaseDate, so both notifications go out together
      ' when the value actually changes.
      If ChangePropertyValue(ItemModel.PurchaseDate, value, "PurchaseDate") Then
        RaisePropertyChanged("PurchaseDate")
        RaisePropertyChanged("PurchaseDate_Formatted")
      End If
      ' PropertyModified runs outside the If, so assigning the same date is still reported with
      ' its prior value.
      PropertyModified("PurchaseDate", OldValue, True)
    End Set
  End Property

  Public ReadOnly Property PurchaseDate_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("PurchaseDate", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("PurchaseDate", "Purchase Date")
      Return LabelDsc
    End Get
  End Property

  Public Property PurchaseDate_IsChecked As Boolean
    Get
      ' The check box state is derived, not stored: it is True exactly when a purchase date is
      ' set.
      Return PurchaseDate.HasValue
    End Get
    Set(value As Boolean)
      Dim OldValue As Boolean
      Dim CurrentDate As Date? = PurchaseDate
      ' OldValue records whether a date existed before, which is what PropertyModified receives
      ' for this check box.
      OldValue = CurrentDate.HasValue
      If Not value Then
        CurrentDate = Nothing
        ' Assigning through the PurchaseDate property rather than ItemModel runs that setter's
        ' notifications and its own PropertyModified, so one click reports two modifications.
        PurchaseDate = CurrentDate
      Else
        ' Checking always writes today's local date with the time cleared, replacing any date
        ' already there.
        PurchaseDate = Date.Now.Date
      End If
      RaisePropertyChanged("PurchaseDate_IsChecked")
      ' PurchaseDate_Visible depends on whether a date is set, so it is refreshed here; the
      ' PurchaseDate setter does not raise it.
      RaisePropertyChanged("PurchaseDate_Visible")
      PropertyModified("PurchaseDate_IsChecked", OldValue, True)
    End Set
  End Property

  Public ReadOnly Property PurchaseDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PurchaseDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CheckDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In View mode an unset date hides the field; in other modes it stays visible so a
            ' date can be entered.
            If Not PurchaseDate.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property PurchaseDate_ToolTip As String
    Get
      Dim ToolTipText As String = UserDefinedToolTip("PurchaseDate")
      If ToolTipText = "" Then ToolTipText = "Enter PurchaseDate"
      Return ToolTipText
    End Get
  End Property

  ''' <summary>
  ''' Model, and Make below, repeat the ResourceDsc pattern with a 50-character limit.
  ''' </summary>
  <VSEditor("tblResource", "Model", MaxLength:=50)>
  Public Property Model As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(Model Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.Model
      ElseIf LKResourceViewModel IsNot Nothing Then
        Return LKResourceViewModel.GetValue(Of String)("Model")
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      If value IsNot Nothing Then
        Dim OldValue As String = ItemModel.Model
        If ChangePropertyValue(ItemModel.Model, value, "Model") Then RaisePropertyChanged("Model")
        PropertyModified("Model", OldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property Model_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("Model", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("Model", "Model")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property Model_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Model")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CheckDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Model = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property Model_ToolTip As String
    Get
      Dim ToolTipText As String = UserDefinedToolTip("Model")
      If ToolTipText = "" Then ToolTipText = "Enter Model"
      Return ToolTipText
    End Get
  End Property

  ''' <summary>
  ''' Make matches Model: Nothing is ignored on set, and an empty value hides the field in View
  ''' mode.
  ''' </summary>
  <VSEditor("tblResource", "Make", MaxLength:=50)>
  Public Property Make As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(Make Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.Make
      ElseIf LKResourceViewModel IsNot Nothing Then
        Return LKResourceViewModel.GetValue(Of String)("Make")
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      If value IsNot Nothing Then
        Dim OldValue As String = ItemModel.Make
        If ChangePropertyValue(ItemModel.Make, value, "Make") Then RaisePropertyChanged("Make")
        PropertyModified("Make", OldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property Make_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("Make", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("Make", "Make")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property Make_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Make")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CheckDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Make = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property Make_ToolTip As String
    Get
      Dim ToolTipText As String = UserDefinedToolTip("Make")
      If ToolTipText = "" Then ToolTipText = "Enter Make"
      Return ToolTipText
    End Get
  End Property

  Public ReadOnly Property CurrentValue_Formatted As String
    Get
      Dim FormattedValue As String = ""
      ' {0:c} formats with the current culture's currency rules, for example 1234.5 becomes
      ' "$1,234.50" under en-US; the date fields use the UI culture instead.
      If Not UserGetFormattedValue("CurrentValue", FormattedValue) Then FormattedValue = String.Format("{0:c}", CurrentValue)
      Return FormattedValue
    End Get
  End Property

  <VSEditor("tblResource", "CurrentValue")>
  Public Property CurrentValue As Decimal
    Get
      If Bootstrapper.isDesignMode Then
        Return 1D
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.CurrentValue
      ElseIf LKResourceViewModel IsNot Nothing Then
        Return LKResourceViewModel.GetValue(Of Decimal)("CurrentValue")
      Else
        ' Nothing converts to 0D for a Decimal, so the property reads as zero when neither a model
        ' nor a lookup is present.
        Return Nothing
      End If
    End Get
    Set(value As Decimal)
      ' A Decimal cannot be Nothing, so there is no null guard here; the currency text is
      ' refreshed together with the value.
      Dim OldValue As Decimal = ItemModel.CurrentValue
      If ChangePropertyValue(ItemModel.CurrentValue, value, "CurrentValue") Then
        RaisePropertyChanged("CurrentValue")
        RaisePropertyChanged("CurrentValue_Formatted")
      End If
      PropertyModified("CurrentValue", OldValue, True)
    End Set
  End Property

  Public ReadOnly Property CurrentValue_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("CurrentValue", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("CurrentValue", "Current Value")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property CurrentValue_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("CurrentValue")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CheckDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' A value of exactly zero hides the field in View mode, so a zero-valued resource
            ' looks the same as one with no value recorded.
            If CurrentValue = 0D Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property CurrentValue_ToolTip As String
    Get
      Dim ToolTipText As String = UserDefinedToolTip("CurrentValue")
      If ToolTipText = "" Then ToolTipText = "Enter CurrentValue"
      Return ToolTipText
    End Get
  End Property

  Public ReadOnly Property DisposedOfReason_Formatted As String
    Get
      Dim FormattedValue As String = ""
      If Not UserGetFormattedValue("DisposedOfReason", FormattedValue) Then
        If DisposedOfReason Is Nothing Then
          FormattedValue = ""
        Else
          ' Single-letter codes map to display words, for example "S" gives "Sold" and "T" gives
          ' "Stolen"; Nothing or any other code gives an empty string.
          Select Case DisposedOfReason
            Case "E"
              FormattedValue = "Exchanged"
            Case "L"
              FormattedValue = "Lost"
            Case "S"
              FormattedValue = "Sold"
            Case "T"
              FormattedValue = "Stolen"
            Case "U"
              FormattedValue = "Held"
            Case "W"
              FormattedValue = "Written Off"
            Case Else
              FormattedValue = ""
          End Select
        End If
      End If
      Return FormattedValue
    End Get
  End Property

  ''' <summary>
  ''' A MaxLength of 1 matches the single-letter codes decoded by DisposedOfReason_Formatted.
  ''' </summary>
  <VSEditor("tblResource", "DisposedOfReason", MaxLength:=1)>
  Public Property DisposedOfReason As String
    Get
      If Bootstrapper.isDesignMode Then
        ' The design-time code "E" makes the designer show "Exchanged" in the formatted text.
        Return "E"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.DisposedOfReason
      ElseIf LKResourceViewModel IsNot Nothing Then
        Return LKResourceViewModel.GetValue(Of String)("DisposedOfReason")
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      If value IsNot Nothing Then
        Dim OldValue As String = ItemModel.DisposedOfReason
        ' Both the raw code and its decoded text are notified, since DisposedOfReason_Formatted is
        ' derived from it.
        If ChangePropertyValue(ItemModel.DisposedOfReason, value, "DisposedOfReason") Then
          RaisePropertyChanged("DisposedOfReason")
          RaisePropertyChanged("DisposedOfReason_Formatted")
        End If
        PropertyModified("DisposedOfReason", OldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property DisposedOfReason_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("DisposedOfReason", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("DisposedOfReason", "Disposed Of Reason")
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property DisposedOfReason_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("DisposedOfReason")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CheckDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Hidden in View mode when the code is Nothing or empty, using the same VB string
            ' comparison as the text fields.
            If DisposedOfReason = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property DisposedOfReason_ToolTip As String
    Get
      Dim ToolTipText As String = UserDefinedToolTip("DisposedOfReason")
      If ToolTipText = "" Then ToolTipText = "Enter DisposedOfReason"
      Return ToolTipText
    End Get
  End Property

  Public ReadOnly Property DisposedOfDate_Formatted As String
    Get
      Dim FormattedValue As String = ""
      If Not UserGetFormattedValue("DisposedOfDate", FormattedValue) Then
        ' Uses the same date format as PurchaseDate_Formatted, read in the current UI culture; an
        ' unset disposal date gives an empty string.
        If DisposedOfDate.HasValue Then FormattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DisposedOfDate)
      End If
      Return FormattedValue
    End Get
  End Property

  <VSEditor("tblResource", "DisposedOfDate")>
  Public Property DisposedOfDate As Date?
    Get
      If Bootstrapper.isDesignMode Then
        Return CDate("01-Jan-2000")
      ElseIf ItemModel IsNot Nothing Then
        If ItemModel.DisposedOfDate.HasValue Then
          Return ItemModel.DisposedOfDate
        Else
          Return Nothing
        End If
      ElseIf LKResourceViewModel IsNot Nothing Then
        Return LKResourceViewModel.GetValue(Of Date?)("DisposedOfDate")
      Else
        Return Nothing
      End If
    End Get
    Set(value As Date?)
      Dim OldValue As Date? = ItemModel.DisposedOfDate
      ' Notifies the date and its formatted text together; PropertyModified below still runs when
      ' nothing changed.
      If ChangePropertyValue(ItemModel.DisposedOfDate, value, "DisposedOfDate") Then
        RaisePropertyChanged("DisposedOfDate")
        RaisePropertyChanged("DisposedOfDate_Formatted")
      End If
      PropertyModified("DisposedOfDate", OldValue, True)
    End Set
  End Property

  Public ReadOnly Property DisposedOfDate_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("DisposedOfDate", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("DisposedOfDate", "Disposed Of Date")
      Return LabelDsc
    End Get
  End Property

  Public Property DisposedOfDate_IsChecked As Boolean
    Get
      ' Derived from DisposedOfDate.HasValue, as with the purchase date check box.
      Return DisposedOfDate.HasValue
    End Get
    Set(value As Boolean)
      Dim OldValue As Boolean
      Dim CurrentDate As Date? = DisposedOfDate
      OldValue = CurrentDate.HasValue
      If Not value Then
        CurrentDate = Nothing
        DisposedOfDate = CurrentDate
      Else
        ' Checking sets today's date and replaces any existing disposal date; unchecking above
        ' clears it through the DisposedOfDate setter, which records its own modification.
        DisposedOfDate = Date.Now.Date
      End If
      RaisePropertyChanged("DisposedOfDate_IsChecked")
      ' DisposedOfDate_Visible is refreshed because in View mode it turns on or off with HasValue.
      RaisePropertyChanged("DisposedOfDate_Visible")
      PropertyModified("DisposedOfDate_IsChecked", OldValue, True)
    End Set
  End Property

  Public ReadOnly Property DisposedOfDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("DisposedOfDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CheckDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Outside View mode the field stays visible even without a date, so one can be
            ' entered.
            If Not DisposedOfDate.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property DisposedOfDate_ToolTip As String
    Get
      Dim ToolTipText As String = UserDefinedToolTip("DisposedOfDate")
      ' Falls back to a fixed English prompt when no user-defined tooltip exists.
      If ToolTipText = "" Then ToolTipText = "Enter DisposedOfDate"
      Return ToolTipText
    End Get
  End Property

#End Region

End Class
