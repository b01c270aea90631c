Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class TuitionApplicantViewModel
  Inherits PupilActivityViewModel

#Region "Properties"

#Region "AdditionalInformationForm"

#Region "AdditionalInformationForm Data Members"

  Overrides Property AdditionalInformationForm As Guid?
    Get
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If Me.ItemModel IsNot Nothing Then
        If DirectCast(Me.ItemModel, PupilActivityModel).AdditionalInformationForm.HasValue Then Return DirectCast(Me.ItemModel, PupilActivityModel).AdditionalInformationForm
        Return Nothing
      ElseIf Me.LKTuitionApplicantViewModel IsNot Nothing Then
        ' With no model, the value comes from the lookup view model, keyed by the property name as
        ' a string. That key must stay in step with the property name.
        Return Me.LKTuitionApplicantViewModel.GetValue(Of Guid?)("AdditionalInformationForm")
      Else
        Return Nothing
      End If
    End Get
    Set(value As Guid?)
      ' Without an ItemModel there is nothing to write to, so values coming from the lookup view
      ' model are read-only through this setter.
      If ItemModel Is Nothing Then Exit Property
      ' The old value must be read before ChangePropertyValue overwrites the field, because
      ' PropertyModified below reports it as the previous value.
      Dim oldValue As Guid? = DirectCast(ItemModel, PupilActivityModel).AdditionalInformationForm
      ' The getter reads through a PupilActivityModel cast and the setter writes through a
      ' TuitionApplicantModel cast. ItemModel must satisfy both casts, or DirectCast throws
      ' InvalidCastException here.
      Dim hasChanged = ChangePropertyValue(DirectCast(ItemModel, TuitionApplicantModel).AdditionalInformationForm, value, "AdditionalInformationForm")
      If hasChanged Then
        RaisePropertyChanged("AdditionalInformationForm")
        ' Visibility depends on HasValue in default view mode, so it has to be re-evaluated
        ' whenever the value changes.
        RaisePropertyChanged("AdditionalInformationForm_Visible")
        ' The lookup-bound companion property is derived from this value and must refresh with it.
        RaisePropertyChanged("AdditionalInformationForm_AdditionalInformationFormLK")
      End If
      ' This runs whether or not the value changed, so assigning the same value still flags the
      ' item, its parent collection and this view model as modified, and still records a
      ' PropertyModified entry.
      ItemModel.MarkAsModified()
      ' The parent collection is flagged only while this item is attached to one.
      If Attached Then
        ParentCollection.Modified = True
      End If
      Modified = True
      PropertyModified(Of Guid?)("AdditionalInformationForm", oldValue, True)

    End Set
  End Property

  Public Overrides ReadOnly Property AdditionalInformationForm_Label As String
    Get
      Dim result = ""
      ' A user-defined label takes precedence. Otherwise the language string keyed by the property
      ' name is used, with English text as the fallback.
      If Not UserGetLabelDsc(NameOf(AdditionalInformationForm), result) Then
        result = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
      End If
      Return result
    End Get
  End Property

#End Region

#Region "AdditionalInformationForm Check Value"

  Overrides Property AdditionalInformationForm_IsChecked As Boolean
    Get
      Return AdditionalInformationForm.HasValue
    End Get
    Set(value As Boolean)
      ' The state is captured before any assignment, because the setters called below change
      ' HasValue.
      Dim oldValue As Boolean = AdditionalInformationForm.HasValue
      If Not value Then
        AdditionalInformationForm = Nothing
      ElseIf AvailableTortenixFormLK.Count = 0 Then
        DisplayMessage("Select " & AdditionalInformationForm_Label, "No 'Tortenix Forms' found. Please close this form and define at least one 'Tortenix Form' in order to select this option")
      Else
        ' Ticking the box picks the first entry of AvailableTortenixFormLK as the default form.
        AdditionalInformationForm_TortenixFormLK = AvailableTortenixFormLK(0)
        RaisePropertyChanged("AdditionalInformationForm_TortenixFormLK")
      End If
      ' This is raised on every branch so the bound checkbox re-reads the getter, which is only
      ' AdditionalInformationForm.HasValue. If no form could be chosen, the box therefore returns
      ' to unchecked.
      RaisePropertyChanged("AdditionalInformationForm_IsChecked")
      RaisePropertyChanged("AdditionalInformationForm_Visible")
      PropertyModified(Of Boolean)("AdditionalInformationForm_IsChecked", oldValue, True)
    End Set
  End Property

