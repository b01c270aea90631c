' Exposes read-only copies of the fields of the contact held in Contact2ID_ContactLK: web address,
' phones, postal address, dates and category. Each value has companion Label and Visible
' properties, and dates and the category also have Formatted text. Every value getter reads
' through a null-conditional access, so a missing contact yields Nothing, Date.MinValue or 0
' instead of an exception, and design mode returns fixed sample values. Labels and formatted text
' first ask the base-class hooks UserGetLabelDsc and UserGetFormattedValue, and fall back to
' built-in text only when a hook returns False. Visibility first asks UserCodeCheckVisibility, and
' only a Notspecified answer lets the view mode and the field's value decide.
Option Strict On
Option Explicit On
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Partial Public Class BookingPupilViewModel
  Inherits ListModifyItemBaseViewModel

#Region " Properties "

#Region " Contact2ID_WebSiteURL "
  ''' <summary>
  ''' Label text for the web address field. When UserGetLabelDsc returns True, whatever it left in
  ''' strLabel is returned unchanged, so a user-defined label always beats the language table.
  ''' </summary>
  Public ReadOnly Property Contact2ID_WebSiteURL_Label As String
    Get
      ' Get the MAIN Column Label. Therefore This is the same code as used on the MAIN Property !
      Dim strLabel As String = ""
      ' NameOf passes the property name "Contact2ID_WebSiteURL" as the lookup key, so renaming the
      ' property also renames the key the hook sees.
      If UserGetLabelDsc(NameOf(Contact2ID_WebSiteURL), strLabel) = False Then
        ' The first argument picks the entry in the language table and the second is the English
        ' text passed with it. Changing the key points this label at a different translation
        ' entry.
        strLabel = XperiosLanguage.GetLanguageString("WebSiteURL", "Web Site URL")
      End If
      Return strLabel
    End Get
  End Property
  ''' <summary>
  ''' Three-way visibility rule shared by every column in this class. An explicit Hide or Show from
  ''' UserCodeCheckVisibility wins outright, Notspecified falls through to the view-mode rule, and
  ''' any other enum value hides the field.
  ''' </summary>
  Public ReadOnly Property Contact2ID_WebSiteURL_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Contact2ID_WebSiteURL))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' If In "NEW" Mode Then ? Need To HIDE (due to Breadcrumb menu changes!)
          If Me.ViewMode = VMDisplayMode.EditingNewBlank Then
            ' While a new blank record is being entered, the field shows only if it has text. VB
            ' treats a Nothing string as equal to "", so a missing contact and an empty URL both
            ' hide it.
            If Contact2ID_WebSiteURL = "" Then Return False Else Return True
          Else
            ' In every other view mode the field is shown even when its value is empty or Nothing.
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property
#End Region

#Region " Contact2ID_LandLine1 "
  ''' <summary>
  ''' Column metadata linking this property to column LandLine1 of tblContact with a 20-character
  ''' limit. The getter itself never checks the length.
  ''' </summary>
  <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
  Public ReadOnly Property Contact2ID_LandLine1 As String
    Get
      ' While Bootstrapper reports design mode, this returns fixed placeholder text before the
      ' contact is touched at all.
      If Bootstrapper.IsDesignMode = True Then Return "(LandLine1 Value)"
      ' ?. returns Nothing rather than throwing when no contact is loaded, so binders and callers
      ' must accept Nothing as well as an empty string.
      Return Contact2ID_ContactLK?.LandLine1
    End Get
  End Property
  Public ReadOnly Property Contact2ID_LandLine1_Label As String
    Get
      ' Get the MAIN Column Label. Therefore This is the same code as used on the MAIN Property !
      Dim strLabel As String = ""
      If UserGetLabelDsc(NameOf(Contact2ID_LandLine1), strLabel) = False Then
        strLabel = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
      End If
      Return strLabel
    End Get
  End Property
  Public ReadOnly Property Contact2ID_LandLine1_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Contact2ID_LandLine1))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' If In "NEW" Mode Then ? Need To HIDE (due to Breadcrumb menu changes!)
          If Me.ViewMode = VMDisplayMode.EditingNewBlank Then
            ' Worked case: in EditingNewBlank mode with Notspecified visibility, a value of
            ' "01234" shows the field, while "" or Nothing hides it.
            If Contact2ID_LandLine1 = "" Then Return False Else Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property
#End Region

#Region " Contact2ID_LandLine2 "
  ''' <summary>
  ''' Same 20-character column metadata as the first land line, pointing at column LandLine2.
  ''' </summary>
  <VSEditor("tblContact", "LandLine2", MaxLength:=20)>
  Public ReadOnly Property Contact2ID_LandLine2 As String
    Get
      If Bootstrapper.IsDesignMode = True Then Return "(LandLine2 Value)"
      ' Returns Nothing, not "", when Contact2ID_ContactLK is Nothing.
      Return Contact2ID_ContactLK?.LandLine2
    End Get
  End Property
  Public ReadOnly Property Contact2ID_LandLine2_Label As String
    Get
      ' Get the MAIN Column Label. Therefore This is the same code as used on the MAIN Property !
      Dim strLabel As String = ""
      If UserGetLabelDsc(NameOf(Contact2ID_LandLine2), strLabel) = False Then
        strLabel = XperiosLanguage.GetLanguageString("LandLine2", "Land Line 2")
      End If
      Return strLabel
    End Get
  End Property
  Public ReadOnly Property Contact2ID_LandLine2_Visible As Boolean
    Get
      ' The key passed is the string "Contact2ID_LandLine2", so a Hide rule stored under that name
      ' suppresses this field in every view mode.
      Select Case UserCodeCheckVisibility(NameOf(Contact2ID_LandLine2))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' If In "NEW" Mode Then ? Need To HIDE (due to Breadcrumb menu changes!)
          If Me.ViewMode = VMDisplayMode.EditingNewBlank Then
            ' Hides only in new blank mode and only when the second land line is empty or Nothing.
            If Contact2ID_LandLine2 = "" Then Return False Else Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property
