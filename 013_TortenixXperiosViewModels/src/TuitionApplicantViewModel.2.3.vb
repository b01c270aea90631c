' Gives each tuition-applicant field the check-box state, visibility flag and display string that
' a bound view reads. For the optional fields AdditionalInformationForm, Booker and Bursary1,
' "checked" simply means HasValue. Unchecking clears the value. Checking either of the two
' lookup-backed fields fills in a default lookup entry, or shows a message when the lookup is
' empty. Each setter then raises change notifications and reports the edit through
' PropertyModified. Visibility and formatting first ask the UserCodeCheckVisibility and
' UserGetFormattedValue hooks and fall back to built-in rules when a hook defers.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class TuitionApplicantViewModel

#Region "Properties"

#Region "AdditionalInformationForm"

#Region "AdditionalInformationForm Data Members"



#End Region

#Region "AdditionalInformationForm Check Value"

  Overrides Property AdditionalInformationForm_IsChecked As Boolean
    Get
      Return AdditionalInformationForm.HasValue
    End Get
    Set(value As Boolean)
      ' Captured before any change so PropertyModified receives the checked state as it was before
      ' this set.
      Dim oldValue As Boolean = AdditionalInformationForm.HasValue
      If Not value Then
        AdditionalInformationForm = Nothing
      ElseIf AvailableTortenixFormLK.Count = 0 Then
        ' Nothing is assigned on this path, so the value stays null and the getter still returns
        ' False; the notification below makes a bound check box re-read it and untick itself.
        DisplayMessage("Select " & AdditionalInformationForm_Label, "No 'Tortenix Forms' found. Please close this form and define at least one 'Tortenix Form' in order to select this option")
      Else
        ' Ticking the box picks the first entry of AvailableTortenixFormLK as the default form.
        AdditionalInformationForm_TortenixFormLK = AvailableTortenixFormLK(0)
        RaisePropertyChanged("AdditionalInformationForm_TortenixFormLK")
      End If
      ' Raised on every path because the getter derives from HasValue. The Visible notification is
      ' needed because Default-mode visibility depends on that same HasValue.
      RaisePropertyChanged("AdditionalInformationForm_IsChecked")
      RaisePropertyChanged("AdditionalInformationForm_Visible")
      PropertyModified(Of Boolean)("AdditionalInformationForm_IsChecked", oldValue, True)
    End Set
  End Property

#End Region

#Region "AdditionalInformationForm Visible"

  Overrides ReadOnly Property AdditionalInformationForm_Visible As Boolean
    Get
      ' The hook decides first: None hides the field and True shows it. Default applies the
      ' built-in rule, which hides an empty field only in the default view mode and shows it in
      ' every other mode. Any other enum value falls through to False.
      Select Case UserCodeCheckVisibility(NameOf(AdditionalInformationForm))
        Case CheckVisibilityEnum.None : Return False
        Case CheckVisibilityEnum.True : Return True
        Case CheckVisibilityEnum.Default
          If Me.ViewMode = ViewModeEnum.Default Then
            If Not Me.AdditionalInformationForm.HasValue Then Return False
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

#End Region


#Region "AdditionalInformationForm ToolTip"


#End Region

#End Region

#Region "AdditionalInformationXML"

  Public ReadOnly Property AdditionalInformationXML_Formatted As String
    Get
      Dim result As String = ""
      ' When the hook returns True, whatever it left in result is shown as is; the XML
      ' pretty-printing runs only when the hook declines.
      If Not UserGetFormattedValue(NameOf(AdditionalInformationXML), result) Then
        result = CoreFunctions.FormatXMLContent(AdditionalInformationXML)
      End If
      Return result
    End Get
  End Property


#Region "AdditionalInformationXML Data Members"



#End Region

#Region "AdditionalInformationXML Visible"

  Overrides ReadOnly Property AdditionalInformationXML_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(AdditionalInformationXML))
        Case CheckVisibilityEnum.None : Return False
        Case CheckVisibilityEnum.True : Return True
        Case CheckVisibilityEnum.Default
          If Me.ViewMode = ViewModeEnum.Default Then
            ' VB string equality treats Nothing as equal to "", so an unset XML value is hidden as
            ' well as an empty one.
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


#End Region