#End Region

#Region "AdditionalInformationForm Visible"

  Overrides ReadOnly Property AdditionalInformationForm_Visible As Boolean
    Get
      ' A user rule decides first: None always hides the field and True always shows it. Only
      ' Default falls through to the built-in rule.
      Select Case UserCodeCheckVisibility(NameOf(AdditionalInformationForm))
        Case CheckVisibilityEnum.None : Return False
        Case CheckVisibilityEnum.True : Return True
        Case CheckVisibilityEnum.Default
          ' In the default view mode an empty field is hidden. Every other view mode shows the
          ' field even when it is empty.
          If Me.ViewMode = ViewModeEnum.Default Then
            If Not Me.AdditionalInformationForm.HasValue Then Return False
            Return True
          Else
            Return True
          End If
      End Select
      ' Any visibility result other than None, True or Default hides the field.
      Return False
    End Get
  End Property

#End Region


#Region "AdditionalInformationForm ToolTip"

  Overrides ReadOnly Property AdditionalInformationForm_ToolTip As String
    Get
      ' The tooltip comes only from the user-defined text for this property name.
      Dim result As String = UserDefinedToolTip("AdditionalInformationForm")
      If result = "" Then
        result = ""
      End If
      Return result
    End Get
  End Property

#End Region

#End Region

#Region "AdditionalInformationXML"

  Public ReadOnly Property AdditionalInformationXML_Formatted As String
    Get
      Dim result As String = ""
      ' A user-defined formatter takes precedence over the built-in XML formatting.
      If Not UserGetFormattedValue(NameOf(AdditionalInformationXML), result) Then
        result = CoreFunctions.FormatXMLContent(AdditionalInformationXML)
      End If
      Return result
    End Get
  End Property


#Region "AdditionalInformationXML Data Members"

  Overrides Property AdditionalInformationXML As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(AdditionalInformationXML Value)"
      If Me.ItemModel IsNot Nothing Then
        Return DirectCast(Me.ItemModel, PupilActivityModel).AdditionalInformationXML
      ElseIf Me.LKTuitionApplicantViewModel IsNot Nothing Then
        Return Me.LKTuitionApplicantViewModel.GetValue(Of String)("AdditionalInformationXML")
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      ' A Nothing assignment is ignored, so the XML can be blanked only by assigning an empty
      ' string.
      If value Is Nothing Then Exit Property
      If Me.ItemModel Is Nothing Then Exit Property
      Dim oldValue As String = DirectCast(Me.ItemModel, PupilActivityModel).AdditionalInformationXML
      Dim hasChanged = ChangePropertyValue(DirectCast(ItemModel, TuitionApplicantModel).AdditionalInformationXML, value, "AdditionalInformationXML")
      If hasChanged Then
        RaisePropertyChanged("AdditionalInformationXML")
        ' The formatted text is derived from the raw XML, so bindings to it need their own
        ' notification.
        RaisePropertyChanged("AdditionalInformationXML_Formatted")
      End If
      ItemModel.MarkAsModified()
      If Attached Then
        ParentCollection.Modified = True
      End If
      Modified = True
      PropertyModified("AdditionalInformationXML", oldValue, True)
    End Set
  End Property

  Public Overrides ReadOnly Property AdditionalInformationXML_Label As String
    Get
      Dim result = ""
      If Not UserGetLabelDsc(NameOf(AdditionalInformationXML), result) Then
        result = XperiosLanguage.GetLanguageString("AdditionalInformationXML", "Additional Information XML")
      End If
      Return result
    End Get
  End Property

#End Region

#Region "AdditionalInformationXML Visible"

  Overrides ReadOnly Property AdditionalInformationXML_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(AdditionalInformationXML))
        Case CheckVisibilityEnum.None : Return False
        Case CheckVisibilityEnum.True : Return True
        Case CheckVisibilityEnum.Default
          If Me.ViewMode = ViewModeEnum.Default Then
            ' In VB, comparing a string to "" is true for Nothing as well as for an empty string,
            ' so either one hides the field in default view mode.
            If Me.AdditionalInformationXML = "" Then Return False
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

