' Shows the fields of a pupil's first linked contact on the record card as read-only bindings, and
' holds a writable lookup for a second contact. Each contact field has a value getter that reads
' Contact1ID_ContactLK, plus a _Label getter and a _Visible getter, and dates also have a
' _Formatted getter. The _Visible and _Formatted getters read the value getter, so they share its
' fallback when no contact is loaded. User-code hooks keyed by the field name are asked first: the
' visibility hook's result always decides, while labels and formatted text use built-in text only
' when their hook returns False. The Contact2ID lookup setter keeps Contact2ID in step with the
' chosen lookup and marks the record as modified.
Option Strict On
Option Explicit On
Option Infer Off
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.DataProxy
Imports Zendevio.Models


Partial Public Class PupilViewModel
  Inherits RecordCardBaseViewModel(Of PupilModel)
  Implements IContactTypeViewModel


#Region "Contact"
#Region "Contact ID"

  ''' <summary>
  ''' The string passed to UserCodeCheckVisibility is the same key that the field's _Label and
  ''' _Formatted getters pass to their own hooks, so one user-code entry per field name steers all
  ''' of that field's getters. A renamed property has to keep its key string in step, or user code
  ''' will keep matching the old name.
  ''' </summary>
  Public ReadOnly Property Contact1ID_AddressLine1_Visible As Boolean
    Get
      ' Every Visible property follows the same rule. User code decides first. CheckValue hides
      ' the field only in View mode when its value is empty, and any other mode shows it so that
      ' it can be filled in. Unrecognised results hide the field.
      Select Case UserCodeCheckVisibility("Contact1ID_AddressLine1")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
          ' ViewMode is read on every call and never cached here, so moving into or out of View
          ' mode gives a different answer on the next read of this property without any other
          ' state being reset.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In Visual Basic, Nothing = "" is True, so a missing contact hides the field as well
            ' as an empty string does.
            If Contact1ID_AddressLine1 = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' The attribute records the AddressLine2 column of tblContact and a 50-character limit. The
  ''' property has no setter, so nothing in this getter enforces that limit; it is metadata carried
  ''' on the property.
  ''' </summary>
  <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
  Public ReadOnly Property Contact1ID_AddressLine2 As String
    Get
      ' Design mode returns placeholder text so the designer shows each field without loading a
      ' contact.
      If Bootstrapper.isDesignMode Then
        ' The placeholder is non-empty text, so in design mode the matching _Visible getter passes
        ' its empty check under CheckValue and the field appears in the designer even in View
        ' mode.
        Return "(AddressLine2 Value)"
      Else
        ' The null-conditional returns Nothing when no first contact is loaded, so the string
        ' properties can return Nothing rather than "".
        Return Contact1ID_ContactLK?.AddressLine2
      End If
    End Get
  End Property

  Public ReadOnly Property Contact1ID_AddressLine2_Label As String
    Get
      ' GetTextString is called only when UserGetLabelDsc returns False. When the hook returns
      ' True, the getter returns Result exactly as it stands after that call, with no fallback
      ' text applied.
      Dim Result As String = ""
      ' User code can override the label. Otherwise the text is looked up by field key, with the
      ' given English text as the fallback.
      If Not UserGetLabelDsc("Contact1ID_AddressLine2", Result) Then Result = EnsembleViewModel.GetTextString("AddressLine2", "Address Line 2")
      Return Result
    End Get
  End Property

  Public ReadOnly Property Contact1ID_AddressLine2_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Contact1ID_AddressLine2")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Contact1ID_AddressLine2 = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Town shares the 50-character limit with AddressLine2 and County. PostCode and CountryCode
  ''' further down carry shorter limits.
  ''' </summary>
  <VSEditor("tblContact", "Town", MaxLength:=50)>
  Public ReadOnly Property Contact1ID_Town As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(Town Value)"
      Else
        Return Contact1ID_ContactLK?.Town
      End If
    End Get
  End Property

  Public ReadOnly Property Contact1ID_Town_Label As String
    Get
      Dim Result As String = ""
      If Not UserGetLabelDsc("Contact1ID_Town", Result) Then Result = EnsembleViewModel.GetTextString("Town", "Town")
      Return Result
    End Get
  End Property

  Public ReadOnly Property Contact1ID_Town_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Contact1ID_Town")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' The empty test is an exact comparison, not a trim. For example, a Town of a single
            ' space compares unequal to "", so in View mode the field stays visible even though it
            ' shows nothing readable.
            If Contact1ID_Town = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "County", MaxLength:=50)>
  Public ReadOnly Property Contact1ID_County As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(County Value)"
      Else
        Return Contact1ID_ContactLK?.County
      End If
    End Get
  End Property

  Public ReadOnly Property Contact1ID_County_Label As String
    Get
      Dim Result As String = ""
      If Not UserGetLabelDsc("Contact1ID_County", Result) Then Result = EnsembleViewModel.GetTextString("County", "County")
      Return Result
    End Get
  End Property

  Public ReadOnly Property Contact1ID_County_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Contact1ID_County")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Contact1ID_County = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "PostCode", MaxLength:=10)>
  Public ReadOnly Property Contact1ID_PostCode As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(PostCode Value)"
      Else
        ' The post code is passed through with no trimming or change of case, so the bound value
        ' is exactly what the contact lookup holds.
        Return Contact1ID_ContactLK?.PostCode
      End If
    End Get
  End Property

  Public ReadOnly Property Contact1ID_PostCode_Label As String
    Get
      Dim Result As String = ""
      If Not UserGetLabelDsc("Contact1ID_PostCode", Result) Then Result = EnsembleViewModel.GetTextString("PostCode", "Post Code")
      Return Result
    End Get
  End Property

  Public ReadOnly Property Contact1ID_PostCode_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Contact1ID_PostCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Contact1ID_PostCode = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' At three characters, this is the tightest MaxLength of any text field in this region; the
  ''' others run from 10 up to 10000.
  ''' </summary>
  <VSEditor("tblContact", "CountryCode", MaxLength:=3)>
  Public ReadOnly Property Contact1ID_CountryCode As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(CountryCode Value)"
      Else
        Return Contact1ID_ContactLK?.CountryCode
      End If
    End Get
  End Property

  Public ReadOnly Property Contact1ID_CountryCode_Label As String
    Get
      Dim Result As String = ""
      If Not UserGetLabelDsc("Contact1ID_CountryCode", Result) Then Result = EnsembleViewModel.GetTextString("CountryCode", "Country Code")
      Return Result
    End Get
  End Property

  Public ReadOnly Property Contact1ID_CountryCode_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Contact1ID_CountryCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Contact1ID_CountryCode = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "CreatedDate")>
  Public ReadOnly Property Contact1ID_CreatedDate As Date
    Get
      If Bootstrapper.isDesignMode Then
        ' The design-time value comes from CDate, which parses its text argument using the current
        ' culture's rules rather than a fixed format.
        Return CDate("01-Jan-2000")
      Else
        ' A missing contact maps to Date.MinValue rather than an empty value, because this
        ' property is not nullable. The visibility check below treats Date.MinValue as empty.
        Return If(Contact1ID_ContactLK?.CreatedDate, Date.MinValue)
      End If
    End Get
  End Property

  Public ReadOnly Property Contact1ID_CreatedDate_Formatted As String
    Get
      ' Worked example: with no contact loaded, Contact1ID_CreatedDate is Date.MinValue, and under
      ' an English UI culture the format dd-MMM-yy turns it into the text 01-Jan-01 instead of an
      ' empty string.
      Dim Result As String = ""
      ' User code may supply the text first. Otherwise the date is shown as two-digit day,
      ' abbreviated month and two-digit year, with the month name taken from the UI culture rather
      ' than the formatting culture. With no contact loaded, Date.MinValue is formatted instead of
      ' giving an empty string, unlike the nullable dates below.
      If Not UserGetFormattedValue("Contact1ID_CreatedDate", Result) Then Result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Contact1ID_CreatedDate)
      Return Result
    End Get
  End Property

  Public ReadOnly Property Contact1ID_CreatedDate_Label As String
    Get
      Dim Result As String = ""
      If Not UserGetLabelDsc("Contact1ID_CreatedDate", Result) Then Result = EnsembleViewModel.GetTextString("CreatedDate", "Created Date")
      Return Result
    End Get
  End Property

  Public ReadOnly Property Contact1ID_CreatedDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Contact1ID_CreatedDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Date.MinValue is the empty marker here, matching the fallback in
            ' Contact1ID_CreatedDate.
            If Contact1ID_CreatedDate = Date.MinValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "ActiveToDate")>
  Public ReadOnly Property Contact1ID_ActiveToDate As Date?
    Get
      If Bootstrapper.isDesignMode Then
        ' CDate yields a plain Date, which widens to a Date? that has a value, so in design mode
        ' HasValue is True and both the _Formatted and _Visible getters treat the field as filled.
        Return CDate("01-Jan-2000")
      Else
        Return Contact1ID_ContactLK?.ActiveToDate
      End If
    End Get
  End Property

  Public ReadOnly Property Contact1ID_ActiveToDate_Formatted As String
    Get
      Dim Result As String = ""
      ' When HasValue is True, the Date? is boxed as its underlying Date, so the {0:dd-MMM-yy}
      ' format applies to it exactly as it does to CreatedDate.
      If Not UserGetFormattedValue("Contact1ID_ActiveToDate", Result) Then
        ' Without a value, Result stays empty, so an unset date shows as blank text.
        If Contact1ID_ActiveToDate.HasValue Then Result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Contact1ID_ActiveToDate)
      End If
      Return Result
    End Get
  End Property

  Public ReadOnly Property Contact1ID_ActiveToDate_Label As String
    Get
      Dim Result As String = ""
      If Not UserGetLabelDsc("Contact1ID_ActiveToDate", Result) Then Result = EnsembleViewModel.GetTextString("ActiveToDate", "Active To Date")
      Return Result
    End Get
  End Property

  Public ReadOnly Property Contact1ID_ActiveToDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Contact1ID_ActiveToDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Here emptiness means HasValue is False, not Date.MinValue. A contact that really
            ' stores Date.MinValue as its ActiveToDate therefore still shows this field in View
            ' mode.
            If Not Contact1ID_ActiveToDate.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "ContactCategory")>
  Public ReadOnly Property Contact1ID_ContactCategory As Integer
    Get
      If Bootstrapper.isDesignMode Then
        ' The design-time category is non-zero, so the View-mode check below does not hide the
        ' field in the designer.
        Return 1
      Else
        ' With no contact, the category falls back to 0, the value the visibility check treats as
        ' empty.
        Return If(Contact1ID_ContactLK?.ContactCategory, 0)
      End If
    End Get
  End Property

  Public ReadOnly Property Contact1ID_ContactCategory_Label As String
    Get
      Dim Result As String = ""
      If Not UserGetLabelDsc("Contact1ID_ContactCategory", Result) Then Result = EnsembleViewModel.GetTextString("ContactCategory", "Contact Category")
      Return Result
    End Get
  End Property

  Public ReadOnly Property Contact1ID_ContactCategory_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Contact1ID_ContactCategory")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Category 0 is also the fallback when no contact is loaded, so that case is hidden in
            ' View mode too.
            If Contact1ID_ContactCategory = 0 Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Notes carry the largest MaxLength in this region, 10000 characters, and are returned whole,
  ''' with no truncation in this getter.
  ''' </summary>
  <VSEditor("tblContact", "Notes", MaxLength:=10000)>
  Public ReadOnly Property Contact1ID_Notes As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(Notes Value)"
      Else
        Return Contact1ID_ContactLK?.Notes
      End If
    End Get
  End Property

  Public ReadOnly Property Contact1ID_Notes_Label As String
    Get
      Dim Result As String = ""
      If Not UserGetLabelDsc("Contact1ID_Notes", Result) Then Result = EnsembleViewModel.GetTextString("Notes", "Notes")
      Return Result
    End Get
  End Property

  Public ReadOnly Property Contact1ID_Notes_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Contact1ID_Notes")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Contact1ID_Notes = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "ZendevioContactID")>
  Public ReadOnly Property Contact1ID_ZendevioContactID As Guid?
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        ' No fallback is applied to the Guid?, so a missing contact and a contact with no
        ' ZendevioContactID both read as Nothing and are hidden alike in View mode.
        Return Contact1ID_ContactLK?.ZendevioContactID
      End If
    End Get
  End Property

  Public ReadOnly Property Contact1ID_ZendevioContactID_Label As String
    Get
      Dim Result As String = ""
      If Not UserGetLabelDsc("Contact1ID_ZendevioContactID", Result) Then Result = EnsembleViewModel.GetTextString("ZendevioContactID", "Zendevio Contact ID")
      Return Result
    End Get
  End Property

  Public ReadOnly Property Contact1ID_ZendevioContactID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Contact1ID_ZendevioContactID")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Not Contact1ID_ZendevioContactID.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "BusinessType")>
  Public ReadOnly Property Contact1ID_BusinessType As Guid?
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        ' BusinessType is exposed as a Guid? identifier rather than text, and like
        ' ZendevioContactID it reads as Nothing both when no contact is loaded and when the
        ' contact has no value.
        Return Contact1ID_ContactLK?.BusinessType
      End If
    End Get
  End Property

  Public ReadOnly Property Contact1ID_BusinessType_Label As String
    Get
      Dim Result As String = ""
      If Not UserGetLabelDsc("Contact1ID_BusinessType", Result) Then Result = EnsembleViewModel.GetTextString("BusinessType", "Business Type")
      Return Result
    End Get
  End Property

  Public ReadOnly Property Contact1ID_BusinessType_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Contact1ID_BusinessType")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Not Contact1ID_BusinessType.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "Longitude")>
  Public ReadOnly Property Contact1ID_Longitude As Single
    Get
      If Bootstrapper.isDesignMode Then
        ' The design-time coordinate is non-zero, so the View-mode zero check below leaves the
        ' field visible in the designer.
        Return 1.0F
      Else
        Return If(Contact1ID_ContactLK?.Longitude, 0.0F)
      End If
    End Get
  End Property

  Public ReadOnly Property Contact1ID_Longitude_Label As String
    Get
      Dim Result As String = ""
      If Not UserGetLabelDsc("Contact1ID_Longitude", Result) Then Result = EnsembleViewModel.GetTextString("Longitude", "Longitude")
      Return Result
    End Get
  End Property

  Public ReadOnly Property Contact1ID_Longitude_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Contact1ID_Longitude")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' A longitude of exactly zero counts as empty, so a real zero coordinate is hidden in
            ' View mode just like a missing contact.
            If Contact1ID_Longitude = 0.0F Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "Latitude")>
  Public ReadOnly Property Contact1ID_Latitude As Single
    Get
      If Bootstrapper.isDesignMode Then
        Return 1.0F
      Else
        ' The If operator unwraps the nullable result of the null-conditional, so a missing
        ' contact yields 0.0F. That cannot be told apart from a stored zero latitude.
        Return If(Contact1ID_ContactLK?.Latitude, 0.0F)
      End If
    End Get
  End Property

  Public ReadOnly Property Contact1ID_Latitude_Label As String
    Get
      Dim Result As String = ""
      If Not UserGetLabelDsc("Contact1ID_Latitude", Result) Then Result = EnsembleViewModel.GetTextString("Latitude", "Latitude")
      Return Result
    End Get
  End Property

  Public ReadOnly Property Contact1ID_Latitude_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Contact1ID_Latitude")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' As with longitude, a latitude of exactly zero is treated as empty.
            If Contact1ID_Latitude = 0.0F Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "BlockAllCommunication")>
  Public ReadOnly Property Contact1ID_BlockAllCommunication As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        ' The design-time flag is False, the same value a missing contact produces at run time.
        Return False
      Else
        ' With no contact, this reads as False and cannot be told apart from a contact whose flag
        ' is False.
        Return If(Contact1ID_ContactLK?.BlockAllCommunication, False)
      End If
    End Get
  End Property

  Public ReadOnly Property Contact1ID_BlockAllCommunication_Label As String
    Get
      Dim Result As String = ""
      If Not UserGetLabelDsc("Contact1ID_BlockAllCommunication", Result) Then Result = EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
      Return Result
    End Get
  End Property

  Public ReadOnly Property Contact1ID_BlockAllCommunication_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Contact1ID_BlockAllCommunication")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
          ' A Boolean has no empty state, so under CheckValue the field is always shown, including
          ' when it is False.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "Tags", MaxLength:=4000)>
  Public ReadOnly Property Contact1ID_Tags As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(Tags Value)"
      Else
        ' Tags are returned as one string of up to 4000 characters; no splitting or parsing into
        ' separate tags happens in this getter.
        Return Contact1ID_ContactLK?.Tags
      End If
    End Get
  End Property

  Public ReadOnly Property Contact1ID_Tags_Label As String
    Get
      Dim Result As String = ""
      If Not UserGetLabelDsc("Contact1ID_Tags", Result) Then Result = EnsembleViewModel.GetTextString("Tags", "Tags")
      Return Result
    End Get
  End Property

  Public ReadOnly Property Contact1ID_Tags_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Contact1ID_Tags")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Contact1ID_Tags = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "Archive")>
  Public ReadOnly Property Contact1ID_Archive As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      Else
        ' As with BlockAllCommunication, a missing contact and an unarchived contact both read as
        ' False here.
        Return If(Contact1ID_ContactLK?.Archive, False)
      End If
    End Get
  End Property

  Public ReadOnly Property Contact1ID_Archive_Label As String
    Get
      Dim Result As String = ""
      If Not UserGetLabelDsc("Contact1ID_Archive", Result) Then Result = EnsembleViewModel.GetTextString("Archive", "Archive")
      Return Result
    End Get
  End Property

  Public ReadOnly Property Contact1ID_Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Contact1ID_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
          ' As with BlockAllCommunication, the flag is shown under CheckValue whatever its value.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "ArchivedDate")>
  Public ReadOnly Property Contact1ID_ArchivedDate As Date?
    Get
      If Bootstrapper.isDesignMode Then
        Return CDate("01-Jan-2000")
      Else
        ' ArchivedDate stays nullable with no fallback, so Nothing means no date is set or no
        ' contact is loaded, and the _Formatted and _Visible getters below rely on HasValue for
        ' both cases.
        Return Contact1ID_ContactLK?.ArchivedDate
      End If
    End Get
  End Property

  Public ReadOnly Property Contact1ID_ArchivedDate_Formatted As String
    Get
      ' This follows the same rules as ActiveToDate: user text first, then dd-MMM-yy in the UI
      ' culture, and blank text when the date has no value.
      Dim Result As String = ""
      If Not UserGetFormattedValue("Contact1ID_ArchivedDate", Result) Then
        If Contact1ID_ArchivedDate.HasValue Then Result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Contact1ID_ArchivedDate)
      End If
      Return Result
    End Get
  End Property

  Public ReadOnly Property Contact1ID_ArchivedDate_Label As String
    Get
      Dim Result As String = ""
      If Not UserGetLabelDsc("Contact1ID_ArchivedDate", Result) Then Result = EnsembleViewModel.GetTextString("ArchivedDate", "Archived Date")
      Return Result
    End Get
  End Property

  Public ReadOnly Property Contact1ID_ArchivedDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Contact1ID_ArchivedDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' A missing contact gives Nothing through the null-conditional, so this check also
            ' hides the field in View mode when no contact is loaded.
            If Not Contact1ID_ArchivedDate.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "AnonymisedDate")>
  Public ReadOnly Property Contact1ID_AnonymisedDate As Date?
    Get
      If Bootstrapper.isDesignMode Then
        Return CDate("01-Jan-2000")
      Else
        Return Contact1ID_ContactLK?.AnonymisedDate
      End If
    End Get
  End Property

  Public ReadOnly Property Contact1ID_AnonymisedDate_Formatted As String
    Get
      ' Formatting mirrors ArchivedDate, so an anonymised date set on the contact appears with the
      ' same two-digit day and year pattern.
      Dim Result As String = ""
      If Not UserGetFormattedValue("Contact1ID_AnonymisedDate", Result) Then
        If Contact1ID_AnonymisedDate.HasValue Then Result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Contact1ID_AnonymisedDate)
      End If
      Return Result
    End Get
  End Property

  Public ReadOnly Property Contact1ID_AnonymisedDate_Label As String
    Get
      Dim Result As String = ""
      If Not UserGetLabelDsc("Contact1ID_AnonymisedDate", Result) Then Result = EnsembleViewModel.GetTextString("AnonymisedDate", "Anonymised Date")
      Return Result
    End Get
  End Property

  Public ReadOnly Property Contact1ID_AnonymisedDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Contact1ID_AnonymisedDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Not Contact1ID_AnonymisedDate.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Unlike the Contact1ID fields, this lookup is writable and backed by m_Contact2ID_ContactLK.
  ''' The getter only returns that field, and the setter both stores the field and keeps Contact2ID
  ''' in step with it.
  ''' </summary>
  Public Property Contact2ID_ContactLK As LKContactViewModel
    Get
      ' When Contact2ID is Nothing, the ID comparison is skipped entirely and whatever lookup is
      ' held is returned as it stands.
      If Contact2ID IsNot Nothing Then
        ' The held lookup counts as out of step when none is held or its ID differs from
        ' Contact2ID. Either way the getter returns the field as it stands.
        If m_Contact2ID_ContactLK Is Nothing OrElse m_Contact2ID_ContactLK.ID <> Contact2ID Then
          Task.Run(Async Function()
                   End Function)
        End If
      End If
      Return m_Contact2ID_ContactLK
    End Get
    Set(value As LKContactViewModel)
      ' The field is stored before the test so that the comparison below reads the newly assigned
      ' lookup.
      m_Contact2ID_ContactLK = value
      ' Only a non-null lookup whose ID differs from Contact2ID is copied across and marks the
      ' record modified. Setting Nothing leaves Contact2ID as it was, and picking the same contact
      ' again does not flag a change. The Is Nothing test lets a first pick set the ID when none
      ' is held yet.
      If m_Contact2ID_ContactLK IsNot Nothing AndAlso (Contact2ID Is Nothing OrElse Contact2ID <> m_Contact2ID_ContactLK.ID) Then
        ' Worked example: with Contact2ID holding A, assigning a lookup whose ID is B copies B
        ' into Contact2ID and sets Modified. Assigning a lookup with ID A afterwards copies
        ' nothing and leaves Modified untouched.
        Contact2ID = m_Contact2ID_ContactLK.ID
        ' Modified is set only on this branch and after Contact2ID has been written, and this
        ' setter never sets it back to False.
        Me.Modified = True
      End If
    End Set
  End Property

#End Region

#Region "Pseudonyms"

#End Region


#End Region


End Class