#End Region

#Region "ApplicationDateTime"

  Public ReadOnly Property ApplicationDateTime_Formatted As String
    Get
      Dim result As String = ""
      If Not UserGetFormattedValue(NameOf(ApplicationDateTime), result) Then
        ' Uses the current UI culture for the month name, so day 5 of March prints as "05-Mar-"
        ' followed by the last two digits of the year in an English culture.
        result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ApplicationDateTime)
      End If
      Return result
    End Get
  End Property


#Region "ApplicationDateTime Data Members"


#End Region


#Region "ApplicationDateTime Visible"

  Overrides ReadOnly Property ApplicationDateTime_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(ApplicationDateTime))
        Case CheckVisibilityEnum.None : Return False
        Case CheckVisibilityEnum.True : Return True
        Case CheckVisibilityEnum.Default
          If Me.ViewMode = ViewModeEnum.Default Then
            ' A value equal to Nothing, the type's default, counts as not yet entered and hides
            ' the field in the default view mode.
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


#End Region

#End Region

#Region "ApplicationRef"


#Region "ApplicationRef Data Members"



#End Region

#Region "ApplicationRef Visible"

  Overrides ReadOnly Property ApplicationRef_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(ApplicationRef))
        Case CheckVisibilityEnum.None : Return False
        Case CheckVisibilityEnum.True : Return True
        Case CheckVisibilityEnum.Default
          If Me.ViewMode = ViewModeEnum.Default Then
            ' Same Nothing-or-empty rule as the XML field, so a blank reference is hidden in the
            ' default view mode.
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


#End Region

#End Region

#Region "Booker"

#Region "Booker Data Members"



#End Region

#Region "Booker Check Value"

  Overrides Property Booker_IsChecked As Boolean
    Get
      Return Booker.HasValue
    End Get
    Set(value As Boolean)
      ' Booker has no lookup default. Ticking leaves Booker null, so the getter keeps returning
      ' False until Booker is assigned some other way.
      Dim oldValue As Boolean = Booker.HasValue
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
      ' Same three-way hook rule as the other Visible properties, keyed by the Booker name.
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


#End Region

#End Region

#Region "Bursary1"


#Region "Bursary1 Data Members"



#End Region

#Region "Bursary1 Check Value"

  Overrides Property Bursary1_IsChecked As Boolean
    Get
      Return Bursary1.HasValue
    End Get
    Set(value As Boolean)
      Dim oldValue As Boolean = Bursary1.HasValue
      If Not value Then
        Bursary1 = Nothing
      ElseIf AvailableBursaryLK.Count = 0 Then
        ' As with the form lookup, the value stays unset here, so the check box reverts once the
        ' notification below is handled.
        DisplayMessage("Select " & Bursary1_Label, "No 'Bursarys' found. Please close this form and define at least one 'Bursary' in order to select this option")
      Else
        ' The first available bursary becomes the default selection, and the lookup-property
        ' notification lets a bound picker show it.
        Bursary1_BursaryLK = AvailableBursaryLK(0)
        RaisePropertyChanged("Bursary1_BursaryLK")
      End If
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


#End Region

#End Region

#Region "Bursary1Amt"

  Public ReadOnly Property Bursary1Amt_Formatted As String
    Get
      Dim result As String = ""
      If Not UserGetFormattedValue(NameOf(Bursary1Amt), result) Then
        ' Currency format with the thread's current culture, so an amount of 1500 prints as
        ' "$1,500.00" under US English.
        result = String.Format("{0:c}", Bursary1Amt)
      End If
      Return result
    End Get
  End Property


#Region "Bursary1Amt Data Members"



#End Region

#Region "Bursary1Amt Visible"

  Overrides ReadOnly Property Bursary1Amt_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Bursary1Amt))
        Case CheckVisibilityEnum.None : Return False
        Case CheckVisibilityEnum.True : Return True
        Case CheckVisibilityEnum.Default
          If Me.ViewMode = ViewModeEnum.Default Then
            ' A numeric amount equal to Nothing (zero) is treated as unset, so a zero bursary is
            ' hidden in the default view mode.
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


#End Region

#End Region

#Region "Bursary2"


#Region "Bursary2 Data Members"



#End Region

#End Region

#End Region

End Class
