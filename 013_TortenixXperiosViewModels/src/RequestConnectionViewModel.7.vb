' Exposes fields of the contact held in ContactID_ContactLK as read-only bindable properties, each
' grouped with a label caption, a visibility flag and, for dates, numbers and the category, a
' formatted text. Each value getter first checks Bootstrapper.IsDesignMode and returns a fixed
' sample value; otherwise it reads the field through the null-conditional operator, so a missing
' contact yields Nothing converted to the property's type. Labels and formatted text ask the
' user-code hooks UserGetLabelDsc and UserGetFormattedValue first, and fall back to
' XperiosLanguage or a built-in format when the hook returns False. Visibility asks
' UserCodeCheckVisibility; Hide and Show decide outright, while Notspecified falls back to rules
' based on ViewMode and, for many fields, on whether the value is empty. The key passed to each
' hook is the property name without its _Label, _Visible or _Formatted suffix.
Imports Tortenix.Xperios.Core

Partial Public Class RequestConnectionViewModel

#Region " Public Properties"

#Region " ContactLK - County"

  ''' <summary>
  ''' Hide and Show from the user-code hook decide outright. With Notspecified, edit mode hides the
  ''' county when it compares equal to "", and any other view mode shows it.
  ''' </summary>
  Public ReadOnly Property ContactID_County_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("ContactID_County")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = TortenixCoreEnums.viewModeEnum.edit Then
            If ContactID_County = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select

      ' Reached only when the hook returns a value other than the three handled cases, because
      ' each of those cases returns; such a value hides the field.
      Return False

    End Get
  End Property