#End Region

#Region " Contact2ID_Mobile1 "
  ''' <summary>
  ''' Metadata for column Mobile1 of tblContact, limited to 20 characters like the land lines.
  ''' </summary>
  <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
  Public ReadOnly Property Contact2ID_Mobile1 As String
    Get
      If Bootstrapper.IsDesignMode = True Then Return "(Mobile1 Value)"
      ' Read straight from the contact on every get. Nothing is cached here, so the value follows
      ' whatever object Contact2ID_ContactLK currently returns.
      Return Contact2ID_ContactLK?.Mobile1
    End Get
  End Property
  Public ReadOnly Property Contact2ID_Mobile1_Label As String
    Get
      ' Get the MAIN Column Label. Therefore This is the same code as used on the MAIN Property !
      Dim strLabel As String = ""
      If UserGetLabelDsc(NameOf(Contact2ID_Mobile1), strLabel) = False Then
        ' Fallback label used only when UserGetLabelDsc returns False.
        strLabel = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
      End If
      Return strLabel
    End Get
  End Property
  Public ReadOnly Property Contact2ID_Mobile1_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Contact2ID_Mobile1))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' If In "NEW" Mode Then ? Need To HIDE (due to Breadcrumb menu changes!)
          If Me.ViewMode = VMDisplayMode.EditingNewBlank Then
            ' A missing contact hides this field in new blank mode, because the getter then yields
            ' Nothing, which compares equal to "".
            If Contact2ID_Mobile1 = "" Then Return False Else Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property
#End Region

#Region " Contact2ID_Mobile2 "
  <VSEditor("tblContact", "Mobile2", MaxLength:=20)>
  Public ReadOnly Property Contact2ID_Mobile2 As String
    Get
      If Bootstrapper.IsDesignMode = True Then Return "(Mobile2 Value)"
      ' Null-conditional read of the second mobile number, giving Nothing without a contact.
      Return Contact2ID_ContactLK?.Mobile2
    End Get
  End Property
  Public ReadOnly Property Contact2ID_Mobile2_Label As String
    Get
      ' Get the MAIN Column Label. Therefore This is the same code as used on the MAIN Property !
      Dim strLabel As String = ""
      ' Label lookup in the same order as the other columns: user hook first, language table
      ' second.
      If UserGetLabelDsc(NameOf(Contact2ID_Mobile2), strLabel) = False Then
        strLabel = XperiosLanguage.GetLanguageString("Mobile2", "Mobile 2")
      End If
      Return strLabel
    End Get
  End Property
  Public ReadOnly Property Contact2ID_Mobile2_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Contact2ID_Mobile2))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' If In "NEW" Mode Then ? Need To HIDE (due to Breadcrumb menu changes!)
          If Me.ViewMode = VMDisplayMode.EditingNewBlank Then
            ' Outside EditingNewBlank mode this test is skipped, so an empty second mobile still
            ' shows.
            If Contact2ID_Mobile2 = "" Then Return False Else Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property
#End Region

#Region " Contact2ID_AddressLine1 "
  ''' <summary>
  ''' Address lines allow 50 characters, against 20 for phone numbers.
  ''' </summary>
  <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
  Public ReadOnly Property Contact2ID_AddressLine1 As String
    Get
      If Bootstrapper.IsDesignMode = True Then Return "(AddressLine1 Value)"
      ' Returns Nothing when no contact is loaded, or whatever string the contact holds otherwise.
      Return Contact2ID_ContactLK?.AddressLine1
    End Get
  End Property
  Public ReadOnly Property Contact2ID_AddressLine1_Label As String
    Get
      ' Get the MAIN Column Label. Therefore This is the same code as used on the MAIN Property !
      Dim strLabel As String = ""
      If UserGetLabelDsc(NameOf(Contact2ID_AddressLine1), strLabel) = False Then
        strLabel = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
      End If
      Return strLabel
    End Get
  End Property
  Public ReadOnly Property Contact2ID_AddressLine1_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Contact2ID_AddressLine1))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' If In "NEW" Mode Then ? Need To HIDE (due to Breadcrumb menu changes!)
          If Me.ViewMode = VMDisplayMode.EditingNewBlank Then
            ' New blank mode hides an empty first address line. Show or Hide from
            ' UserCodeCheckVisibility would override this in any mode.
            If Contact2ID_AddressLine1 = "" Then Return False Else Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property