#End Region


#Region "AdditionalInformationXML ToolTip"

  Overrides ReadOnly Property AdditionalInformationXML_ToolTip As String
    Get
      Dim result As String = UserDefinedToolTip("AdditionalInformationXML")
      If result = "" Then
        result = ""
      End If
      Return result
    End Get
  End Property

#End Region

#End Region

#Region "ApplicationDateTime"

  Public ReadOnly Property ApplicationDateTime_Formatted As String
    Get
      Dim result As String = ""
      If Not UserGetFormattedValue(NameOf(ApplicationDateTime), result) Then
        ' The date is formatted with the UI culture, not the formatting culture. The month
        ' abbreviation therefore follows the display language, and the year is always two digits.
        result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ApplicationDateTime)
      End If
      Return result
    End Get
  End Property


#Region "ApplicationDateTime Data Members"

  Overrides Property ApplicationDateTime As Date
    Get
      If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
      If Me.ItemModel IsNot Nothing Then
        Return DirectCast(Me.ItemModel, PupilActivityModel).ApplicationDateTime
      ElseIf Me.LKTuitionApplicantViewModel IsNot Nothing Then
        Return Me.LKTuitionApplicantViewModel.GetValue(Of Date)("ApplicationDateTime")
      Else
        ' Returning Nothing from a Date property yields Date.MinValue.
        Return Nothing
      End If
    End Get
    Set(value As Date)
      If Me.ItemModel Is Nothing Then Exit Property
      Dim oldValue As Date = DirectCast(Me.ItemModel, PupilActivityModel).ApplicationDateTime
      Dim hasChanged = ChangePropertyValue(DirectCast(ItemModel, TuitionApplicantModel).ApplicationDateTime, value, "ApplicationDateTime")
      If hasChanged Then
        RaisePropertyChanged("ApplicationDateTime")
        RaisePropertyChanged("ApplicationDateTime_Formatted")
      End If
      ItemModel.MarkAsModified()
      If Attached Then
        ParentCollection.Modified = True
      End If
      Modified = True
      PropertyModified("ApplicationDateTime", oldValue, True)
    End Set
  End Property

#End Region

  Public Overrides ReadOnly Property ApplicationDateTime_Label As String
    Get
      Dim result = ""
      If Not UserGetLabelDsc(NameOf(ApplicationDateTime), result) Then
        result = XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
      End If
      Return result
    End Get
  End Property

#Region "ApplicationDateTime Visible"

  Overrides ReadOnly Property ApplicationDateTime_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(ApplicationDateTime))
        Case CheckVisibilityEnum.None : Return False
        Case CheckVisibilityEnum.True : Return True
        Case CheckVisibilityEnum.Default
          If Me.ViewMode = ViewModeEnum.Default Then
            ' Comparing a Date to Nothing compares it to Date.MinValue, which is also what the
            ' getter returns when there is no model and no lookup view model. An unset date is
            ' therefore hidden in default view mode.
            If Me.ApplicationDateTime = Nothing Then Return False
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

#End Region


#Region "ApplicationDateTime ToolTip"

  Overrides ReadOnly Property ApplicationDateTime_ToolTip As String
    Get
      Dim result As String = UserDefinedToolTip("ApplicationDateTime")
      If result = "" Then
        result = ""
      End If
      Return result
    End Get
  End Property

#End Region

#End Region

#Region "ApplicationRef"


#Region "ApplicationRef Data Members"

  Overrides Property ApplicationRef As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(ApplicationRef Value)"
      If Me.ItemModel IsNot Nothing Then
        Return DirectCast(Me.ItemModel, PupilActivityModel).ApplicationRef
      ElseIf Me.LKTuitionApplicantViewModel IsNot Nothing Then
        Return Me.LKTuitionApplicantViewModel.GetValue(Of String)("ApplicationRef")
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      If value Is Nothing Then Exit Property
      If Me.ItemModel Is Nothing Then Exit Property
      Dim oldValue As String = DirectCast(Me.ItemModel, PupilActivityModel).ApplicationRef
      Dim hasChanged = ChangePropertyValue(DirectCast(ItemModel, TuitionApplicantModel).ApplicationRef, value, "ApplicationRef")
      If hasChanged Then
        RaisePropertyChanged("ApplicationRef")
      End If
      ItemModel.MarkAsModified()
      If Attached Then
        ParentCollection.Modified = True
      End If
      Modified = True
      PropertyModified("ApplicationRef", oldValue, True)
    End Set
  End Property

  Public Overrides ReadOnly Property ApplicationRef_Label As String
    Get
      Dim result = ""
      If Not UserGetLabelDsc(NameOf(ApplicationRef), result) Then
        result = XperiosLanguage.GetLanguageString("ApplicationRef", "Application Ref")
      End If
      Return result
    End Get
  End Property