#End Region
#Region " ContactLK - PostCode"

  ''' <summary>
  ''' Returns Nothing when ContactID_ContactLK is Nothing, because ?. short-circuits the member
  ''' access; in design mode it returns sample text without touching the contact at all.
  ''' </summary>
  <VSEditor("tblContact", "PostCode", MaxLength:=10)>
  Public ReadOnly Property ContactID_PostCode As String
    Get

      If Bootstrapper.IsDesignMode Then Return "(PostCode Value)"
      Return ContactID_ContactLK?.PostCode

    End Get
  End Property
  ''' <summary>
  ''' The ByRef caption filled by UserGetLabelDsc is used only when the hook returns True. Otherwise
  ''' the language lookup gets the key "PostCode" and the default caption text "Post Code".
  ''' </summary>
  Public ReadOnly Property ContactID_PostCode_Label As String
    Get
      Dim Acaption As String = ""
      If UserGetLabelDsc("ContactID_PostCode", Acaption) Then Return Acaption

      Return XperiosLanguage.GetLanguageString("PostCode", "Post Code")

    End Get
  End Property


  Public ReadOnly Property ContactID_PostCode_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("ContactID_PostCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = TortenixCoreEnums.viewModeEnum.edit Then
            ' VB string equality treats Nothing as equal to "", so in edit mode both an empty post
            ' code and a missing contact hide the field. The design-mode sample text is not empty,
            ' so the field shows there.
            If ContactID_PostCode = "" Then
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
#Region " ContactLK - CountryCode"

  ''' <summary>
  ''' Same read path as the post code, over the CountryCode column, which the attribute declares
  ''' with MaxLength 3.
  ''' </summary>
  <VSEditor("tblContact", "CountryCode", MaxLength:=3)>
  Public ReadOnly Property ContactID_CountryCode As String
    Get

      If Bootstrapper.IsDesignMode Then Return "(CountryCode Value)"
      Return ContactID_ContactLK?.CountryCode

    End Get
  End Property
  ''' <summary>
  ''' Key "CountryCode" with default caption "Country Code" when the user-code hook supplies no
  ''' caption.
  ''' </summary>
  Public ReadOnly Property ContactID_CountryCode_Label As String
    Get
      Dim Acaption As String = ""
      If UserGetLabelDsc("ContactID_CountryCode", Acaption) Then Return Acaption

      Return XperiosLanguage.GetLanguageString("CountryCode", "Country Code")

    End Get
  End Property


  Public ReadOnly Property ContactID_CountryCode_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("ContactID_CountryCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = TortenixCoreEnums.viewModeEnum.edit Then
            ' Nothing and "" both count as empty here, so edit mode hides the country code for a
            ' contact without one and when no contact is loaded.
            If ContactID_CountryCode = "" Then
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
#Region " ContactLK - CreatedDate"

  ''' <summary>Date contact was created</summary>
  <VSEditor("tblContact", "CreatedDate")>
  Public ReadOnly Property ContactID_CreatedDate As Date
    Get

      ' CDate parses this sample string with the current culture's rules; the value only feeds
      ' designers and is never read from the contact.
      If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
      ' With no contact, ?. yields Nothing, and the conversion to the non-nullable Date return
      ' type turns it into Date's default value rather than raising an error.
      Return ContactID_ContactLK?.CreatedDate

    End Get
  End Property
  Public ReadOnly Property ContactID_CreatedDate_Formatted As String
    Get

      Dim AFormattedString As String = ""
      ' A True result from the user-code hook replaces the built-in format completely, including
      ' for the default Date that a missing contact produces.
      If Me.UserGetFormattedValue("ContactID_CreatedDate", AFormattedString) Then Return AFormattedString

      ' The pattern dd-MMM-yy gives a two-digit day, the UI culture's abbreviated month name and a
      ' two-digit year, all joined by hyphens. CurrentUICulture rather than CurrentCulture chooses
      ' the month names.
      Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ContactID_CreatedDate)

    End Get
  End Property
  Public ReadOnly Property ContactID_CreatedDate_Label As String
    Get
      Dim Acaption As String = ""
      If UserGetLabelDsc("ContactID_CreatedDate", Acaption) Then Return Acaption

      Return XperiosLanguage.GetLanguageString("CreatedDate", "Created Date")

    End Get
  End Property


  Public ReadOnly Property ContactID_CreatedDate_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("ContactID_CreatedDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = TortenixCoreEnums.viewModeEnum.edit Then
            ' Comparing a Date with Nothing compares it with Date's default value, so in edit mode
            ' the field hides when no contact is loaded or when the stored date equals that
            ' default.
            If ContactID_CreatedDate = Nothing Then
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
#Region " ContactLK - ActiveToDate"

  ''' <summary>Contact is not active after this date i.e. the contact is no longer with the ...</summary>
  <VSEditor("tblContact", "ActiveToDate")>
  Public ReadOnly Property ContactID_ActiveToDate As Date?
    Get

      ' The return type is Date?, so unlike CreatedDate a missing contact or an empty column stays
      ' Nothing instead of becoming a default Date.
      If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
      Return ContactID_ContactLK?.ActiveToDate

    End Get
  End Property
  Public ReadOnly Property ContactID_ActiveToDate_Formatted As String
    Get

      Dim AFormattedString As String = ""
      If Me.UserGetFormattedValue("ContactID_ActiveToDate", AFormattedString) Then Return AFormattedString

      ' Only a present value is formatted; String.Format boxes the underlying Date, so the same
      ' dd-MMM-yy pattern applies as for CreatedDate.
      If ContactID_ActiveToDate.HasValue Then
        Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ContactID_ActiveToDate)
      End If

      ' An absent date renders as an empty string rather than as a formatted default date.
      Return ""

    End Get
  End Property
  Public ReadOnly Property ContactID_ActiveToDate_Label As String
    Get
      Dim Acaption As String = ""
      If UserGetLabelDsc("ContactID_ActiveToDate", Acaption) Then Return Acaption

      Return XperiosLanguage.GetLanguageString("ActiveToDate", "Active To Date")

    End Get
  End Property


  Public ReadOnly Property ContactID_ActiveToDate_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("ContactID_ActiveToDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = TortenixCoreEnums.viewModeEnum.edit Then
            ' The nullable type lets HasValue tell a missing date apart from a real one, so edit
            ' mode hides the field when there is no end date or no contact.
            If Not ContactID_ActiveToDate.HasValue Then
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
#Region " ContactLK - ContactCategory"

  <VSEditor("tblContact", "ContactCategory")>
  Public ReadOnly Property ContactID_ContactCategory As Integer
    Get

      ' Design mode returns 0, which the category formatter maps to "None" and which hides the
      ' field in edit mode.
      If Bootstrapper.IsDesignMode Then Return 0
      ' A missing contact gives Nothing, which becomes 0 as an Integer, so it is indistinguishable
      ' from a contact whose category is 0.
      Return ContactID_ContactLK?.ContactCategory

    End Get
  End Property
  Public ReadOnly Property ContactID_ContactCategory_Formatted As String
    Get

      Dim AFormattedString As String = ""
      If Me.UserGetFormattedValue("ContactID_ContactCategory", AFormattedString) Then Return AFormattedString

      ' Each Case matches one exact value; the listed values are distinct powers of two plus 0,
      ' written out of numeric order, so their order does not matter. Any unlisted value, such as
      ' 3 or 5, falls through to the empty string.
      Select Case ContactID_ContactCategory
        Case 0
          ' These names are returned as fixed text and are not passed through XperiosLanguage,
          ' unlike the labels in this class.
          Return "None"
        Case 1
          Return "User"
        Case 1024
          Return "XperiosTeacher"
        Case 128
          Return "Prospect"
        Case 16
          Return "Centre"
        Case 16384
          Return "Repairer"
        Case 2
          Return "Debtor"
        Case 256
          Return "ParentGuardian"
        Case 32
          Return "Teacher"
        Case 32768
          Return "XperiosCustomer"
        Case 4
          Return "Creditor"
        Case 512
          Return "Pupil"
        Case 64
          Return "Booker"
        Case 8
          Return "School"
        Case 8192
          Return "XperiosUser"
      End Select

      Return ""

    End Get
  End Property
  Public ReadOnly Property ContactID_ContactCategory_Label As String
    Get
      Dim Acaption As String = ""
      If UserGetLabelDsc("ContactID_ContactCategory", Acaption) Then Return Acaption

      Return XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")

    End Get
  End Property


  Public ReadOnly Property ContactID_ContactCategory_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("ContactID_ContactCategory")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = TortenixCoreEnums.viewModeEnum.edit Then
            ' Comparing an Integer with Nothing compares it with 0, so in edit mode a contact
            ' whose category is 0 (formatted "None") and a missing contact both hide the category
            ' field.
            If ContactID_ContactCategory = Nothing Then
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


#Region "ContactCategory Labels"

#Region "None"
  ''' <summary>
  ''' The per-category flags read no contact data; with Notspecified they are always True, whatever
  ''' the view mode or the contact's category, so only the user-code hook can hide one.
  ''' </summary>
  Public ReadOnly Property ContactID_ContactCategory_None_Visible() As Boolean
    Get

      Select Case UserCodeCheckVisibility("ContactID_ContactCategory_None")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
      End Select

      ' Same fallback as elsewhere: an unhandled hook result hides this category entry.
      Return False

    End Get
  End Property
#End Region
#Region "User"
  ''' <summary>
  ''' Key "ContactID_ContactCategory_User" lets user code hide or show this entry separately from
  ''' the category field itself.
  ''' </summary>
  Public ReadOnly Property ContactID_ContactCategory_User_Visible() As Boolean
    Get

      Select Case UserCodeCheckVisibility("ContactID_ContactCategory_User")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
      End Select

      Return False

    End Get
  End Property
#End Region
#Region "XperiosTeacher"
  Public ReadOnly Property ContactID_ContactCategory_XperiosTeacher_Visible() As Boolean
    Get

      Select Case UserCodeCheckVisibility("ContactID_ContactCategory_XperiosTeacher")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
      End Select

      Return False

    End Get
  End Property
#End Region
#Region "Prospect"
  ''' <summary>
  ''' Independent of ContactID_ContactCategory_Visible, so this entry can be visible while the
  ''' category field is hidden.
  ''' </summary>
  Public ReadOnly Property ContactID_ContactCategory_Prospect_Visible() As Boolean
    Get

      Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Prospect")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
      End Select

      Return False

    End Get
  End Property
#End Region
#Region "Centre"
  Public ReadOnly Property ContactID_ContactCategory_Centre_Visible() As Boolean
    Get

      Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Centre")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
      End Select

      Return False

    End Get
  End Property
#End Region
#Region "Repairer"
  ''' <summary>
  ''' Follows the same three-way rule as the other category flags; nothing here depends on whether
  ''' the contact actually has this category.
  ''' </summary>
  Public ReadOnly Property ContactID_ContactCategory_Repairer_Visible() As Boolean
    Get

      Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Repairer")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
      End Select

      Return False

    End Get
  End Property
#End Region
#Region "Debtor"
  Public ReadOnly Property ContactID_ContactCategory_Debtor_Visible() As Boolean
    Get

      Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Debtor")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
      End Select

      Return False

    End Get
  End Property
#End Region
#Region "ParentGuardian"
  ''' <summary>
  ''' The hook key matches the name returned by the formatter for value 256, with the
  ''' ContactID_ContactCategory_ prefix.
  ''' </summary>
  Public ReadOnly Property ContactID_ContactCategory_ParentGuardian_Visible() As Boolean
    Get

      Select Case UserCodeCheckVisibility("ContactID_ContactCategory_ParentGuardian")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
      End Select

      Return False

    End Get
  End Property
#End Region
#Region "Teacher"
  Public ReadOnly Property ContactID_ContactCategory_Teacher_Visible() As Boolean
    Get

      Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Teacher")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
      End Select

      Return False

    End Get
  End Property
#End Region
#Region "XperiosCustomer"
  Public ReadOnly Property ContactID_ContactCategory_XperiosCustomer_Visible() As Boolean
    Get

      Select Case UserCodeCheckVisibility("ContactID_ContactCategory_XperiosCustomer")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
      End Select

      Return False

    End Get
  End Property
#End Region
#Region "Creditor"
  Public ReadOnly Property ContactID_ContactCategory_Creditor_Visible() As Boolean
    Get

      Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Creditor")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
      End Select

      Return False

    End Get
  End Property
#End Region
#Region "Pupil"
  ''' <summary>
  ''' Notspecified shows this entry in every view mode, unlike the field-level flags, which check
  ''' for empty values in edit mode.
  ''' </summary>
  Public ReadOnly Property ContactID_ContactCategory_Pupil_Visible() As Boolean
    Get

      Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Pupil")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
      End Select

      Return False

    End Get
  End Property
#End Region
#Region "Booker"
  Public ReadOnly Property ContactID_ContactCategory_Booker_Visible() As Boolean
    Get

      Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Booker")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
      End Select

      Return False

    End Get
  End Property
#End Region
#Region "School"
  Public ReadOnly Property ContactID_ContactCategory_School_Visible() As Boolean
    Get

      Select Case UserCodeCheckVisibility("ContactID_ContactCategory_School")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
      End Select

      Return False

    End Get
  End Property
#End Region
#Region "XperiosUser"
  ''' <summary>
  ''' The last per-category flag; together these flags cover every value the formatter names, from 0
  ''' to 32768.
  ''' </summary>
  Public ReadOnly Property ContactID_ContactCategory_XperiosUser_Visible() As Boolean
    Get

      Select Case UserCodeCheckVisibility("ContactID_ContactCategory_XperiosUser")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
      End Select

      Return False

    End Get
  End Property
#End Region
#End Region

#End Region
#Region " ContactLK - Notes"

  ''' <summary>
  ''' Notes allows up to 10000 characters per the attribute; a missing contact gives Nothing, as
  ''' with the other string fields.
  ''' </summary>
  <VSEditor("tblContact", "Notes", MaxLength:=10000)>
  Public ReadOnly Property ContactID_Notes As String
    Get

      If Bootstrapper.IsDesignMode Then Return "(Notes Value)"
      Return ContactID_ContactLK?.Notes

    End Get
  End Property
  Public ReadOnly Property ContactID_Notes_Label As String
    Get
      Dim Acaption As String = ""
      If UserGetLabelDsc("ContactID_Notes", Acaption) Then Return Acaption

      Return XperiosLanguage.GetLanguageString("Notes", "Notes")

    End Get
  End Property


  Public ReadOnly Property ContactID_Notes_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("ContactID_Notes")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = TortenixCoreEnums.viewModeEnum.edit Then
            ' An empty note and a missing contact both compare equal to "", so edit mode hides the
            ' notes in both cases.
            If ContactID_Notes = "" Then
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
#Region " ContactLK - ZendevioContactID"

  <VSEditor("tblContact", "ZendevioContactID")>
  Public ReadOnly Property ContactID_ZendevioContactID As Guid?
    Get

      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ' Guid? keeps Nothing both when no contact is loaded and when the column is empty, so the
      ' two cases look the same to callers.
      Return ContactID_ContactLK?.ZendevioContactID

    End Get
  End Property
  Public ReadOnly Property ContactID_ZendevioContactID_Label As String
    Get
      Dim Acaption As String = ""
      If UserGetLabelDsc("ContactID_ZendevioContactID", Acaption) Then Return Acaption

      ' Key "ZendevioContactID" with default caption "Zendevio Contact ID" when the hook gives no
      ' caption.
      Return XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")

    End Get
  End Property


  Public ReadOnly Property ContactID_ZendevioContactID_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("ContactID_ZendevioContactID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = TortenixCoreEnums.viewModeEnum.edit Then
            ' HasValue decides visibility in edit mode; a present Guid shows the field whatever
            ' its value.
            If Not ContactID_ZendevioContactID.HasValue Then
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
#Region " ContactLK - BusinessType"

  <VSEditor("tblContact", "BusinessType")>
  Public ReadOnly Property ContactID_BusinessType As Guid?
    Get

      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ' Same nullable read as ZendevioContactID, over the BusinessType column; no formatted text
      ' is offered for it here.
      Return ContactID_ContactLK?.BusinessType

    End Get
  End Property
  Public ReadOnly Property ContactID_BusinessType_Label As String
    Get
      Dim Acaption As String = ""
      If UserGetLabelDsc("ContactID_BusinessType", Acaption) Then Return Acaption

      Return XperiosLanguage.GetLanguageString("BusinessType", "Business Type")

    End Get
  End Property


  Public ReadOnly Property ContactID_BusinessType_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("ContactID_BusinessType")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = TortenixCoreEnums.viewModeEnum.edit Then
            ' In edit mode the field hides when there is no business type or no contact.
            If Not ContactID_BusinessType.HasValue Then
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
#Region " ContactLK - Longitude"

  <VSEditor("tblContact", "Longitude")>
  Public ReadOnly Property ContactID_Longitude As Single
    Get

      ' The sample value 1.0 is nonzero, so in design mode the edit-mode check below still shows
      ' the field.
      If Bootstrapper.IsDesignMode Then Return 1.0
      ' A missing contact gives Nothing, which becomes 0 as a Single, the same value the
      ' visibility check treats as empty.
      Return ContactID_ContactLK?.Longitude

    End Get
  End Property
  Public ReadOnly Property ContactID_Longitude_Formatted As String
    Get

      Dim AFormattedString As String = ""
      If Me.UserGetFormattedValue("ContactID_Longitude", AFormattedString) Then Return AFormattedString

      ' String.Format without a provider uses CurrentCulture, not the CurrentUICulture used for
      ' dates, so the decimal separator follows CurrentCulture; 1.5 renders as "1,5" under a
      ' culture that uses a comma.
      Return String.Format("{0}", ContactID_Longitude)

    End Get
  End Property
  Public ReadOnly Property ContactID_Longitude_Label As String
    Get
      Dim Acaption As String = ""
      If UserGetLabelDsc("ContactID_Longitude", Acaption) Then Return Acaption

      Return XperiosLanguage.GetLanguageString("Longitude", "Longitude")

    End Get
  End Property


  Public ReadOnly Property ContactID_Longitude_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("ContactID_Longitude")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = TortenixCoreEnums.viewModeEnum.edit Then
            ' An exact 0.0 hides the field in edit mode, so a stored longitude of zero is treated
            ' the same as a missing contact.
            If ContactID_Longitude = 0.0 Then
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
#Region " ContactLK - Latitude"

  <VSEditor("tblContact", "Latitude")>
  Public ReadOnly Property ContactID_Latitude As Single
    Get

      If Bootstrapper.IsDesignMode Then Return 1.0
      ' Latitude follows the longitude path exactly: the sample 1.0 in design mode, and 0 when no
      ' contact is loaded.
      Return ContactID_ContactLK?.Latitude

    End Get
  End Property
  Public ReadOnly Property ContactID_Latitude_Formatted As String
    Get

      Dim AFormattedString As String = ""
      If Me.UserGetFormattedValue("ContactID_Latitude", AFormattedString) Then Return AFormattedString

      ' Formatted with CurrentCulture, as for longitude, with no fixed number of decimal places.
      Return String.Format("{0}", ContactID_Latitude)

    End Get
  End Property
  Public ReadOnly Property ContactID_Latitude_Label As String
    Get
      Dim Acaption As String = ""
      If UserGetLabelDsc("ContactID_Latitude", Acaption) Then Return Acaption

      Return XperiosLanguage.GetLanguageString("Latitude", "Latitude")

    End Get
  End Property


  Public ReadOnly Property ContactID_Latitude_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("ContactID_Latitude")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = TortenixCoreEnums.viewModeEnum.edit Then
            ' As with longitude, a latitude of exactly 0.0 and a missing contact both hide the
            ' field in edit mode.
            If ContactID_Latitude = 0.0 Then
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
#Region " ContactLK - BlockAllCommunication"

  <VSEditor("tblContact", "BlockAllCommunication")>
  Public ReadOnly Property ContactID_BlockAllCommunication As Boolean
    Get

      If Bootstrapper.IsDesignMode Then Return False
      ' A missing contact yields Nothing, which converts to False for the Boolean return type.
      Return ContactID_ContactLK?.BlockAllCommunication

    End Get
  End Property
  Public ReadOnly Property ContactID_BlockAllCommunication_Label As String
    Get
      Dim Acaption As String = ""
      If UserGetLabelDsc("ContactID_BlockAllCommunication", Acaption) Then Return Acaption

      Return XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")

    End Get
  End Property


  Public ReadOnly Property ContactID_BlockAllCommunication_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("ContactID_BlockAllCommunication")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' Both branches return True, so with Notspecified the flag shows in every view mode and
          ' only the user-code hook can hide it; a False value does not count as empty.
          If ViewMode = TortenixCoreEnums.viewModeEnum.edit Then
            Return True
          Else
            Return True
          End If
      End Select

      Return False

    End Get
  End Property

#End Region
#Region " ContactLK - Tags"

  ''' <summary>String stores tags to be added to a contact</summary>
  <VSEditor("tblContact", "Tags", MaxLength:=4000)>
  Public ReadOnly Property ContactID_Tags As String
    Get

      If Bootstrapper.IsDesignMode Then Return "(Tags Value)"
      ' Tags are read as one string of up to 4000 characters per the attribute; nothing here
      ' splits or checks it.
      Return ContactID_ContactLK?.Tags

    End Get
  End Property
  Public ReadOnly Property ContactID_Tags_Label As String
    Get
      Dim Acaption As String = ""
      If UserGetLabelDsc("ContactID_Tags", Acaption) Then Return Acaption

      Return XperiosLanguage.GetLanguageString("Tags", "Tags")

    End Get
  End Property


  Public ReadOnly Property ContactID_Tags_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("ContactID_Tags")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = TortenixCoreEnums.viewModeEnum.edit Then
            ' Empty tags and a missing contact both compare equal to "", so in edit mode the field
            ' hides in both cases.
            If ContactID_Tags = "" Then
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
#Region " ContactLK - Archive"

  ''' <summary>
  ''' Only a caption and a visibility flag are defined for Archive here; the caption uses key
  ''' "Archive" unless the hook overrides it.
  ''' </summary>
  Public ReadOnly Property ContactID_Archive_Label As String
    Get
      Dim Acaption As String = ""
      If UserGetLabelDsc("ContactID_Archive", Acaption) Then Return Acaption

      Return XperiosLanguage.GetLanguageString("Archive", "Archive")

    End Get
  End Property

  Public ReadOnly Property ContactID_Archive_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("ContactID_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' As with BlockAllCommunication, both view modes show the field under Notspecified, so
          ' no value is checked.
          If ViewMode = TortenixCoreEnums.viewModeEnum.edit Then
            Return True
          Else
            Return True
          End If
      End Select

      Return False

    End Get
  End Property

#End Region
#Region " ContactLK - AnonymisedDate"

  ''' <summary>Date that the contact was anonymised</summary>
  <VSEditor("tblContact", "AnonymisedDate")>
  Public ReadOnly Property ContactID_AnonymisedDate As Date?
    Get

      ' Sample date for designers; outside design mode the nullable type keeps Nothing for a
      ' contact that was never anonymised or when no contact is loaded.
      If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
      Return ContactID_ContactLK?.AnonymisedDate

    End Get
  End Property
  Public ReadOnly Property ContactID_AnonymisedDate_Formatted As String
    Get

      Dim AFormattedString As String = ""
      If Me.UserGetFormattedValue("ContactID_AnonymisedDate", AFormattedString) Then Return AFormattedString

      ' A date is formatted with the same dd-MMM-yy pattern and UI culture as the other dates only
      ' when present; otherwise the result is the empty string below.
      If ContactID_AnonymisedDate.HasValue Then
        Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ContactID_AnonymisedDate)
      End If

      Return ""

    End Get
  End Property
  ''' <summary>
  ''' Key "AnonymisedDate" with default caption "Anonymised Date" when the user-code hook does not
  ''' supply one.
  ''' </summary>
  Public ReadOnly Property ContactID_AnonymisedDate_Label As String
    Get
      Dim Acaption As String = ""
      If UserGetLabelDsc("ContactID_AnonymisedDate", Acaption) Then Return Acaption

      Return XperiosLanguage.GetLanguageString("AnonymisedDate", "Anonymised Date")

    End Get
  End Property

#End Region
#End Region

End Class