#End Region

#Region " Contact2ID_AddressLine2 "
  <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
  Public ReadOnly Property Contact2ID_AddressLine2 As String
    Get
      If Bootstrapper.IsDesignMode = True Then Return "(AddressLine2 Value)"
      ' Same null-conditional read as the first address line, for the second line.
      Return Contact2ID_ContactLK?.AddressLine2
    End Get
  End Property
  Public ReadOnly Property Contact2ID_AddressLine2_Label As String
    Get
      ' Get the MAIN Column Label. Therefore This is the same code as used on the MAIN Property !
      Dim strLabel As String = ""
      If UserGetLabelDsc(NameOf(Contact2ID_AddressLine2), strLabel) = False Then
        strLabel = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
      End If
      Return strLabel
    End Get
  End Property
  Public ReadOnly Property Contact2ID_AddressLine2_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Contact2ID_AddressLine2))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' If In "NEW" Mode Then ? Need To HIDE (due to Breadcrumb menu changes!)
          If Me.ViewMode = VMDisplayMode.EditingNewBlank Then
            ' Worked case: in new blank mode an AddressLine2 of "" hides the field. Switching
            ' ViewMode away from EditingNewBlank shows it again with the same empty value.
            If Contact2ID_AddressLine2 = "" Then Return False Else Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property
#End Region