#End Region

#Region "ApplicationRef Visible"

  Overrides ReadOnly Property ApplicationRef_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(ApplicationRef))
        Case CheckVisibilityEnum.None : Return False
        Case CheckVisibilityEnum.True : Return True
        Case CheckVisibilityEnum.Default
          If Me.ViewMode = ViewModeEnum.Default Then
            If Me.ApplicationRef = "" Then Return False
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

#End Region


#Region "ApplicationRef ToolTip"

  Overrides ReadOnly Property ApplicationRef_ToolTip As String
    Get
      Dim result As String = UserDefinedToolTip("ApplicationRef")
      If result = "" Then
        result = ""
      End If
      Return result
    End Get
  End Property

#End Region

#End Region

#Region "Booker"

#Region "Booker Data Members"

  Overrides Property Booker As Guid?
    Get
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If Me.ItemModel IsNot Nothing Then
        If DirectCast(Me.ItemModel, PupilActivityModel).Booker.HasValue Then Return DirectCast(Me.ItemModel, PupilActivityModel).Booker
        Return Nothing
      ElseIf Me.LKTuitionApplicantViewModel IsNot Nothing Then
        Return Me.LKTuitionApplicantViewModel.GetValue(Of Guid?)("Booker")
      Else
        Return Nothing
      End If
    End Get
    Set(value As Guid?)
      If Me.ItemModel Is Nothing Then Exit Property
      Dim oldValue As Guid? = DirectCast(Me.ItemModel, PupilActivityModel).Booker
      Dim hasChanged = ChangePropertyValue(DirectCast(ItemModel, TuitionApplicantModel).Booker, value, "Booker")
      If hasChanged Then
        RaisePropertyChanged("Booker")
        ' Booker_Visible depends on Booker.HasValue, so it has to be refreshed when the value
        ' changes.
        RaisePropertyChanged("Booker_Visible")
        RaisePropertyChanged("Booker_BookerLK")
      End If
      ItemModel.MarkAsModified()
      If Attached Then
        ParentCollection.Modified = True
      End If
      Modified = True
      PropertyModified("Booker", oldValue, True)
    End Set
  End Property

  Public Overrides ReadOnly Property Booker_Label As String
    Get
      Dim result = ""
      If Not UserGetLabelDsc(NameOf(Booker), result) Then
        result = XperiosLanguage.GetLanguageString("Booker", "Booker")
      End If
      Return result
    End Get
  End Property

#End Region

#Region "Booker Check Value"

  Overrides Property Booker_IsChecked As Boolean
    Get
      Return Booker.HasValue
    End Get
    Set(value As Boolean)
      ' The previous state is captured before Booker is cleared, for the PropertyModified record.
      Dim oldValue As Boolean = Booker.HasValue
      ' Only unticking acts. Ticking assigns nothing, so Booker_IsChecked stays False until a
      ' Booker is set some other way.
      If Not value Then
        Booker = Nothing
      End If
      RaisePropertyChanged("Booker_IsChecked")
      RaisePropertyChanged("Booker_Visible")
      PropertyModified(Of Boolean)("Booker_IsChecked", oldValue, True)
    End Set
  End Property

#End Region

#Region "Booker Visible"

  Overrides ReadOnly Property Booker_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Booker))
        Case CheckVisibilityEnum.None : Return False
        Case CheckVisibilityEnum.True : Return True
        Case CheckVisibilityEnum.Default
          If Me.ViewMode = ViewModeEnum.Default Then
            If Not Me.Booker.HasValue Then Return False
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

#End Region


#Region "Booker ToolTip"

  Overrides ReadOnly Property Booker_ToolTip As String
    Get
      Dim result As String = UserDefinedToolTip("Booker")
      If result = "" Then
        result = ""
      End If
      Return result
    End Get
  End Property

