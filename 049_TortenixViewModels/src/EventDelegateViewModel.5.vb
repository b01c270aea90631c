' Exposes fields of an event delegate record for data binding: each field has a value property
' plus companion _Label, _Visible and _ToolTip properties, and some also have _Formatted or
' _IsChecked properties. Value getters read from ItemModel, fall back to
' LKEventDelegateViewModel.GetValue when no ItemModel is present, and return fixed values in
' design mode. Setters write through ChangePropertyValue, raise notifications, flag ItemModel,
' this view model and an attached ParentCollection as modified, and pass the prior value to
' PropertyModified. Companion properties ask per-field user hooks first and use built-in defaults
' only when a hook declines. The two long text fields are read lazily on first access.
#Region " Imports "
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
#End Region

Partial Public Class EventDelegateViewModel
  Inherits PupilActivityViewModel

#Region " Property Bindings "

#Region " Properties "

  ''' <summary>
  ''' Decides whether the GoodsValue editor is shown; the same three-way rule is repeated by every
  ''' _Visible property below, differing only in the emptiness test for the field.
  ''' </summary>
  Public ReadOnly Property GoodsValue_Visible() As Boolean
    Get
      ' The user hook has the final say: Hide always hides, ViewEdit always shows, and only Normal
      ' applies the built-in rule based on ViewMode and the field's value.
      Select Case UserCodeCheckVisibility("GoodsValue")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.ViewEdit : Return True
        Case CheckVisibilityEnum.Normal
          ' In View mode an empty field is hidden, so a zero GoodsValue is not displayed in a
          ' read-only form, while in any other mode it stays visible for editing.
          If ViewMode = ViewModeEnum.View Then
            If GoodsValue = 0 Then Return False
          End If
          Return True
      End Select
      ' Reached for any CheckVisibilityEnum value other than the three handled cases, so an
      ' unrecognised result hides the field.
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Tooltip text comes from the user hook, with a generic prompt when the hook supplies nothing.
  ''' </summary>
  Public ReadOnly Property GoodsValue_ToolTip() As String
    Get
      Dim result = UserDefinedToolTip("GoodsValue")
      ' In Visual Basic a Nothing string compares equal to "", so this default also applies when
      ' the hook returns Nothing.
      If result = "" Then result = "Enter GoodsValue"
      Return result
    End Get
  End Property

  ''' <summary>
  ''' The user hook may supply its own text through the ByRef result; only when it returns False is
  ''' the value formatted here.
  ''' </summary>
  Public ReadOnly Property VATValue_Formatted As String
    Get
      Dim result As String = ""
      If UserGetFormattedValue("VATValue", result) = False Then
        ' The "c" format uses the current culture's currency symbol and decimal digits, so 12.5
        ' shows as "$12.50" under an en-US culture.
        Return String.Format("{0:c}", VATValue)
      Else
        Return result
      End If
    End Get
  End Property

  ''' <summary>
  ''' VSEditor ties the property to the VATValue column of tblEventDelegate.
  ''' </summary>
  <VSEditor("tblEventDelegate", "VATValue")> _
  Public Property VATValue As Decimal
    Get
      ' A fixed value of 1 is returned in design mode, so the visual designer never touches
      ' ItemModel or the lookup view model.
      If bootstrapper.isDesignMode Then
        Return 1
      Else
        ' ItemModel takes precedence; the lookup view model is used only when no ItemModel is
        ' attached.
        If ItemModel IsNot Nothing Then
          Return ItemModel.VATValue
        ElseIf LKEventDelegateViewModel IsNot Nothing Then
          Return LKEventDelegateViewModel.GetValue(Of Decimal)("VATValue")
        Else
          ' Returning Nothing from a Decimal property yields 0, so VATValue_Visible treats this
          ' case as empty in View mode.
          Return Nothing
        End If
      End If
    End Get
    Set(ByVal value As Decimal)
      'Set business object property 
      'get current value
      Dim originalValue = ItemModel.VATValue
      'Call ChangePropertyValue so as to cause Property Changed notification to be sent
      If ChangePropertyValue(Of Decimal)(ItemModel.VATValue, value, "VATValue") Then
        'Raise this ViewModels Property changed so that the UI gets updated, if bound
        RaisePropertyChanged("VATValue")
        ' VATValue_Formatted derives from VATValue, so it must be re-notified too or bound text
        ' would show the old amount.
        RaisePropertyChanged("VATValue_Formatted")
      End If
      'flag BusinessObject as modified
      ItemModel.MarkAsModified()

      ' The parent collection is flagged only while this item is Attached; the modified flags and
      ' the PropertyModified record run even when ChangePropertyValue reports no change.
      If Attached Then ParentCollection.Modified = True
      Modified = True
      'Record event to enable Undo
      PropertyModified(Of Decimal)("VATValue", originalValue, True)
    End Set
  End Property

  ''' <summary>
  ''' Label text: the user hook may override it; otherwise GetTextString is asked for the VATValue
  ''' entry with "VATValue" as the fallback text.
  ''' </summary>
  Public ReadOnly Property VATValue_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("VATValue", result) = False Then
        Return EventDelegateViewModel.GetTextString("VATValue", "VATValue")
      Else
        Return result
      End If
    End Get
  End Property

  ''' <summary>
  ''' Same visibility rule as GoodsValue_Visible; in View mode a VAT value of 0, including the 0
  ''' returned when no model is present, hides the field.
  ''' </summary>
  Public ReadOnly Property VATValue_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("VATValue")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.ViewEdit : Return True
        Case CheckVisibilityEnum.Normal
          If ViewMode = ViewModeEnum.View Then
            If VATValue = 0 Then Return False
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Returns the user tooltip for VATValue, or "Enter VATValue" when the hook gives an empty or
  ''' Nothing string.
  ''' </summary>
  Public ReadOnly Property VATValue_ToolTip() As String
    Get
      Dim result = UserDefinedToolTip("VATValue")
      If result = "" Then result = "Enter VATValue"
      Return result
    End Get
  End Property

  ''' <summary>
  ''' Nullable Guid reference stored in the InvoiceTransID column; Nothing means no value, and the
  ''' matching _IsChecked property reports this.
  ''' </summary>
  <VSEditor("tblEventDelegate", "InvoiceTransID")> _
  Public Property InvoiceTransID As Guid?
    Get
      If bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If ItemModel IsNot Nothing Then
          ' Both branches return the model value as it stands, so an empty Nullable reaches the
          ' caller as Nothing.
          If ItemModel.InvoiceTransID.HasValue Then
            Return ItemModel.InvoiceTransID
          Else
            Return Nothing
          End If
        ElseIf LKEventDelegateViewModel IsNot Nothing Then
          ' The generic GetValue is asked for Guid? so a missing lookup value can stay Nothing
          ' instead of becoming an empty Guid.
          Return LKEventDelegateViewModel.GetValue(Of Guid?)("InvoiceTransID")
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(ByVal value As Guid?)
      'Set business object property 
      'get current value
      Dim originalValue = ItemModel.InvoiceTransID
      'Call ChangePropertyValue so as to cause Property Changed notification to be sent
      If ChangePropertyValue(Of Guid?)(ItemModel.InvoiceTransID, value, "InvoiceTransID") Then
        'Raise this ViewModels Property changed so that the UI gets updated, if bound
        RaisePropertyChanged("InvoiceTransID")
      End If
      'flag BusinessObject as modified
      ItemModel.MarkAsModified()

      If Attached Then ParentCollection.Modified = True
      Modified = True
      'Record event to enable Undo
      PropertyModified(Of Guid?)("InvoiceTransID", originalValue, True)
    End Set
  End Property

  ''' <summary>
  ''' The fallback "Invoice Trans ID" is used when GetTextString has no entry and the user hook
  ''' declines.
  ''' </summary>
  Public ReadOnly Property InvoiceTransID_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("InvoiceTransID", result) = False Then
        Return GetTextString("InvoiceTransID", "Invoice Trans ID")
      Else
        Return result
      End If
    End Get
  End Property

  ''' <summary>
  ''' Bound to a check box: the getter only reports whether InvoiceTransID has a value, so checking
  ''' or unchecking the box is reflected only through that value.
  ''' </summary>
  Public Property InvoiceTransID_IsChecked As Boolean
    Get
      Return InvoiceTransID.HasValue
    End Get
    Set(value As Boolean)
      'Get original (Unchanged) value
      Dim originalIsChecked = InvoiceTransID.HasValue
      'Set property value based on checked
      If value = False Then
        ' Clearing goes through the InvoiceTransID setter, so the model, modified flags and the
        ' field's own undo record are all updated before this property's own undo record.
        InvoiceTransID = Nothing
      Else
      End If
      'Raise event to update UI
      RaisePropertyChanged("InvoiceTransID_IsChecked")
      ' Visibility depends on HasValue in View mode, so it is re-notified alongside the check
      ' state.
      RaisePropertyChanged("InvoiceTransID_Visible")

      'record event to enable Undo
      PropertyModified(Of Boolean)("InvoiceTransID_IsChecked", originalIsChecked, True)
    End Set
  End Property

  ''' <summary>
  ''' In View mode the field is hidden when InvoiceTransID has no value; other modes follow the
  ''' shared rule.
  ''' </summary>
  Public ReadOnly Property InvoiceTransID_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("InvoiceTransID")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.ViewEdit : Return True
        Case CheckVisibilityEnum.Normal
          If ViewMode = ViewModeEnum.View Then
            If InvoiceTransID.HasValue = False Then Return False
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Returns the user tooltip for InvoiceTransID, or "Enter InvoiceTransID" when none is defined.
  ''' </summary>
  Public ReadOnly Property InvoiceTransID_ToolTip() As String
    Get
      Dim result = UserDefinedToolTip("InvoiceTransID")
      If result = "" Then result = "Enter InvoiceTransID"
      Return result
    End Get
  End Property

  ''' <summary>
  ''' Nullable Guid stored in the InterestSource column; it is paired with the
  ''' InterestSource_InterestSourceLK selection that the check box setter fills in.
  ''' </summary>
  <VSEditor("tblEventDelegate", "InterestSource")> _
  Public Property InterestSource As Guid?
    Get
      If bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If ItemModel IsNot Nothing Then
          If ItemModel.InterestSource.HasValue Then
            Return ItemModel.InterestSource
          Else
            Return Nothing
          End If
        ElseIf LKEventDelegateViewModel IsNot Nothing Then
          ' Without an ItemModel, the lookup view model supplies the value as a Guid?, so a
          ' missing value stays Nothing.
          Return LKEventDelegateViewModel.GetValue(Of Guid?)("InterestSource")
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(ByVal value As Guid?)
      'Set business object property 
      'get current value
      Dim originalValue = ItemModel.InterestSource
      'Call ChangePropertyValue so as to cause Property Changed notification to be sent
      If ChangePropertyValue(Of Guid?)(ItemModel.InterestSource, value, "InterestSource") Then
        'Raise this ViewModels Property changed so that the UI gets updated, if bound
        RaisePropertyChanged("InterestSource")
      End If
      'flag BusinessObject as modified
      ItemModel.MarkAsModified()

      If Attached Then ParentCollection.Modified = True
      Modified = True
      'Record event to enable Undo
      PropertyModified(Of Guid?)("InterestSource", originalValue, True)
    End Set
  End Property

  ''' <summary>
  ''' The fallback "Interest Source" label is also used as the title of the message shown when no
  ''' interest sources exist.
  ''' </summary>
  Public ReadOnly Property InterestSource_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("InterestSource", result) = False Then
        Return GetTextString("InterestSource", "Interest Source")
      Else
        Return result
      End If
    End Get
  End Property

  ''' <summary>
  ''' Unchecking clears InterestSource; checking tries to pick a default entry from
  ''' AvailableInterestSourceLK.
  ''' </summary>
  Public Property InterestSource_IsChecked As Boolean
    Get
      Return InterestSource.HasValue
    End Get
    Set(value As Boolean)
      'Get original (Unchanged) value
      Dim originalIsChecked = InterestSource.HasValue
      'Set property value based on checked
      If value = False Then
        InterestSource = Nothing
      Else
        ' With an empty list there is nothing to select, so the user is told why, and the check
        ' state does not change unless InterestSource already had a value.
        If AvailableInterestSourceLK.Count = 0 Then
          ' The title is built from the current label, for example "Select Interest Source", and
          ' the body reads "No 'Interest Sources' found. Please close this form and define at
          ' least one 'Interest Source' in order to select this option".
          BaseViewModel.DisplayMessage("Select " & InterestSource_Label, _
                                       String.Concat("No '", "Interest Sources", _
                                                     "' found. Please close this form and define at " & _
                                                     "least one '", "Interest Source", _
                                                     "' in order to select this option"))
        Else
          ' The first entry is taken as the default; the getter reports checked only if this
          ' selection leaves InterestSource with a value.
          InterestSource_InterestSourceLK = AvailableInterestSourceLK(0)
          RaisePropertyChanged("InterestSource_InterestSourceLK")
        End If
      End If
      'Raise event to update UI
      RaisePropertyChanged("InterestSource_IsChecked")
      ' The check state, visibility and undo record are raised even when the empty-list message
      ' was shown and nothing was selected.
      RaisePropertyChanged("InterestSource_Visible")

      'record event to enable Undo
      PropertyModified(Of Boolean)("InterestSource_IsChecked", originalIsChecked, True)
    End Set
  End Property

  ''' <summary>
  ''' In View mode the field is hidden when InterestSource has no value; Hide and ViewEdit from the
  ''' user hook override this.
  ''' </summary>
  Public ReadOnly Property InterestSource_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("InterestSource")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.ViewEdit : Return True
        Case CheckVisibilityEnum.Normal
          If ViewMode = ViewModeEnum.View Then
            If InterestSource.HasValue = False Then Return False
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Returns the user tooltip for InterestSource, or "Enter InterestSource" by default.
  ''' </summary>
  Public ReadOnly Property InterestSource_ToolTip() As String
    Get
      Dim result = UserDefinedToolTip("InterestSource")
      If result = "" Then result = "Enter InterestSource"
      Return result
    End Get
  End Property

  ''' <summary>
  ''' Nullable Guid in the AdditionalInformationForm column; it is selected through
  ''' AdditionalInformationForm_TortenixFormLK when the check box is ticked.
  ''' </summary>
  <VSEditor("tblEventDelegate", "AdditionalInformationForm")> _
  Public Property AdditionalInformationForm As Guid?
    Get
      If bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If ItemModel IsNot Nothing Then
          If ItemModel.AdditionalInformationForm.HasValue Then
            Return ItemModel.AdditionalInformationForm
          Else
            Return Nothing
          End If
        ElseIf LKEventDelegateViewModel IsNot Nothing Then
          ' When no ItemModel exists, the value is read from the lookup view model as a Guid?.
          Return LKEventDelegateViewModel.GetValue(Of Guid?)("AdditionalInformationForm")
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(ByVal value As Guid?)
      'Set business object property 
      'get current value
      Dim originalValue = ItemModel.AdditionalInformationForm
      'Call ChangePropertyValue so as to cause Property Changed notification to be sent
      If ChangePropertyValue(Of Guid?)(ItemModel.AdditionalInformationForm, value, "AdditionalInformationForm") Then
        'Raise this ViewModels Property changed so that the UI gets updated, if bound
        RaisePropertyChanged("AdditionalInformationForm")
      End If
      'flag BusinessObject as modified
      ItemModel.MarkAsModified()

      If Attached Then ParentCollection.Modified = True
      Modified = True
      'Record event to enable Undo
      PropertyModified(Of Guid?)("AdditionalInformationForm", originalValue, True)
    End Set
  End Property

  ''' <summary>
  ''' Returns the user label, or GetTextString with "Additional Information Form" as the fallback.
  ''' </summary>
  Public ReadOnly Property AdditionalInformationForm_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("AdditionalInformationForm", result) = False Then
        Return GetTextString("AdditionalInformationForm", "Additional Information Form")
      Else
        Return result
      End If
    End Get
  End Property

  ''' <summary>
  ''' Works like InterestSource_IsChecked, but chooses from AvailableTortenixFormLK instead.
  ''' </summary>
  Public Property AdditionalInformationForm_IsChecked As Boolean
    Get
      Return AdditionalInformationForm.HasValue
    End Get
    Set(value As Boolean)
      'Get original (Unchanged) value
      Dim originalIsChecked = AdditionalInformationForm.HasValue
      'Set property value based on checked
      If value = False Then
        AdditionalInformationForm = Nothing
      Else
        ' An empty form list shows a message titled with the current label and asks the user to
        ' define at least one 'Tortenix Form'; no selection is made.
        If AvailableTortenixFormLK.Count = 0 Then
          BaseViewModel.DisplayMessage("Select " & AdditionalInformationForm_Label, _
                                       String.Concat("No '", "Tortenix Forms", _
                                                     "' found. Please close this form and define at " & _
                                                     "least one '", "Tortenix Form", _
                                                     "' in order to select this option"))
        Else
          ' The first available form becomes the default choice when the box is checked.
          AdditionalInformationForm_TortenixFormLK = AvailableTortenixFormLK(0)
          RaisePropertyChanged("AdditionalInformationForm_TortenixFormLK")
        End If
      End If
      'Raise event to update UI
      RaisePropertyChanged("AdditionalInformationForm_IsChecked")
      ' Raised in every case, including after the empty-list message, so bound check state and
      ' visibility are refreshed from the current value.
      RaisePropertyChanged("AdditionalInformationForm_Visible")

      'record event to enable Undo
      PropertyModified(Of Boolean)("AdditionalInformationForm_IsChecked", originalIsChecked, True)
    End Set
  End Property

  ''' <summary>
  ''' Hidden in View mode when no form is set; otherwise the shared user-hook rule applies.
  ''' </summary>
  Public ReadOnly Property AdditionalInformationForm_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("AdditionalInformationForm")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.ViewEdit : Return True
        Case CheckVisibilityEnum.Normal
          If ViewMode = ViewModeEnum.View Then
            If AdditionalInformationForm.HasValue = False Then Return False
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Returns the user tooltip for AdditionalInformationForm, or "Enter AdditionalInformationForm"
  ''' by default.
  ''' </summary>
  Public ReadOnly Property AdditionalInformationForm_ToolTip() As String
    Get
      Dim result = UserDefinedToolTip("AdditionalInformationForm")
      If result = "" Then result = "Enter AdditionalInformationForm"
      Return result
    End Get
  End Property

  ''' <summary>
  ''' Unless the user hook supplies text, the raw content is passed to
  ''' CoreFunctions.FormatXMLContent; reading AdditionalInformationXML here can trigger its lazy
  ''' load.
  ''' </summary>
  Public ReadOnly Property AdditionalInformationXML_Formatted As String
    Get
      Dim result As String = ""
      If UserGetFormattedValue("AdditionalInformationXML", result) = False Then
        Return CoreFunctions.FormatXMLContent(AdditionalInformationXML)
      Else
        Return result
      End If
    End Get
  End Property

  ''' <summary>
  ''' MaxLength of 10000 is declared to the editor for this long text column.
  ''' </summary>
  <VSEditor("tblEventDelegate", "AdditionalInformationXML", MaxLength:=10000)> _
  Public Property AdditionalInformationXML As String
    Get
      If bootstrapper.isDesignMode Then
        Return "(AdditionalInformationXML Value)"
      Else
        If ItemModel IsNot Nothing Then
          ' Lazy load: a record still ToBeCreated has nothing stored to read, _Read skips fields
          ' that are already loaded, and _Reading stops a second read from starting while one is
          ' in progress.
          If ItemModel.ObjectState <> ObjectStateEnum.ToBeCreated AndAlso _
           ItemModel.AdditionalInformationXML_Read = False AndAlso _
           ItemModel.AdditionalInformationXML_Reading = False Then
            ReadAdditionalInformationXML()
          End If
          ' After a read is triggered, the model's current content is returned.
          Return ItemModel.AdditionalInformationXML
        ElseIf LKEventDelegateViewModel IsNot Nothing Then
          Return LKEventDelegateViewModel.GetValue(Of String)("AdditionalInformationXML")
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(ByVal value As String)
      ' A Nothing value is ignored entirely, with no notification, no modified flag and no undo
      ' entry; to clear the text, set it to "".
      If value Is Nothing Then Return
      'Set business object property 
      'get current value
      Dim originalValue = ItemModel.AdditionalInformationXML
      'Call ChangePropertyValue so as to cause Property Changed notification to be sent
      If ChangePropertyValue(Of String)(ItemModel.AdditionalInformationXML, value, "AdditionalInformationXML") Then
        'Raise this ViewModels Property changed so that the UI gets updated, if bound
        RaisePropertyChanged("AdditionalInformationXML")
        RaisePropertyChanged("AdditionalInformationXML_Formatted")
      End If
      ' This per-field flag is set on every non-Nothing assignment, even when the value is
      ' unchanged, and sits apart from the object-level MarkAsModified.
      ItemModel.AdditionalInformationXML_Modified = True
      'flag BusinessObject as modified
      ItemModel.MarkAsModified()

      ' An attached parent collection is marked modified so the change is visible at collection
      ' level as well.
      If Attached Then ParentCollection.Modified = True
      Modified = True
      'Record event to enable Undo
      PropertyModified(Of String)("AdditionalInformationXML", originalValue, True)
    End Set
  End Property

  ''' <summary>
  ''' Returns the user label, or GetTextString with "Additional Information XML" as the fallback.
  ''' </summary>
  Public ReadOnly Property AdditionalInformationXML_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("AdditionalInformationXML", result) = False Then
        Return GetTextString("AdditionalInformationXML", "Additional Information XML")
      Else
        Return result
      End If
    End Get
  End Property

  ''' <summary>
  ''' The View-mode emptiness test reads AdditionalInformationXML, so evaluating visibility may
  ''' trigger the lazy read.
  ''' </summary>
  Public ReadOnly Property AdditionalInformationXML_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("AdditionalInformationXML")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.ViewEdit : Return True
        Case CheckVisibilityEnum.Normal
          If ViewMode = ViewModeEnum.View Then
            ' Both "" and Nothing compare equal to "" in Visual Basic, so missing and empty text
            ' are both hidden in View mode.
            If AdditionalInformationXML = "" Then Return False
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Returns the user tooltip for AdditionalInformationXML, or "Enter AdditionalInformationXML" by
  ''' default.
  ''' </summary>
  Public ReadOnly Property AdditionalInformationXML_ToolTip() As String
    Get
      Dim result = UserDefinedToolTip("AdditionalInformationXML")
      If result = "" Then result = "Enter AdditionalInformationXML"
      Return result
    End Get
  End Property

  ''' <summary>
  ''' Returns "" for a missing date, so bound text is blank instead of showing a default date.
  ''' </summary>
  Public ReadOnly Property OfferDate_Formatted As String
    Get
      Dim result As String = ""
      If UserGetFormattedValue("OfferDate", result) = False Then
        If OfferDate.HasValue Then
          ' The pattern gives a two-digit day, the abbreviated month name in CurrentUICulture, and
          ' a two-digit year, separated by hyphens.
          Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", OfferDate)
        Else
          Return ""
        End If
      Else
        Return result
      End If
    End Get
  End Property

  ''' <summary>
  ''' Nullable date in the OfferDate column; Nothing means no date is set, which OfferDate_IsChecked
  ''' reports.
  ''' </summary>
  <VSEditor("tblEventDelegate", "OfferDate")> _
  Public Property OfferDate As Date?
    Get
      If bootstrapper.isDesignMode Then
        Return CDate("01-Jan-2000")
      Else
        If ItemModel IsNot Nothing Then
          If ItemModel.OfferDate.HasValue Then
            Return ItemModel.OfferDate
          Else
            Return Nothing
          End If
        ElseIf LKEventDelegateViewModel IsNot Nothing Then
          ' The lookup view model is read as Date? so an absent value stays Nothing.
          Return LKEventDelegateViewModel.GetValue(Of Date?)("OfferDate")
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(ByVal value As Date?)
      'Set business object property 
      'get current value
      Dim originalValue = ItemModel.OfferDate
      'Call ChangePropertyValue so as to cause Property Changed notification to be sent
      If ChangePropertyValue(Of Date?)(ItemModel.OfferDate, value, "OfferDate") Then
        'Raise this ViewModels Property changed so that the UI gets updated, if bound
        RaisePropertyChanged("OfferDate")
        ' OfferDate_Formatted derives from this value, so it is re-notified to keep the bound text
        ' current.
        RaisePropertyChanged("OfferDate_Formatted")
      End If
      'flag BusinessObject as modified
      ItemModel.MarkAsModified()

      If Attached Then ParentCollection.Modified = True
      Modified = True
      'Record event to enable Undo
      PropertyModified(Of Date?)("OfferDate", originalValue, True)
    End Set
  End Property

  ''' <summary>
  ''' Returns the user label, or GetTextString with "Offer Date" as the fallback.
  ''' </summary>
  Public ReadOnly Property OfferDate_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("OfferDate", result) = False Then
        Return GetTextString("OfferDate", "Offer Date")
      Else
        Return result
      End If
    End Get
  End Property

  ''' <summary>
  ''' Checking sets a date and unchecking clears it, so the check box and OfferDate stay in step
  ''' through HasValue.
  ''' </summary>
  Public Property OfferDate_IsChecked As Boolean
    Get
      Return OfferDate.HasValue
    End Get
    Set(value As Boolean)
      'Get original (Unchanged) value
      Dim originalIsChecked = OfferDate.HasValue
      'Set property value based on checked
      If value = False Then
        OfferDate = Nothing
      Else
        ' Date.Now.Date is today's local date at midnight, so no time part is stored.
        OfferDate = Date.Now.Date
      End If
      'Raise event to update UI
      RaisePropertyChanged("OfferDate_IsChecked")
      ' Because the OfferDate setter already recorded its own undo entry, one toggle produces two
      ' PropertyModified records: the date and the check state.
      RaisePropertyChanged("OfferDate_Visible")

      'record event to enable Undo
      PropertyModified(Of Boolean)("OfferDate_IsChecked", originalIsChecked, True)
    End Set
  End Property

  ''' <summary>
  ''' In View mode the field is hidden when no offer date is set.
  ''' </summary>
  Public ReadOnly Property OfferDate_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("OfferDate")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.ViewEdit : Return True
        Case CheckVisibilityEnum.Normal
          If ViewMode = ViewModeEnum.View Then
            If OfferDate.HasValue = False Then Return False
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Returns the user tooltip for OfferDate, or "Enter OfferDate" by default.
  ''' </summary>
  Public ReadOnly Property OfferDate_ToolTip() As String
    Get
      Dim result = UserDefinedToolTip("OfferDate")
      If result = "" Then result = "Enter OfferDate"
      Return result
    End Get
  End Property

  ''' <summary>
  ''' Same rule as OfferDate_Formatted: the user hook first, then "" for no date, then the short
  ''' day-month-year pattern.
  ''' </summary>
  Public ReadOnly Property InviteDate_Formatted As String
    Get
      Dim result As String = ""
      If UserGetFormattedValue("InviteDate", result) = False Then
        If InviteDate.HasValue Then
          Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", InviteDate)
        Else
          Return ""
        End If
      Else
        Return result
      End If
    End Get
  End Property

  ''' <summary>
  ''' Nullable date in the InviteDate column, read from ItemModel, from the lookup view model, or as
  ''' a fixed date in design mode.
  ''' </summary>
  <VSEditor("tblEventDelegate", "InviteDate")> _
  Public Property InviteDate As Date?
    Get
      If bootstrapper.isDesignMode Then
        Return CDate("01-Jan-2000")
      Else
        If ItemModel IsNot Nothing Then
          If ItemModel.InviteDate.HasValue Then
            Return ItemModel.InviteDate
          Else
            Return Nothing
          End If
        ElseIf LKEventDelegateViewModel IsNot Nothing Then
          ' Read as Date? so a missing lookup value remains Nothing.
          Return LKEventDelegateViewModel.GetValue(Of Date?)("InviteDate")
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(ByVal value As Date?)
      'Set business object property 
      'get current value
      Dim originalValue = ItemModel.InviteDate
      'Call ChangePropertyValue so as to cause Property Changed notification to be sent
      If ChangePropertyValue(Of Date?)(ItemModel.InviteDate, value, "InviteDate") Then
        'Raise this ViewModels Property changed so that the UI gets updated, if bound
        RaisePropertyChanged("InviteDate")
        ' Keeps InviteDate_Formatted in step with the new value for bound controls.
        RaisePropertyChanged("InviteDate_Formatted")
      End If
      'flag BusinessObject as modified
      ItemModel.MarkAsModified()

      If Attached Then ParentCollection.Modified = True
      Modified = True
      'Record event to enable Undo
      PropertyModified(Of Date?)("InviteDate", originalValue, True)
    End Set
  End Property

  ''' <summary>
  ''' Returns the user label, or GetTextString with "Invite Date" as the fallback.
  ''' </summary>
  Public ReadOnly Property InviteDate_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("InviteDate", result) = False Then
        Return GetTextString("InviteDate", "Invite Date")
      Else
        Return result
      End If
    End Get
  End Property

  ''' <summary>
  ''' Mirrors OfferDate_IsChecked: the check state is simply whether InviteDate has a value.
  ''' </summary>
  Public Property InviteDate_IsChecked As Boolean
    Get
      Return InviteDate.HasValue
    End Get
    Set(value As Boolean)
      'Get original (Unchanged) value
      Dim originalIsChecked = InviteDate.HasValue
      'Set property value based on checked
      If value = False Then
        InviteDate = Nothing
      Else
        ' Checking stamps today's local date with a midnight time, through the InviteDate setter
        ' and its notifications.
        InviteDate = Date.Now.Date
      End If
      'Raise event to update UI
      RaisePropertyChanged("InviteDate_IsChecked")
      RaisePropertyChanged("InviteDate_Visible")

      'record event to enable Undo
      PropertyModified(Of Boolean)("InviteDate_IsChecked", originalIsChecked, True)
    End Set
  End Property

  ''' <summary>
  ''' In View mode the field is hidden when no invite date is set.
  ''' </summary>
  Public ReadOnly Property InviteDate_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("InviteDate")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.ViewEdit : Return True
        Case CheckVisibilityEnum.Normal
          If ViewMode = ViewModeEnum.View Then
            If InviteDate.HasValue = False Then Return False
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Returns the user tooltip for InviteDate, or "Enter InviteDate" by default.
  ''' </summary>
  Public ReadOnly Property InviteDate_ToolTip() As String
    Get
      Dim result = UserDefinedToolTip("InviteDate")
      If result = "" Then result = "Enter InviteDate"
      Return result
    End Get
  End Property

  ''' <summary>
  ''' Long text field with the same lazy-load and Nothing-ignoring rules as
  ''' AdditionalInformationXML, but without a formatted companion.
  ''' </summary>
  <VSEditor("tblEventDelegate", "Experience", MaxLength:=10000)> _
  Public Property Experience As String
    Get
      If bootstrapper.isDesignMode Then
        Return "(Experience Value)"
      Else
        If ItemModel IsNot Nothing Then
          ' The read is skipped for records still ToBeCreated, for text already loaded, and while
          ' a read is already in progress.
          If ItemModel.ObjectState <> ObjectStateEnum.ToBeCreated AndAlso _
           ItemModel.Experience_Read = False AndAlso _
           ItemModel.Experience_Reading = False Then
            ReadExperience()
          End If
          Return ItemModel.Experience
        ElseIf LKEventDelegateViewModel IsNot Nothing Then
          Return LKEventDelegateViewModel.GetValue(Of String)("Experience")
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(ByVal value As String)
      ' Assigning Nothing is a no-op; "" must be used to clear the text.
      If value Is Nothing Then Return
      'Set business object property 
      'get current value
      Dim originalValue = ItemModel.Experience
      'Call ChangePropertyValue so as to cause Property Changed notification to be sent
      If ChangePropertyValue(Of String)(ItemModel.Experience, value, "Experience") Then
        'Raise this ViewModels Property changed so that the UI gets updated, if bound
        RaisePropertyChanged("Experience")
      End If
      ' The per-field modified flag is set even when ChangePropertyValue reports no change.
      ItemModel.Experience_Modified = True
      'flag BusinessObject as modified
      ItemModel.MarkAsModified()

      If Attached Then ParentCollection.Modified = True
      Modified = True
      'Record event to enable Undo
      PropertyModified(Of String)("Experience", originalValue, True)
    End Set
  End Property

  ''' <summary>
  ''' Returns the user label, or GetTextString with "Experience" as the fallback.
  ''' </summary>
  Public ReadOnly Property Experience_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("Experience", result) = False Then
        Return GetTextString("Experience", "Experience")
      Else
        Return result
      End If
    End Get
  End Property

#End Region

#End Region

End Class