#Region " Contact2ID_Town "
  ''' <summary>
  ''' Town column metadata with a 50-character limit.
  ''' </summary>
  <VSEditor("tblContact", "Town", MaxLength:=50)>
  Public ReadOnly Property Contact2ID_Town As String
    Get
      If Bootstrapper.IsDesignMode = True Then Return "(Town Value)"
      Return Contact2ID_ContactLK?.Town
    End Get
  End Property
  Public ReadOnly Property Contact2ID_Town_Label As String
    Get
      ' Get the MAIN Column Label. Therefore This is the same code as used on the MAIN Property !
      Dim strLabel As String = ""
      If UserGetLabelDsc(NameOf(Contact2ID_Town), strLabel) = False Then
        ' The key and the English fallback are both "Town", so an untranslated entry still reads
        ' correctly.
        strLabel = XperiosLanguage.GetLanguageString("Town", "Town")
      End If
      Return strLabel
    End Get
  End Property
  Public ReadOnly Property Contact2ID_Town_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Contact2ID_Town))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' If In "NEW" Mode Then ? Need To HIDE (due to Breadcrumb menu changes!)
          If Me.ViewMode = VMDisplayMode.EditingNewBlank Then
            ' The field is hidden in new blank mode unless the town has text.
            If Contact2ID_Town = "" Then Return False Else Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property
#End Region

#Region " Contact2ID_County "
  ''' <summary>
  ''' County column metadata with a 50-character limit.
  ''' </summary>
  <VSEditor("tblContact", "County", MaxLength:=50)>
  Public ReadOnly Property Contact2ID_County As String
    Get
      If Bootstrapper.IsDesignMode = True Then Return "(County Value)"
      ' Nothing when the contact is missing.
      Return Contact2ID_ContactLK?.County
    End Get
  End Property
  Public ReadOnly Property Contact2ID_County_Label As String
    Get
      ' Get the MAIN Column Label. Therefore This is the same code as used on the MAIN Property !
      Dim strLabel As String = ""
      If UserGetLabelDsc(NameOf(Contact2ID_County), strLabel) = False Then
        strLabel = XperiosLanguage.GetLanguageString("County", "County")
      End If
      Return strLabel
    End Get
  End Property
  Public ReadOnly Property Contact2ID_County_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Contact2ID_County))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' If In "NEW" Mode Then ? Need To HIDE (due to Breadcrumb menu changes!)
          If Me.ViewMode = VMDisplayMode.EditingNewBlank Then
            ' Same empty-value hiding rule as the other text columns, applied to the county.
            If Contact2ID_County = "" Then Return False Else Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property
#End Region