#End Region

#End Region

#Region "Bursary1"


#Region "Bursary1 Data Members"

  Overrides Property Bursary1 As Guid?
    Get
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If Me.ItemModel IsNot Nothing Then
        If DirectCast(Me.ItemModel, PupilActivityModel).Bursary1.HasValue Then Return DirectCast(Me.ItemModel, PupilActivityModel).Bursary1
        Return Nothing
      ElseIf Me.LKTuitionApplicantViewModel IsNot Nothing Then
        Return Me.LKTuitionApplicantViewModel.GetValue(Of Guid?)("Bursary1")
      Else
        Return Nothing
      End If
    End Get
    Set(value As Guid?)
      If Me.ItemModel Is Nothing Then Exit Property
      Dim oldValue As Guid? = DirectCast(Me.ItemModel, PupilActivityModel).Bursary1
      Dim hasChanged = ChangePropertyValue(DirectCast(ItemModel, TuitionApplicantModel).Bursary1, value, "Bursary1")
      If hasChanged Then
        RaisePropertyChanged("Bursary1")
        ' Bursary1_Visible depends on HasValue in default view mode, so it has to be refreshed
        ' here.
        RaisePropertyChanged("Bursary1_Visible")
        RaisePropertyChanged("Bursary1_Bursary1LK")
      End If
      ItemModel.MarkAsModified()
      If Attached Then
        ParentCollection.Modified = True
      End If
      Modified = True
      PropertyModified("Bursary1", oldValue, True)
    End Set
  End Property

  Public Overrides ReadOnly Property Bursary1_Label As String
    Get
      Dim result = ""
      If Not UserGetLabelDsc(NameOf(Bursary1), result) Then
        result = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
      End If
      Return result
    End Get
  End Property

#End Region

#Region "Bursary1 Check Value"

  Overrides Property Bursary1_IsChecked As Boolean
    Get
      Return Bursary1.HasValue
    End Get
    Set(value As Boolean)
      ' The state is taken before assigning, because clearing Bursary1 changes HasValue.
      Dim oldValue As Boolean = Bursary1.HasValue
      If Not value Then
        Bursary1 = Nothing
      ElseIf AvailableBursaryLK.Count = 0 Then
        DisplayMessage("Select " & Bursary1_Label, "No 'Bursarys' found. Please close this form and define at least one 'Bursary' in order to select this option")
      Else
        ' Ticking the box defaults to the first entry of AvailableBursaryLK. An empty list shows
        ' the message above instead and leaves Bursary1 empty.
        Bursary1_BursaryLK = AvailableBursaryLK(0)
        RaisePropertyChanged("Bursary1_BursaryLK")
      End If
      ' This is raised on every branch so the checkbox re-reads Bursary1.HasValue and reverts when
      ' no bursary could be chosen.
      RaisePropertyChanged("Bursary1_IsChecked")
      RaisePropertyChanged("Bursary1_Visible")
      PropertyModified(Of Boolean)("Bursary1_IsChecked", oldValue, True)
    End Set
  End Property

#End Region

#Region "Bursary1 Visible"

  Overrides ReadOnly Property Bursary1_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Bursary1))
        Case CheckVisibilityEnum.None : Return False
        Case CheckVisibilityEnum.True : Return True
        Case CheckVisibilityEnum.Default
          If Me.ViewMode = ViewModeEnum.Default Then
            If Not Me.Bursary1.HasValue Then Return False
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

#End Region


#Region "Bursary1 ToolTip"

  Overrides ReadOnly Property Bursary1_ToolTip As String
    Get
      Dim result As String = UserDefinedToolTip("Bursary1")
      If result = "" Then
        result = ""
      End If
      Return result
    End Get
  End Property

#End Region

#End Region

#Region "Bursary1Amt"

  Public ReadOnly Property Bursary1Amt_Formatted As String
    Get
      Dim result As String = ""
      If Not UserGetFormattedValue(NameOf(Bursary1Amt), result) Then
        ' "{0:c}" uses the current thread culture, not the UI culture used for the date. For
        ' example, 1250.5 gives "£1,250.50" under en-GB.
        result = String.Format("{0:c}", Bursary1Amt)
      End If
      Return result
    End Get
  End Property


