' Exposes the contact linked through VenueContactID as read-only properties that a view can bind
' to. Each contact column gets a value property, a label property and a visibility property, and
' the date columns also get a formatted-text property. Each value property reads its column from
' VenueContactID_ContactLK through a null-conditional access, or returns a fixed placeholder when
' Bootstrapper.isDesignMode is set. Label properties let UserGetLabelDsc supply a caption first
' and fall back to EnsembleViewModel.GetTextString. Visibility properties ask
' UserCodeCheckVisibility for hidden, visible or auto; in auto they read the value property, so an
' empty field drops out only while ViewMode is view.
Imports Tortenix.Models
Imports Zendevio.Models
Imports Zendevio.DataProxy
Imports System.Runtime.CompilerServices
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Core

Partial Public Class ApplicationLineViewModel
  Inherits ListModifyItemBaseViewModel


#Region "Contact Properties"

  ''' <summary>
  ''' Visibility is decided in three tiers. An explicit hidden or visible from
  ''' UserCodeCheckVisibility wins outright. Auto defers to ViewMode, and in view mode the field
  ''' shows only when LandLine1 has text. Any other ViewMode keeps the field on screen even when it
  ''' is empty, so the visibility rule never depends on the value outside view mode.
  ''' </summary>
  Public ReadOnly Property VenueContactID_LandLine1_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VenueContactID_LandLine1")
        Case CheckVisibilityEnum.hidden
          Return False
        Case CheckVisibilityEnum.visible
          Return True
        Case CheckVisibilityEnum.auto
          Select Case ViewMode
            Case ViewModeEnum.view
              ' VB string equality treats Nothing as equal to "", so when VenueContactID_LandLine1
              ' yields Nothing because no contact is loaded, the field is hidden exactly as it
              ' would be for an empty string.
              If VenueContactID_LandLine1 = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select
      ' Every branch above returns, so this line is reached only when UserCodeCheckVisibility
      ' gives a value other than hidden, visible or auto; such a field is hidden.
      Return False
    End Get
  End Property


  ''' <summary>
  ''' The attribute ties this property to the LandLine2 column of tblContact and records a
  ''' 20-character maximum length for it.
  ''' </summary>
  <VSEditor("tblContact", "LandLine2", MaxLength:=20)>
  Public ReadOnly Property VenueContactID_LandLine2 As String
    Get
      ' In design mode a readable placeholder is returned, so a designer shows text in the field
      ' without any contact being loaded.
      If Bootstrapper.isDesignMode Then Return "(LandLine2 Value)"
      ' The ?. operator yields Nothing when VenueContactID_ContactLK is Nothing, so this returns
      ' Nothing instead of raising, and the matching _Visible check treats that as empty.
      Return VenueContactID_ContactLK?.LandLine2
    End Get
  End Property




  Public ReadOnly Property VenueContactID_LandLine2_Label As String
    Get
      ' The variable is initialised because it is handed to UserGetLabelDsc before anything else
      ' assigns it.
      Dim sValue As String = ""
      If Not UserGetLabelDsc("VenueContactID_LandLine2", sValue) Then
        sValue = EnsembleViewModel.GetTextString("LandLine2", "Land Line 2")
      End If
      Return sValue
    End Get
  End Property

  ''' <summary>
  ''' Same three-tier rule as LandLine1. In view mode under auto, a LandLine2 that is empty or
  ''' Nothing hides the field.
  ''' </summary>
  Public ReadOnly Property VenueContactID_LandLine2_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VenueContactID_LandLine2")
        Case CheckVisibilityEnum.hidden
          Return False
        Case CheckVisibilityEnum.visible
          Return True
        Case CheckVisibilityEnum.auto
          Select Case ViewMode
            Case ViewModeEnum.view
              If VenueContactID_LandLine2 = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Mobile numbers share the 20-character limit declared for the land-line columns.
  ''' </summary>
  <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
  Public ReadOnly Property VenueContactID_Mobile1 As String
    Get
      If Bootstrapper.isDesignMode Then Return "(Mobile1 Value)"
      Return VenueContactID_ContactLK?.Mobile1
    End Get
  End Property




  ''' <summary>
  ''' The override key passed to UserGetLabelDsc carries the VenueContactID_ prefix, whereas the
  ''' GetTextString key is the bare column name. A per-property caption can therefore differ from
  ''' the caption shared by every Mobile1 column.
  ''' </summary>
  Public ReadOnly Property VenueContactID_Mobile1_Label As String
    Get
      Dim sValue As String = ""
      If Not UserGetLabelDsc("VenueContactID_Mobile1", sValue) Then
        sValue = EnsembleViewModel.GetTextString("Mobile1", "Mobile 1")
      End If
      Return sValue
    End Get
  End Property

  Public ReadOnly Property VenueContactID_Mobile1_Visible As Boolean
    Get
      ' An explicit visible result shows Mobile1 even when it is empty in view mode; only auto
      ' consults the value.
      Select Case UserCodeCheckVisibility("VenueContactID_Mobile1")
        Case CheckVisibilityEnum.hidden
          Return False
        Case CheckVisibilityEnum.visible
          Return True
        Case CheckVisibilityEnum.auto
          Select Case ViewMode
            Case ViewModeEnum.view
              If VenueContactID_Mobile1 = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property


  <VSEditor("tblContact", "Mobile2", MaxLength:=20)>
  Public ReadOnly Property VenueContactID_Mobile2 As String
    Get
      If Bootstrapper.isDesignMode Then Return "(Mobile2 Value)"
      ' Returns Nothing, not an empty string, when no contact is linked; callers comparing with ""
      ' in VB still see it as empty.
      Return VenueContactID_ContactLK?.Mobile2
    End Get
  End Property




  Public ReadOnly Property VenueContactID_Mobile2_Label As String
    Get
      Dim sValue As String = ""
      If Not UserGetLabelDsc("VenueContactID_Mobile2", sValue) Then
        sValue = EnsembleViewModel.GetTextString("Mobile2", "Mobile 2")
      End If
      Return sValue
    End Get
  End Property

  ''' <summary>
  ''' Follows the same visibility rule as Mobile1, reading VenueContactID_Mobile2 only in the
  ''' auto-plus-view case.
  ''' </summary>
  Public ReadOnly Property VenueContactID_Mobile2_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VenueContactID_Mobile2")
        Case CheckVisibilityEnum.hidden
          Return False
        Case CheckVisibilityEnum.visible
          Return True
        Case CheckVisibilityEnum.auto
          Select Case ViewMode
            Case ViewModeEnum.view
              If VenueContactID_Mobile2 = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Address lines allow 50 characters, wider than the 20 declared for the phone columns.
  ''' </summary>
  <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
  Public ReadOnly Property VenueContactID_AddressLine1 As String
    Get
      If Bootstrapper.isDesignMode Then Return "(AddressLine1 Value)"
      Return VenueContactID_ContactLK?.AddressLine1
    End Get
  End Property




  Public ReadOnly Property VenueContactID_AddressLine1_Label As String
    Get
      Dim sValue As String = ""
      If Not UserGetLabelDsc("VenueContactID_AddressLine1", sValue) Then
        sValue = EnsembleViewModel.GetTextString("AddressLine1", "Address Line 1")
      End If
      Return sValue
    End Get
  End Property

  ''' <summary>
  ''' In view mode under auto, an address line with no text is hidden, so blank second lines and
  ''' partial addresses collapse on screen.
  ''' </summary>
  Public ReadOnly Property VenueContactID_AddressLine1_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VenueContactID_AddressLine1")
        Case CheckVisibilityEnum.hidden
          Return False
        Case CheckVisibilityEnum.visible
          Return True
        Case CheckVisibilityEnum.auto
          Select Case ViewMode
            Case ViewModeEnum.view
              If VenueContactID_AddressLine1 = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' The second address line carries the same 50-character limit as the first.
  ''' </summary>
  <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
  Public ReadOnly Property VenueContactID_AddressLine2 As String
    Get
      If Bootstrapper.isDesignMode Then Return "(AddressLine2 Value)"
      Return VenueContactID_ContactLK?.AddressLine2
    End Get
  End Property




  Public ReadOnly Property VenueContactID_AddressLine2_Label As String
    Get
      Dim sValue As String = ""
      If Not UserGetLabelDsc("VenueContactID_AddressLine2", sValue) Then
        sValue = EnsembleViewModel.GetTextString("AddressLine2", "Address Line 2")
      End If
      Return sValue
    End Get
  End Property

  ''' <summary>
  ''' Hidden in view mode under auto when empty; in any other mode the field always appears.
  ''' </summary>
  Public ReadOnly Property VenueContactID_AddressLine2_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VenueContactID_AddressLine2")
        Case CheckVisibilityEnum.hidden
          Return False
        Case CheckVisibilityEnum.visible
          Return True
        Case CheckVisibilityEnum.auto
          Select Case ViewMode
            Case ViewModeEnum.view
              If VenueContactID_AddressLine2 = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Town is declared with a 50-character limit on tblContact.
  ''' </summary>
  <VSEditor("tblContact", "Town", MaxLength:=50)>
  Public ReadOnly Property VenueContactID_Town As String
    Get
      If Bootstrapper.isDesignMode Then Return "(Town Value)"
      Return VenueContactID_ContactLK?.Town
    End Get
  End Property




  Public ReadOnly Property VenueContactID_Town_Label As String
    Get
      Dim sValue As String = ""
      If Not UserGetLabelDsc("VenueContactID_Town", sValue) Then
        sValue = EnsembleViewModel.GetTextString("Town", "Town")
      End If
      Return sValue
    End Get
  End Property

  ''' <summary>
  ''' Visibility follows the shared rule, testing VenueContactID_Town against "" only in auto and
  ''' view mode.
  ''' </summary>
  Public ReadOnly Property VenueContactID_Town_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VenueContactID_Town")
        Case CheckVisibilityEnum.hidden
          Return False
        Case CheckVisibilityEnum.visible
          Return True
        Case CheckVisibilityEnum.auto
          Select Case ViewMode
            Case ViewModeEnum.view
              If VenueContactID_Town = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' County also has a 50-character limit.
  ''' </summary>
  <VSEditor("tblContact", "County", MaxLength:=50)>
  Public ReadOnly Property VenueContactID_County As String
    Get
      If Bootstrapper.isDesignMode Then Return "(County Value)"
      Return VenueContactID_ContactLK?.County
    End Get
  End Property




  Public ReadOnly Property VenueContactID_County_Label As String
    Get
      Dim sValue As String = ""
      If Not UserGetLabelDsc("VenueContactID_County", sValue) Then
        sValue = EnsembleViewModel.GetTextString("County", "County")
      End If
      Return sValue
    End Get
  End Property

  ''' <summary>
  ''' An empty or Nothing county hides the field only in view mode under auto.
  ''' </summary>
  Public ReadOnly Property VenueContactID_County_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VenueContactID_County")
        Case CheckVisibilityEnum.hidden
          Return False
        Case CheckVisibilityEnum.visible
          Return True
        Case CheckVisibilityEnum.auto
          Select Case ViewMode
            Case ViewModeEnum.view
              If VenueContactID_County = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' PostCode is declared with a 10-character limit, the shortest of the free-text address columns.
  ''' </summary>
  <VSEditor("tblContact", "PostCode", MaxLength:=10)>
  Public ReadOnly Property VenueContactID_PostCode As String
    Get
      If Bootstrapper.isDesignMode Then Return "(PostCode Value)"
      Return VenueContactID_ContactLK?.PostCode
    End Get
  End Property




  Public ReadOnly Property VenueContactID_PostCode_Label As String
    Get
      Dim sValue As String = ""
      If Not UserGetLabelDsc("VenueContactID_PostCode", sValue) Then
        sValue = EnsembleViewModel.GetTextString("PostCode", "Post Code")
      End If
      Return sValue
    End Get
  End Property

  ''' <summary>
  ''' Same rule: the post code disappears in view mode only when it has no text.
  ''' </summary>
  Public ReadOnly Property VenueContactID_PostCode_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VenueContactID_PostCode")
        Case CheckVisibilityEnum.hidden
          Return False
        Case CheckVisibilityEnum.visible
          Return True
        Case CheckVisibilityEnum.auto
          Select Case ViewMode
            Case ViewModeEnum.view
              If VenueContactID_PostCode = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' CountryCode is limited to three characters.
  ''' </summary>
  <VSEditor("tblContact", "CountryCode", MaxLength:=3)>
  Public ReadOnly Property VenueContactID_CountryCode As String
    Get
      If Bootstrapper.isDesignMode Then Return "(CountryCode Value)"
      Return VenueContactID_ContactLK?.CountryCode
    End Get
  End Property




  Public ReadOnly Property VenueContactID_CountryCode_Label As String
    Get
      Dim sValue As String = ""
      If Not UserGetLabelDsc("VenueContactID_CountryCode", sValue) Then
        sValue = EnsembleViewModel.GetTextString("CountryCode", "Country Code")
      End If
      Return sValue
    End Get
  End Property

  ''' <summary>
  ''' The country code follows the shared empty-string test in view mode under auto.
  ''' </summary>
  Public ReadOnly Property VenueContactID_CountryCode_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VenueContactID_CountryCode")
        Case CheckVisibilityEnum.hidden
          Return False
        Case CheckVisibilityEnum.visible
          Return True
        Case CheckVisibilityEnum.auto
          Select Case ViewMode
            Case ViewModeEnum.view
              If VenueContactID_CountryCode = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Date columns carry no MaxLength in their attribute.
  ''' </summary>
  <VSEditor("tblContact", "CreatedDate")>
  Public ReadOnly Property VenueContactID_CreatedDate As Date
    Get
      ' The placeholder is a string literal that VB converts implicitly to Date before returning.
      If Bootstrapper.isDesignMode Then Return "01-Jan-2000"
      Return VenueContactID_ContactLK?.CreatedDate
    End Get
  End Property

  ''' <summary>
  ''' UserGetFormattedValue may provide the display text. Otherwise the date is rendered with the
  ''' pattern dd-MMM-yy, giving a two-digit day, the culture's abbreviated month name and a
  ''' two-digit year separated by hyphens.
  ''' </summary>
  Public ReadOnly Property VenueContactID_CreatedDate_Formatted As String
    Get
      Dim sValue As String = ""
      If Not UserGetFormattedValue("VenueContactID_CreatedDate", sValue) Then
        ' CurrentUICulture, not CurrentCulture, supplies the month abbreviation, so the month name
        ' follows the interface language.
        sValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", VenueContactID_CreatedDate)
      End If
      Return sValue
    End Get
  End Property


  Public ReadOnly Property VenueContactID_CreatedDate_Label As String
    Get
      Dim sValue As String = ""
      If Not UserGetLabelDsc("VenueContactID_CreatedDate", sValue) Then
        sValue = EnsembleViewModel.GetTextString("CreatedDate", "Created Date")
      End If
      Return sValue
    End Get
  End Property

  Public ReadOnly Property VenueContactID_CreatedDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VenueContactID_CreatedDate")
        Case CheckVisibilityEnum.hidden
          Return False
        Case CheckVisibilityEnum.visible
          Return True
        Case CheckVisibilityEnum.auto
          Select Case ViewMode
            Case ViewModeEnum.view
              ' Comparing a Date with Nothing compares it with Date's default value,
              ' DateTime.MinValue. Only that default hides the field in view mode; any other date
              ' shows.
              If VenueContactID_CreatedDate = Nothing Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Unlike CreatedDate, this column is a nullable Date, so an absent value stays distinguishable
  ''' from any real date.
  ''' </summary>
  <VSEditor("tblContact", "ActiveToDate")>
  Public ReadOnly Property VenueContactID_ActiveToDate As Date?
    Get
      If Bootstrapper.isDesignMode Then Return "01-Jan-2000"
      Return VenueContactID_ContactLK?.ActiveToDate
    End Get
  End Property

  ''' <summary>
  ''' The override is tried first. Without one, HasValue guards the formatting, so an absent
  ''' ActiveToDate yields an empty string rather than a formatted default date.
  ''' </summary>
  Public ReadOnly Property VenueContactID_ActiveToDate_Formatted As String
    Get
      Dim sValue As String = ""
      If Not UserGetFormattedValue("VenueContactID_ActiveToDate", sValue) Then
        If VenueContactID_ActiveToDate.HasValue Then
          ' The nullable is passed straight to String.Format, which applies the same dd-MMM-yy
          ' pattern under the UI culture to the date it holds.
          sValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", VenueContactID_ActiveToDate)
        End If
      End If
      Return sValue
    End Get
  End Property


  Public ReadOnly Property VenueContactID_ActiveToDate_Label As String
    Get
      Dim sValue As String = ""
      If Not UserGetLabelDsc("VenueContactID_ActiveToDate", sValue) Then
        sValue = EnsembleViewModel.GetTextString("ActiveToDate", "Active To Date")
      End If
      Return sValue
    End Get
  End Property

  Public ReadOnly Property VenueContactID_ActiveToDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VenueContactID_ActiveToDate")
        Case CheckVisibilityEnum.hidden
          Return False
        Case CheckVisibilityEnum.visible
          Return True
        Case CheckVisibilityEnum.auto
          Select Case ViewMode
            Case ViewModeEnum.view
              ' Is Nothing on a Date? tests for no value, so view mode hides only an absent date,
              ' unlike the CreatedDate check against the default value.
              If VenueContactID_ActiveToDate Is Nothing Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' ContactCategory is an Integer column with no length limit in its attribute.
  ''' </summary>
  <VSEditor("tblContact", "ContactCategory")>
  Public ReadOnly Property VenueContactID_ContactCategory As Integer
    Get
      ' Design mode returns 1, a non-zero value, so the field counts as filled for the visibility
      ' check.
      If Bootstrapper.isDesignMode Then Return 1
      Return VenueContactID_ContactLK?.ContactCategory
    End Get
  End Property




  Public ReadOnly Property VenueContactID_ContactCategory_Label As String
    Get
      Dim sValue As String = ""
      If Not UserGetLabelDsc("VenueContactID_ContactCategory", sValue) Then
        sValue = EnsembleViewModel.GetTextString("ContactCategory", "Contact Category")
      End If
      Return sValue
    End Get
  End Property

  Public ReadOnly Property VenueContactID_ContactCategory_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VenueContactID_ContactCategory")
        Case CheckVisibilityEnum.hidden
          Return False
        Case CheckVisibilityEnum.visible
          Return True
        Case CheckVisibilityEnum.auto
          Select Case ViewMode
            Case ViewModeEnum.view
              ' For an Integer, = Nothing means = 0, so in view mode a category of 0 is hidden
              ' just like one that was never set.
              If VenueContactID_ContactCategory = Nothing Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Notes allows up to 10000 characters, the largest limit among these columns.
  ''' </summary>
  <VSEditor("tblContact", "Notes", MaxLength:=10000)>
  Public ReadOnly Property VenueContactID_Notes As String
    Get
      If Bootstrapper.isDesignMode Then Return "(Notes Value)"
      Return VenueContactID_ContactLK?.Notes
    End Get
  End Property




  Public ReadOnly Property VenueContactID_Notes_Label As String
    Get
      Dim sValue As String = ""
      If Not UserGetLabelDsc("VenueContactID_Notes", sValue) Then
        sValue = EnsembleViewModel.GetTextString("Notes", "Notes")
      End If
      Return sValue
    End Get
  End Property

  ''' <summary>
  ''' Long notes and empty notes follow the same rule: hidden only when there is no text and the
  ''' view is read-only.
  ''' </summary>
  Public ReadOnly Property VenueContactID_Notes_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VenueContactID_Notes")
        Case CheckVisibilityEnum.hidden
          Return False
        Case CheckVisibilityEnum.visible
          Return True
        Case CheckVisibilityEnum.auto
          Select Case ViewMode
            Case ViewModeEnum.view
              If VenueContactID_Notes = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' This contact-ID column is a nullable GUID, so its visibility check tests for absence rather
  ''' than for an empty string.
  ''' </summary>
  <VSEditor("tblContact", "ZendevioContactID")>
  Public ReadOnly Property VenueContactID_ZendevioContactID As Guid?
    Get
      ' Design mode returns a GUID parsed from a fixed literal, so the field has a value without
      ' any contact being loaded.
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Return VenueContactID_ContactLK?.ZendevioContactID
    End Get
  End Property




  Public ReadOnly Property VenueContactID_ZendevioContactID_Label As String
    Get
      Dim sValue As String = ""
      If Not UserGetLabelDsc("VenueContactID_ZendevioContactID", sValue) Then
        sValue = EnsembleViewModel.GetTextString("ZendevioContactID", "Zendevio Contact ID")
      End If
      Return sValue
    End Get
  End Property

  Public ReadOnly Property VenueContactID_ZendevioContactID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VenueContactID_ZendevioContactID")
        Case CheckVisibilityEnum.hidden
          Return False
        Case CheckVisibilityEnum.visible
          Return True
        Case CheckVisibilityEnum.auto
          Select Case ViewMode
            Case ViewModeEnum.view
              ' Is Nothing on a Guid? is True only when no value is present, so view mode hides
              ' just a missing ID; any GUID that is present shows.
              If VenueContactID_ZendevioContactID Is Nothing Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' BusinessType is stored as a nullable GUID rather than as text or a number.
  ''' </summary>
  <VSEditor("tblContact", "BusinessType")>
  Public ReadOnly Property VenueContactID_BusinessType As Guid?
    Get
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Return VenueContactID_ContactLK?.BusinessType
    End Get
  End Property




  ''' <summary>
  ''' The label falls back to the caption "Business Type" under the text key "BusinessType".
  ''' </summary>
  Public ReadOnly Property VenueContactID_BusinessType_Label As String
    Get
      Dim sValue As String = ""
      If Not UserGetLabelDsc("VenueContactID_BusinessType", sValue) Then
        sValue = EnsembleViewModel.GetTextString("BusinessType", "Business Type")
      End If
      Return sValue
    End Get
  End Property

  Public ReadOnly Property VenueContactID_BusinessType_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VenueContactID_BusinessType")
        Case CheckVisibilityEnum.hidden
          Return False
        Case CheckVisibilityEnum.visible
          Return True
        Case CheckVisibilityEnum.auto
          Select Case ViewMode
            Case ViewModeEnum.view
              ' The same rule as ZendevioContactID applies: only a missing value hides
              ' BusinessType.
              If VenueContactID_BusinessType Is Nothing Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Longitude is a Single, so the coordinate is held in single precision.
  ''' </summary>
  <VSEditor("tblContact", "Longitude")>
  Public ReadOnly Property VenueContactID_Longitude As Single
    Get
      ' Design mode returns 1 rather than 0, so the coordinate passes the non-zero visibility test
      ' and shows in a designer.
      If Bootstrapper.isDesignMode Then Return 1
      Return VenueContactID_ContactLK?.Longitude
    End Get
  End Property




  Public ReadOnly Property VenueContactID_Longitude_Label As String
    Get
      Dim sValue As String = ""
      If Not UserGetLabelDsc("VenueContactID_Longitude", sValue) Then
        sValue = EnsembleViewModel.GetTextString("Longitude", "Longitude")
      End If
      Return sValue
    End Get
  End Property

  Public ReadOnly Property VenueContactID_Longitude_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VenueContactID_Longitude")
        Case CheckVisibilityEnum.hidden
          Return False
        Case CheckVisibilityEnum.visible
          Return True
        Case CheckVisibilityEnum.auto
          Select Case ViewMode
            Case ViewModeEnum.view
              ' A coordinate of exactly 0 counts as empty, so a location on the prime meridian is
              ' hidden in view mode just as an unset longitude is.
              If VenueContactID_Longitude = 0 Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Latitude mirrors Longitude in type and in its design-mode value of 1.
  ''' </summary>
  <VSEditor("tblContact", "Latitude")>
  Public ReadOnly Property VenueContactID_Latitude As Single
    Get
      If Bootstrapper.isDesignMode Then Return 1
      Return VenueContactID_ContactLK?.Latitude
    End Get
  End Property




  Public ReadOnly Property VenueContactID_Latitude_Label As String
    Get
      Dim sValue As String = ""
      If Not UserGetLabelDsc("VenueContactID_Latitude", sValue) Then
        sValue = EnsembleViewModel.GetTextString("Latitude", "Latitude")
      End If
      Return sValue
    End Get
  End Property

  Public ReadOnly Property VenueContactID_Latitude_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VenueContactID_Latitude")
        Case CheckVisibilityEnum.hidden
          Return False
        Case CheckVisibilityEnum.visible
          Return True
        Case CheckVisibilityEnum.auto
          Select Case ViewMode
            Case ViewModeEnum.view
              ' A latitude of exactly 0, which is on the equator, is hidden in view mode as though
              ' unset.
              If VenueContactID_Latitude = 0 Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' BlockAllCommunication is a Boolean flag column; its design-mode value is False.
  ''' </summary>
  <VSEditor("tblContact", "BlockAllCommunication")>
  Public ReadOnly Property VenueContactID_BlockAllCommunication As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False
      Return VenueContactID_ContactLK?.BlockAllCommunication
    End Get
  End Property




  Public ReadOnly Property VenueContactID_BlockAllCommunication_Label As String
    Get
      Dim sValue As String = ""
      If Not UserGetLabelDsc("VenueContactID_BlockAllCommunication", sValue) Then
        sValue = EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
      End If
      Return sValue
    End Get
  End Property

  ''' <summary>
  ''' Both auto branches return True, so a False flag is still displayed in view mode. Only an
  ''' explicit hidden from UserCodeCheckVisibility removes this field.
  ''' </summary>
  Public ReadOnly Property VenueContactID_BlockAllCommunication_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VenueContactID_BlockAllCommunication")
        Case CheckVisibilityEnum.hidden
          Return False
        Case CheckVisibilityEnum.visible
          Return True
        Case CheckVisibilityEnum.auto
          Select Case ViewMode
            Case ViewModeEnum.view
              Return True
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Tags is a single text column of up to 4000 characters.
  ''' </summary>
  <VSEditor("tblContact", "Tags", MaxLength:=4000)>
  Public ReadOnly Property VenueContactID_Tags As String
    Get
      If Bootstrapper.isDesignMode Then Return "(Tags Value)"
      Return VenueContactID_ContactLK?.Tags
    End Get
  End Property




  Public ReadOnly Property VenueContactID_Tags_Label As String
    Get
      Dim sValue As String = ""
      If Not UserGetLabelDsc("VenueContactID_Tags", sValue) Then
        sValue = EnsembleViewModel.GetTextString("Tags", "Tags")
      End If
      Return sValue
    End Get
  End Property

  ''' <summary>
  ''' Tags follows the string rule: hidden in view mode under auto when no tag text is present.
  ''' </summary>
  Public ReadOnly Property VenueContactID_Tags_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VenueContactID_Tags")
        Case CheckVisibilityEnum.hidden
          Return False
        Case CheckVisibilityEnum.visible
          Return True
        Case CheckVisibilityEnum.auto
          Select Case ViewMode
            Case ViewModeEnum.view
              If VenueContactID_Tags = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Archive is a Boolean flag read from the linked contact, with False returned in design mode.
  ''' </summary>
  <VSEditor("tblContact", "Archive")>
  Public ReadOnly Property VenueContactID_Archive As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False
      Return VenueContactID_ContactLK?.Archive
    End Get
  End Property




  Public ReadOnly Property VenueContactID_Archive_Label As String
    Get
      Dim sValue As String = ""
      If Not UserGetLabelDsc("VenueContactID_Archive", sValue) Then
        sValue = EnsembleViewModel.GetTextString("Archive", "Archive")
      End If
      Return sValue
    End Get
  End Property

  ''' <summary>
  ''' As with BlockAllCommunication, auto always shows the flag in both modes because a Boolean
  ''' offers no empty state to test.
  ''' </summary>
  Public ReadOnly Property VenueContactID_Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VenueContactID_Archive")
        Case CheckVisibilityEnum.hidden
          Return False
        Case CheckVisibilityEnum.visible
          Return True
        Case CheckVisibilityEnum.auto
          Select Case ViewMode
            Case ViewModeEnum.view
              Return True
            Case Else
              Return True
          End Select
      End Select
      ' Reached only for a UserCodeCheckVisibility result outside the three handled cases, which
      ' hides the Archive field.
      Return False
    End Get
  End Property

#End Region


End Class