#Region " Contact2ID_PostCode "
  ''' <summary>
  ''' Post code column, limited to 10 characters.
  ''' </summary>
  <VSEditor("tblContact", "PostCode", MaxLength:=10)>
  Public ReadOnly Property Contact2ID_PostCode As String
    Get
      If Bootstrapper.IsDesignMode = True Then Return "(PostCode Value)"
      Return Contact2ID_ContactLK?.PostCode
    End Get
  End Property
  Public ReadOnly Property Contact2ID_PostCode_Label As String
    Get
      ' Get the MAIN Column Label. Therefore This is the same code as used on the MAIN Property !
      Dim strLabel As String = ""
      If UserGetLabelDsc(NameOf(Contact2ID_PostCode), strLabel) = False Then
        strLabel = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
      End If
      Return strLabel
    End Get
  End Property
  Public ReadOnly Property Contact2ID_PostCode_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Contact2ID_PostCode))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' If In "NEW" Mode Then ? Need To HIDE (due to Breadcrumb menu changes!)
          If Me.ViewMode = VMDisplayMode.EditingNewBlank Then
            ' In new blank mode an empty post code hides the field, and any non-empty code shows
            ' it.
            If Contact2ID_PostCode = "" Then Return False Else Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property
#End Region

#Region " Contact2ID_CountryCode "
  ''' <summary>
  ''' Country code column, limited to 3 characters.
  ''' </summary>
  <VSEditor("tblContact", "CountryCode", MaxLength:=3)>
  Public ReadOnly Property Contact2ID_CountryCode As String
    Get
      If Bootstrapper.IsDesignMode = True Then Return "(CountryCode Value)"
      ' Returned as stored; no case folding or validation is applied.
      Return Contact2ID_ContactLK?.CountryCode
    End Get
  End Property
  Public ReadOnly Property Contact2ID_CountryCode_Label As String
    Get
      ' Get the MAIN Column Label. Therefore This is the same code as used on the MAIN Property !
      Dim strLabel As String = ""
      If UserGetLabelDsc(NameOf(Contact2ID_CountryCode), strLabel) = False Then
        strLabel = XperiosLanguage.GetLanguageString("CountryCode", "Country Code")
      End If
      Return strLabel
    End Get
  End Property
  Public ReadOnly Property Contact2ID_CountryCode_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Contact2ID_CountryCode))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' If In "NEW" Mode Then ? Need To HIDE (due to Breadcrumb menu changes!)
          If Me.ViewMode = VMDisplayMode.EditingNewBlank Then
            ' Hides an empty country code only while the mode is EditingNewBlank.
            If Contact2ID_CountryCode = "" Then Return False Else Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property
#End Region

#Region " Contact2ID_CreatedDate "
  ''' <summary>
  ''' Metadata for CreatedDate. With no MaxLength given, the attribute carries only the table and
  ''' column.
  ''' </summary>
  <VSEditor("tblContact", "CreatedDate")>
  Public ReadOnly Property Contact2ID_CreatedDate As Date
    Get
      ' Design mode returns a fixed sample date parsed by CDate from a literal.
      If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
      ' ?. makes the read a nullable date. If(...) substitutes Date.MinValue when the contact or
      ' its date is missing, so this property stays a plain Date that callers never need to
      ' null-check.
      Return If(Contact2ID_ContactLK?.CreatedDate, Date.MinValue)
    End Get
  End Property
  Public ReadOnly Property Contact2ID_CreatedDate_Formatted As String
    Get
      Dim strFormatted = ""
      ' A user-supplied formatted value, when the hook returns True, replaces the built-in date
      ' pattern.
      If Me.UserGetFormattedValue(NameOf(Contact2ID_CreatedDate), strFormatted) = False Then
        ' Fallback pattern: two-digit day, abbreviated month name from the current UI culture,
        ' then two-digit year. A missing contact therefore shows Date.MinValue, for example
        ' "01-Jan-01" under an English culture, rather than empty text.
        strFormatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Contact2ID_CreatedDate)
      End If
      Return strFormatted
    End Get
  End Property
  Public ReadOnly Property Contact2ID_CreatedDate_Label As String
    Get
      ' Get the MAIN Column Label. Therefore This is the same code as used on the MAIN Property !
      Dim strLabel As String = ""
      If UserGetLabelDsc(NameOf(Contact2ID_CreatedDate), strLabel) = False Then
        strLabel = XperiosLanguage.GetLanguageString("CreatedDate", "Created Date")
      End If
      Return strLabel
    End Get
  End Property
  Public ReadOnly Property Contact2ID_CreatedDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Contact2ID_CreatedDate))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' If In "NEW" Mode Then ? Need To HIDE (due to Breadcrumb menu changes!)
          If Me.ViewMode = VMDisplayMode.EditingNewBlank Then
            ' For a Date, Nothing means Date.MinValue, which is the same value the getter
            ' substitutes. In new blank mode the field therefore hides exactly when no created
            ' date was found.
            If Contact2ID_CreatedDate = Nothing Then Return False Else Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property
#End Region