#Region "Bursary1Amt Data Members"

  Overrides Property Bursary1Amt As Decimal
    Get
      If Bootstrapper.IsDesignMode Then Return 1
      If Me.ItemModel IsNot Nothing Then
        Return DirectCast(Me.ItemModel, PupilActivityModel).Bursary1Amt
      ElseIf Me.LKTuitionApplicantViewModel IsNot Nothing Then
        Return Me.LKTuitionApplicantViewModel.GetValue(Of Decimal)("Bursary1Amt")
      Else
        ' Returning Nothing from a Decimal property yields 0.
        Return Nothing
      End If
    End Get
    Set(value As Decimal)
      If Me.ItemModel Is Nothing Then Exit Property
      Dim oldValue As Decimal = DirectCast(Me.ItemModel, PupilActivityModel).Bursary1Amt
      Dim hasChanged = ChangePropertyValue(DirectCast(ItemModel, TuitionApplicantModel).Bursary1Amt, value, "Bursary1Amt")
      If hasChanged Then
        RaisePropertyChanged("Bursary1Amt")
        ' The currency text is derived from the amount and needs its own notification.
        RaisePropertyChanged("Bursary1Amt_Formatted")
      End If
      ItemModel.MarkAsModified()
      If Attached Then
        ParentCollection.Modified = True
      End If
      Modified = True
      PropertyModified("Bursary1Amt", oldValue, True)
    End Set
  End Property

  Public Overrides ReadOnly Property Bursary1Amt_Label As String
    Get
      Dim result = ""
      If Not UserGetLabelDsc(NameOf(Bursary1Amt), result) Then
        result = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1Amt")
      End If
      Return result
    End Get
  End Property

#End Region

#Region "Bursary1Amt Visible"

  Overrides ReadOnly Property Bursary1Amt_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Bursary1Amt))
        Case CheckVisibilityEnum.None : Return False
        Case CheckVisibilityEnum.True : Return True
        Case CheckVisibilityEnum.Default
          If Me.ViewMode = ViewModeEnum.Default Then
            ' Comparing a Decimal to Nothing compares it to 0, so a zero bursary amount is hidden
            ' in default view mode, the same as a missing one.
            If Me.Bursary1Amt = Nothing Then Return False
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

#End Region


#Region "Bursary1Amt ToolTip"

  Overrides ReadOnly Property Bursary1Amt_ToolTip As String
    Get
      Dim result As String = UserDefinedToolTip("Bursary1Amt")
      If result = "" Then
        result = ""
      End If
      Return result
    End Get
  End Property

#End Region

#End Region

#Region "Bursary2"


#Region "Bursary2 Data Members"

  Overrides Property Bursary2 As Guid?
    Get
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If Me.ItemModel IsNot Nothing Then
        If DirectCast(Me.ItemModel, PupilActivityModel).Bursary2.HasValue Then Return DirectCast(Me.ItemModel, PupilActivityModel).Bursary2
        Return Nothing
      ElseIf Me.LKTuitionApplicantViewModel IsNot Nothing Then
        Return Me.LKTuitionApplicantViewModel.GetValue(Of Guid?)("Bursary2")
      Else
        Return Nothing
      End If
    End Get
    Set(value As Guid?)
      If Me.ItemModel Is Nothing Then Exit Property
      Dim oldValue As Guid? = DirectCast(Me.ItemModel, PupilActivityModel).Bursary2
      Dim hasChanged = ChangePropertyValue(DirectCast(ItemModel, TuitionApplicantModel).Bursary2, value, "Bursary2")
      If hasChanged Then
        RaisePropertyChanged("Bursary2")
        RaisePropertyChanged("Bursary2_Visible")
        RaisePropertyChanged("Bursary2_Bursary2LK")
      End If
      ItemModel.MarkAsModified()
      If Attached Then
        ParentCollection.Modified = True
      End If
      Modified = True
      PropertyModified("Bursary2", oldValue, True)
    End Set
  End Property

  Public Overrides ReadOnly Property Bursary2_Label As String
    Get
      Dim result = ""
      If Not UserGetLabelDsc(NameOf(Bursary2), result) Then
        result = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
      End If
      Return result
    End Get
  End Property

#End Region

#End Region

#End Region

End Class