#Region " Contact2ID_ActiveToDate "
  ''' <summary>
  ''' Unlike the created date, this property is nullable, so the absence of a date is kept rather
  ''' than replaced.
  ''' </summary>
  <VSEditor("tblContact", "ActiveToDate")>
  Public ReadOnly Property Contact2ID_ActiveToDate As Date?
    Get
      ' The parsed literal widens to Date?, so design mode always has a value.
      If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
      ' No coalescing: a missing contact and a stored empty date both come back as Nothing.
      Return Contact2ID_ContactLK?.ActiveToDate
    End Get
  End Property
  Public ReadOnly Property Contact2ID_ActiveToDate_Formatted As String
    Get
      Dim strFormatted = ""
      If Me.UserGetFormattedValue(NameOf(Contact2ID_ActiveToDate), strFormatted) = False Then
        ' Only a present value is formatted. Without one, the text stays "", so no sentinel date
        ' ever appears.
        If Contact2ID_ActiveToDate.HasValue = True Then
          ' Same dd-MMM-yy pattern and UI culture as the created date, applied to the unwrapped
          ' value.
          strFormatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Contact2ID_ActiveToDate.Value)
        End If
      End If
      Return strFormatted
    End Get
  End Property
  Public ReadOnly Property Contact2ID_ActiveToDate_Label As String
    Get
      ' Get the MAIN Column Label. Therefore This is the same code as used on the MAIN Property !
      Dim strLabel As String = ""
      If UserGetLabelDsc(NameOf(Contact2ID_ActiveToDate), strLabel) = False Then
        strLabel = XperiosLanguage.GetLanguageString("ActiveToDate", "Active To Date")
      End If
      Return strLabel
    End Get
  End Property
  Public ReadOnly Property Contact2ID_ActiveToDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Contact2ID_ActiveToDate))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' If In "NEW" Mode Then ? Need To HIDE (due to Breadcrumb menu changes!)
          If Me.ViewMode = VMDisplayMode.EditingNewBlank Then
            ' HasValue replaces the empty-string test used for text columns. An absent end date
            ' hides the field in new blank mode.
            If Contact2ID_ActiveToDate.HasValue = False Then Return False Else Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property
#End Region

#Region " Contact2ID_ContactCategory "
  ''' <summary>
  ''' The category is stored as an Integer and compared against TortenixEnums.ContactCategoryEnum
  ''' members below.
  ''' </summary>
  <VSEditor("tblContact", "ContactCategory")>
  Public ReadOnly Property Contact2ID_ContactCategory As Integer
    Get
      ' Design mode returns category 0 rather than placeholder text, because the value is an
      ' Integer.
      If Bootstrapper.IsDesignMode = True Then Return 0
      ' 0 stands in for both a missing contact and a missing category value.
      Return If(Contact2ID_ContactLK?.ContactCategory, 0)
    End Get
  End Property
  ''' <summary>
  ''' Turns the stored integer into the name of the matching ContactModel.ContactCategoryEnum
  ''' member. The names are fixed English strings and are not passed through XperiosLanguage.
  ''' </summary>
  Public ReadOnly Property Contact2ID_ContactCategory_Formatted As String
    Get
      ' Get the FORMATTED Value. Therefore This is the same code as used on the MAIN Property !
      Dim strFormatted = ""
      ' The hook runs first. Its text is returned only when it answers True, because every branch
      ' of the Select below returns directly.
      If Me.UserGetFormattedValue(NameOf(Contact2ID_ContactCategory), strFormatted) = False Then
        ' Option Strict allows these comparisons because each enum member widens to Integer. Each
        ' match returns at once, so the Return after End Select is reached only on the hook path.
        Select Case Contact2ID_ContactCategory
          Case ContactModel.ContactCategoryEnum.None : Return "None"
          Case ContactModel.ContactCategoryEnum.User : Return "User"
          Case ContactModel.ContactCategoryEnum.XperiosTeacher : Return "XperiosTeacher"
          Case ContactModel.ContactCategoryEnum.Prospect : Return "Prospect"
          Case ContactModel.ContactCategoryEnum.Centre : Return "Centre"
          Case ContactModel.ContactCategoryEnum.Repairer : Return "Repairer"
          Case ContactModel.ContactCategoryEnum.Debtor : Return "Debtor"
          Case ContactModel.ContactCategoryEnum.ParentGuardian : Return "ParentGuardian"
          Case ContactModel.ContactCategoryEnum.Teacher : Return "Teacher"
          Case ContactModel.ContactCategoryEnum.XperiosCustomer : Return "XperiosCustomer"
          Case ContactModel.ContactCategoryEnum.Creditor : Return "Creditor"
          Case ContactModel.ContactCategoryEnum.Pupil : Return "Pupil"
          Case ContactModel.ContactCategoryEnum.Booker : Return "Booker"
          Case ContactModel.ContactCategoryEnum.School : Return "School"
          Case ContactModel.ContactCategoryEnum.XperiosUser : Return "XperiosUser"
          ' Any integer that matches no listed member comes back as an empty string instead of
          ' raising an error.
          Case Else : Return "" ' Not a valid Value ?
        End Select
      End If
      Return strFormatted
    End Get
  End Property
  Public ReadOnly Property Contact2ID_ContactCategory_Label As String
    Get
      ' Get the MAIN Column Label. Therefore This is the same code as used on the MAIN Property !
      Dim strLabel As String = ""
      If UserGetLabelDsc(NameOf(Contact2ID_ContactCategory), strLabel) = False Then
        ' Fallback label for the category column, used only when no user label exists.
        strLabel = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
      End If
      Return strLabel
    End Get
  End Property
  Public ReadOnly Property Contact2ID_ContactCategory_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Contact2ID_ContactCategory))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' If In "NEW" Mode Then ? Need To HIDE (due to Breadcrumb menu changes!)
          If Me.ViewMode = VMDisplayMode.EditingNewBlank Then
            ' For an Integer, Nothing means 0, so a category of 0, including the 0 substituted for
            ' a missing contact, hides the field in new blank mode.
            If Contact2ID_ContactCategory = Nothing Then Return False Else Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property
    ''' <summary>
    ''' Visibility for one selectable category option. The key is a literal string rather than
    ''' NameOf, so renaming the property leaves the key unchanged. Unlike the column check,
    ''' Notspecified shows the option whatever the view mode or current value.
    ''' </summary>
    Public ReadOnly Property Contact2ID_ContactCategory_None_Visible As Boolean
      Get
        Select Case UserCodeCheckVisibility("Contact2ID_ContactCategory_None")
          Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
          Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
          Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
          Case Else : Return False
        End Select
      End Get
    End Property
    ''' <summary>
    ''' Same pattern for the User option. Only an explicit Hide rule for
    ''' "Contact2ID_ContactCategory_User" removes it.
    ''' </summary>
    Public ReadOnly Property Contact2ID_ContactCategory_User_Visible As Boolean
      Get
        Select Case UserCodeCheckVisibility("Contact2ID_ContactCategory_User")
          Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
          Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
          Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
          Case Else : Return False
        End Select
      End Get
    End Property
    ''' <summary>
    ''' XperiosTeacher option; shown unless UserCodeCheckVisibility answers Hide or an unexpected
    ''' enum value.
    ''' </summary>
    Public ReadOnly Property Contact2ID_ContactCategory_XperiosTeacher_Visible As Boolean
      Get
        Select Case UserCodeCheckVisibility("Contact2ID_ContactCategory_XperiosTeacher")
          Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
          Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
          Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
          Case Else : Return False
        End Select
      End Get
    End Property
    Public ReadOnly Property Contact2ID_ContactCategory_Prospect_Visible As Boolean
      Get
        Select Case UserCodeCheckVisibility("Contact2ID_ContactCategory_Prospect")
          Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
          Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
          Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
          Case Else : Return False
        End Select
      End Get
    End Property
    Public ReadOnly Property Contact2ID_ContactCategory_Centre_Visible As Boolean
      Get
        Select Case UserCodeCheckVisibility("Contact2ID_ContactCategory_Centre")
          Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
          Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
          Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
          Case Else : Return False
        End Select
      End Get
    End Property
    ''' <summary>
    ''' Repairer option, keyed "Contact2ID_ContactCategory_Repairer". Show and Notspecified both
    ''' give True.
    ''' </summary>
    Public ReadOnly Property Contact2ID_ContactCategory_Repairer_Visible As Boolean
      Get
        Select Case UserCodeCheckVisibility("Contact2ID_ContactCategory_Repairer")
          Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
          Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
          Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
          Case Else : Return False
        End Select
      End Get
    End Property
    Public ReadOnly Property Contact2ID_ContactCategory_Debtor_Visible As Boolean
      Get
        Select Case UserCodeCheckVisibility("Contact2ID_ContactCategory_Debtor")
          Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
          Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
          Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
          Case Else : Return False
        End Select
      End Get
    End Property
    ''' <summary>
    ''' ParentGuardian option. As with the others, Case Else returns False, so any unexpected
    ''' visibility value hides it.
    ''' </summary>
    Public ReadOnly Property Contact2ID_ContactCategory_ParentGuardian_Visible As Boolean
      Get
        Select Case UserCodeCheckVisibility("Contact2ID_ContactCategory_ParentGuardian")
          Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
          Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
          Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
          Case Else : Return False
        End Select
      End Get
    End Property
    Public ReadOnly Property Contact2ID_ContactCategory_Teacher_Visible As Boolean
      Get
        Select Case UserCodeCheckVisibility("Contact2ID_ContactCategory_Teacher")
          Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
          Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
          Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
          Case Else : Return False
        End Select
      End Get
    End Property
    ''' <summary>
    ''' XperiosCustomer option, with the same rules as the other per-member switches.
    ''' </summary>
    Public ReadOnly Property Contact2ID_ContactCategory_XperiosCustomer_Visible As Boolean
      Get
        Select Case UserCodeCheckVisibility("Contact2ID_ContactCategory_XperiosCustomer")
          Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
          Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
          Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
          Case Else : Return False
        End Select
      End Get
    End Property
    Public ReadOnly Property Contact2ID_ContactCategory_Creditor_Visible As Boolean
      Get
        Select Case UserCodeCheckVisibility("Contact2ID_ContactCategory_Creditor")
          Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
          Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
          Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
          Case Else : Return False
        End Select
      End Get
    End Property
    ''' <summary>
    ''' Pupil option, visible by default and hidden only by an explicit Hide rule.
    ''' </summary>
    Public ReadOnly Property Contact2ID_ContactCategory_Pupil_Visible As Boolean
      Get
        Select Case UserCodeCheckVisibility("Contact2ID_ContactCategory_Pupil")
          Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
          Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
          Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
          Case Else : Return False
        End Select
      End Get
    End Property
    Public ReadOnly Property Contact2ID_ContactCategory_Booker_Visible As Boolean
      Get
        Select Case UserCodeCheckVisibility("Contact2ID_ContactCategory_Booker")
          Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
          Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
          Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
          Case Else : Return False
        End Select
      End Get
    End Property
    Public ReadOnly Property Contact2ID_ContactCategory_School_Visible As Boolean
      Get
        Select Case UserCodeCheckVisibility("Contact2ID_ContactCategory_School")
          Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
          Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
          Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
          Case Else : Return False
        End Select
      End Get
    End Property
    ''' <summary>
    ''' Last per-member switch. Each of the 15 members named in the formatted text has one such
    ''' property, keyed "Contact2ID_ContactCategory_" plus the member name.
    ''' </summary>
    Public ReadOnly Property Contact2ID_ContactCategory_XperiosUser_Visible As Boolean
      Get
        Select Case UserCodeCheckVisibility("Contact2ID_ContactCategory_XperiosUser")
          Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
          Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
          Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
          Case Else : Return False
        End Select
      End Get
    End Property
#End Region

#End Region

End Class
