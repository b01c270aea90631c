' Exposes read-only display fields of the contact held in ContactID_ContactLK, so a view bound to
' this view model can show the associated contact's names, emails, phones, address, dates and
' category. Most fields come as a set of properties: the raw value, a label, a visibility flag
' and, for dates and the category, a formatted string. Each label, formatted value and visibility
' flag first asks a user hook (UserGetLabelDsc, UserGetFormattedValue, UserCodeCheckVisibility)
' keyed by the value property's name, and falls back to built-in rules only when the hook gives no
' answer. In design mode every value returns a fixed placeholder, so nothing depends on a contact
' being loaded. In list view an empty value hides its field, while other view modes show it unless
' the hook says otherwise.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ContactAssociationViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Marks the property with table tblContact, column KnownAs and a 100-character limit; every
    ''' string field below carries the same kind of attribute with its own column and limit.
    ''' </summary>
    <VSEditor("tblContact", "KnownAs", MaxLength:=100)>
    Public ReadOnly Property ContactID_KnownAs As String
        Get
            ' Design-time placeholder, so a designer shows sample text without a loaded contact or
            ' a working ContactID_ContactLK.
            If Bootstrapper.IsDesignMode Then Return "(KnownAs Value)"
            ' The null-conditional access returns Nothing when no contact is attached, rather than
            ' throwing; the visibility rule below treats that Nothing as an empty value.
            Return ContactID_ContactLK?.KnownAs
        End Get
    End Property
    Public ReadOnly Property ContactID_KnownAs_Label As String
        Get
            ' Starts empty so that, if the hook answers True, whatever it left in Label is
            ' returned unchanged.
            Dim Label = ""
            ' The hook is keyed by NameOf the value property, so renaming the property also
            ' changes the key the hook receives.
            If UserGetLabelDsc(NameOf(ContactID_KnownAs), Label) = False Then
                ' Fallback text comes from the language table under key "KnownAs", with "Known As"
                ' used when the table supplies nothing.
                Label = XperiosLanguage.GetLanguageString("KnownAs", "Known As")
            End If
            Return Label
        End Get
    End Property
    Public ReadOnly Property ContactID_KnownAs_Visible As Boolean
        Get
            ' The hook decides first; built-in rules apply only when it returns Notspecified.
            Dim result As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(ContactID_KnownAs))
            Select Case result
                ' An explicit Hide from the hook wins over every view mode and value.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only the list view hides empty values, which keeps list rows free of blank
                    ' fields; edit and other modes always show the field so it can be seen even
                    ' when empty.
                    If ViewMode = SCRUD.List Then
                        ' VB's string = operator treats Nothing as equal to "", so both a missing
                        ' contact and a blank KnownAs hide the field here.
                        If ContactID_KnownAs = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            ' Reached only for an enum value the Select does not name, which is treated as hidden.
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same pattern as KnownAs, with a 100-character limit on Email.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property ContactID_Email As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Email Value)"
            ' Nothing when ContactID_ContactLK is Nothing.
            Return ContactID_ContactLK?.Email
        End Get
    End Property
    Public ReadOnly Property ContactID_Email_Label As String
        Get
            Dim Label = ""
            If UserGetLabelDsc(NameOf(ContactID_Email), Label) = False Then
                ' Key and fallback text are both "Email", so the label reads "Email" unless the
                ' language table overrides it.
                Label = XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return Label
        End Get
    End Property
    Public ReadOnly Property ContactID_Email_Visible As Boolean
        Get
            ' Hook keyed by "ContactID_Email" via NameOf.
            Dim result As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(ContactID_Email))
            Select Case result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = SCRUD.List Then
                        ' Nothing and "" both count as blank here, so a contact without an email
                        ' has the field hidden in list view.
                        If ContactID_Email = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Work email column, limited to 100 characters like the personal email.
    ''' </summary>
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property ContactID_WorkEmail As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(WorkEmail Value)"
            ' Nothing when no contact is attached.
            Return ContactID_ContactLK?.WorkEmail
        End Get
    End Property
    Public ReadOnly Property ContactID_WorkEmail_Label As String
        Get
            Dim Label = ""
            If UserGetLabelDsc(NameOf(ContactID_WorkEmail), Label) = False Then
                ' Language key "WorkEmail" with fallback "Work Email".
                Label = XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
            End If
            Return Label
        End Get
    End Property
    Public ReadOnly Property ContactID_WorkEmail_Visible As Boolean
        Get
            Dim result As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(ContactID_WorkEmail))
            Select Case result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = SCRUD.List Then
                        ' A blank or missing work email hides the field only in list view.
                        If ContactID_WorkEmail = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The URL column allows 256 characters, the longest limit among these fields.
    ''' </summary>
    <VSEditor("tblContact", "WebSiteURL", MaxLength:=256)>
    Public ReadOnly Property ContactID_WebSiteURL As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(WebSiteURL Value)"
            ' Nothing when no contact is attached.
            Return ContactID_ContactLK?.WebSiteURL
        End Get
    End Property
    Public ReadOnly Property ContactID_WebSiteURL_Label As String
        Get
            Dim Label = ""
            If UserGetLabelDsc(NameOf(ContactID_WebSiteURL), Label) = False Then
                ' Language key "WebSiteURL", fallback "Web Site URL".
                Label = XperiosLanguage.GetLanguageString("WebSiteURL", "Web Site URL")
            End If
            Return Label
        End Get
    End Property
    Public ReadOnly Property ContactID_WebSiteURL_Visible As Boolean
        Get
            Dim result As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(ContactID_WebSiteURL))
            Select Case result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = SCRUD.List Then
                        ' Blank URL in list view hides the field.
                        If ContactID_WebSiteURL = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Phone columns are limited to 20 characters; LandLine1, LandLine2, Mobile1 and Mobile2 share
    ''' this limit.
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property ContactID_LandLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LandLine1 Value)"
            ' Nothing when no contact is attached.
            Return ContactID_ContactLK?.LandLine1
        End Get
    End Property
    Public ReadOnly Property ContactID_LandLine1_Label As String
        Get
            Dim Label = ""
            If UserGetLabelDsc(NameOf(ContactID_LandLine1), Label) = False Then
                Label = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            End If
            Return Label
        End Get
    End Property
    Public ReadOnly Property ContactID_LandLine1_Visible As Boolean
        Get
            Dim result As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(ContactID_LandLine1))
            Select Case result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = SCRUD.List Then
                        ' Blank first landline hides the field in list view.
                        If ContactID_LandLine1 = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblContact", "LandLine2", MaxLength:=20)>
    Public ReadOnly Property ContactID_LandLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LandLine2 Value)"
            ' Nothing when no contact is attached.
            Return ContactID_ContactLK?.LandLine2
        End Get
    End Property
    Public ReadOnly Property ContactID_LandLine2_Label As String
        Get
            Dim Label = ""
            If UserGetLabelDsc(NameOf(ContactID_LandLine2), Label) = False Then
                Label = XperiosLanguage.GetLanguageString("LandLine2", "Land Line 2")
            End If
            Return Label
        End Get
    End Property
    Public ReadOnly Property ContactID_LandLine2_Visible As Boolean
        Get
            Dim result As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(ContactID_LandLine2))
            Select Case result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = SCRUD.List Then
                        ' Blank second landline hides the field in list view.
                        If ContactID_LandLine2 = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property ContactID_Mobile1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Mobile1 Value)"
            ' Nothing when no contact is attached.
            Return ContactID_ContactLK?.Mobile1
        End Get
    End Property
    Public ReadOnly Property ContactID_Mobile1_Label As String
        Get
            Dim Label = ""
            If UserGetLabelDsc(NameOf(ContactID_Mobile1), Label) = False Then
                ' Language key "Mobile1", fallback "Mobile 1".
                Label = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return Label
        End Get
    End Property
    Public ReadOnly Property ContactID_Mobile1_Visible As Boolean
        Get
            Dim result As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(ContactID_Mobile1))
            Select Case result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = SCRUD.List Then
                        ' Blank first mobile number hides the field in list view.
                        If ContactID_Mobile1 = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblContact", "Mobile2", MaxLength:=20)>
    Public ReadOnly Property ContactID_Mobile2 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Mobile2 Value)"
            ' Nothing when no contact is attached.
            Return ContactID_ContactLK?.Mobile2
        End Get
    End Property
    Public ReadOnly Property ContactID_Mobile2_Label As String
        Get
            Dim Label = ""
            If UserGetLabelDsc(NameOf(ContactID_Mobile2), Label) = False Then
                ' Language key "Mobile2", fallback "Mobile 2".
                Label = XperiosLanguage.GetLanguageString("Mobile2", "Mobile 2")
            End If
            Return Label
        End Get
    End Property
    Public ReadOnly Property ContactID_Mobile2_Visible As Boolean
        Get
            Dim result As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(ContactID_Mobile2))
            Select Case result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = SCRUD.List Then
                        ' Blank second mobile number hides the field in list view.
                        If ContactID_Mobile2 = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Address columns AddressLine1, AddressLine2, Town and County share a 50-character limit.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property ContactID_AddressLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine1 Value)"
            ' Nothing when no contact is attached.
            Return ContactID_ContactLK?.AddressLine1
        End Get
    End Property
    Public ReadOnly Property ContactID_AddressLine1_Label As String
        Get
            Dim Label = ""
            If UserGetLabelDsc(NameOf(ContactID_AddressLine1), Label) = False Then
                Label = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            Return Label
        End Get
    End Property
    Public ReadOnly Property ContactID_AddressLine1_Visible As Boolean
        Get
            Dim result As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(ContactID_AddressLine1))
            Select Case result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = SCRUD.List Then
                        ' Blank first address line hides the field in list view.
                        If ContactID_AddressLine1 = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property ContactID_AddressLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine2 Value)"
            ' Nothing when no contact is attached.
            Return ContactID_ContactLK?.AddressLine2
        End Get
    End Property
    Public ReadOnly Property ContactID_AddressLine2_Label As String
        Get
            Dim Label = ""
            If UserGetLabelDsc(NameOf(ContactID_AddressLine2), Label) = False Then
                Label = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If
            Return Label
        End Get
    End Property
    Public ReadOnly Property ContactID_AddressLine2_Visible As Boolean
        Get
            Dim result As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(ContactID_AddressLine2))
            Select Case result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = SCRUD.List Then
                        ' Blank second address line hides the field in list view.
                        If ContactID_AddressLine2 = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property ContactID_Town As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Town Value)"
            ' Nothing when no contact is attached.
            Return ContactID_ContactLK?.Town
        End Get
    End Property
    Public ReadOnly Property ContactID_Town_Label As String
        Get
            Dim Label = ""
            If UserGetLabelDsc(NameOf(ContactID_Town), Label) = False Then
                ' Key and fallback are both "Town".
                Label = XperiosLanguage.GetLanguageString("Town", "Town")
            End If
            Return Label
        End Get
    End Property
    Public ReadOnly Property ContactID_Town_Visible As Boolean
        Get
            Dim result As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(ContactID_Town))
            Select Case result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = SCRUD.List Then
                        ' Blank town hides the field in list view.
                        If ContactID_Town = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property ContactID_County As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(County Value)"
            ' Nothing when no contact is attached.
            Return ContactID_ContactLK?.County
        End Get
    End Property
    Public ReadOnly Property ContactID_County_Label As String
        Get
            Dim Label = ""
            If UserGetLabelDsc(NameOf(ContactID_County), Label) = False Then
                ' Key and fallback are both "County".
                Label = XperiosLanguage.GetLanguageString("County", "County")
            End If
            Return Label
        End Get
    End Property
    Public ReadOnly Property ContactID_County_Visible As Boolean
        Get
            Dim result As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(ContactID_County))
            Select Case result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = SCRUD.List Then
                        ' Blank county hides the field in list view.
                        If ContactID_County = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The post code column takes at most 10 characters.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property ContactID_PostCode As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PostCode Value)"
            ' Nothing when no contact is attached.
            Return ContactID_ContactLK?.PostCode
        End Get
    End Property
    Public ReadOnly Property ContactID_PostCode_Label As String
        Get
            Dim Label = ""
            If UserGetLabelDsc(NameOf(ContactID_PostCode), Label) = False Then
                ' Language key "PostCode", fallback "Post Code".
                Label = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If
            Return Label
        End Get
    End Property
    Public ReadOnly Property ContactID_PostCode_Visible As Boolean
        Get
            Dim result As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(ContactID_PostCode))
            Select Case result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = SCRUD.List Then
                        ' Blank post code hides the field in list view.
                        If ContactID_PostCode = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The country code column takes at most 3 characters.
    ''' </summary>
    <VSEditor("tblContact", "CountryCode", MaxLength:=3)>
    Public ReadOnly Property ContactID_CountryCode As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(CountryCode Value)"
            ' Nothing when no contact is attached.
            Return ContactID_ContactLK?.CountryCode
        End Get
    End Property
    Public ReadOnly Property ContactID_CountryCode_Label As String
        Get
            Dim Label = ""
            If UserGetLabelDsc(NameOf(ContactID_CountryCode), Label) = False Then
                ' Language key "CountryCode", fallback "Country Code".
                Label = XperiosLanguage.GetLanguageString("CountryCode", "Country Code")
            End If
            Return Label
        End Get
    End Property
    Public ReadOnly Property ContactID_CountryCode_Visible As Boolean
        Get
            Dim result As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(ContactID_CountryCode))
            Select Case result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = SCRUD.List Then
                        ' Blank country code hides the field in list view.
                        If ContactID_CountryCode = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Date column without a length limit; unlike the string fields it also gets a _Formatted
    ''' property for display.
    ''' </summary>
    <VSEditor("tblContact", "CreatedDate")>
    Public ReadOnly Property ContactID_CreatedDate As Date
        Get
            ' The string literal is turned into a Date by VB's implicit conversion, giving the
            ' designer a fixed sample date.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            ' The null-conditional access produces a nullable Date, which is converted back to the
            ' non-nullable return type.
            Return ContactID_ContactLK?.CreatedDate
        End Get
    End Property
    ''' <summary>
    ''' Display text for the created date, separate from the raw Date so bindings can show either.
    ''' </summary>
    Public ReadOnly Property ContactID_CreatedDate_Formatted As String
        Get
            Dim value = ""
            ' A formatting hook answer takes precedence; value starts empty and is returned as the
            ' hook left it.
            If UserGetFormattedValue(NameOf(ContactID_CreatedDate), value) = False Then
                ' The pattern gives a two-digit day, the month abbreviation from the current UI
                ' culture and a two-digit year, so a day of 7 is shown as "07" and the month name
                ' follows the user's language.
                value = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ContactID_CreatedDate)
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property ContactID_CreatedDate_Label As String
        Get
            Dim Label = ""
            If UserGetLabelDsc(NameOf(ContactID_CreatedDate), Label) = False Then
                Label = XperiosLanguage.GetLanguageString("CreatedDate", "Created Date")
            End If
            Return Label
        End Get
    End Property
    Public ReadOnly Property ContactID_CreatedDate_Visible As Boolean
        Get
            Dim result As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(ContactID_CreatedDate))
            Select Case result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = SCRUD.List Then
                        ' Nothing for a Date means the type's default value, so only an unset
                        ' created date hides the field in list view.
                        If ContactID_CreatedDate = Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Nullable column, so a contact can have no end date at all.
    ''' </summary>
    <VSEditor("tblContact", "ActiveToDate")>
    Public ReadOnly Property ContactID_ActiveToDate As Date?
        Get
            ' Same implicit string-to-Date conversion as the created date, here producing a
            ' non-empty nullable Date.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            ' Nothing either when no contact is attached or when the contact has no end date.
            Return ContactID_ContactLK?.ActiveToDate
        End Get
    End Property
    Public ReadOnly Property ContactID_ActiveToDate_Formatted As String
        Get
            Dim value = ""
            ' When the hook does not answer, value stays "" unless a date exists.
            If UserGetFormattedValue(NameOf(ContactID_ActiveToDate), value) = False Then
                ' Is and = share one precedence level and run left to right, so this reads as
                ' (ContactID_ActiveToDate Is Nothing) = False, meaning a date is present.
                If ContactID_ActiveToDate Is Nothing = False Then
                    ' Same dd-MMM-yy pattern and UI culture as the created date; the guard above
                    ' means an empty end date gives an empty string.
                    value = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ContactID_ActiveToDate)
                End If
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property ContactID_ActiveToDate_Label As String
        Get
            Dim Label = ""
            If UserGetLabelDsc(NameOf(ContactID_ActiveToDate), Label) = False Then
                ' Language key "ActiveToDate", fallback "Active To Date".
                Label = XperiosLanguage.GetLanguageString("ActiveToDate", "Active To Date")
            End If
            Return Label
        End Get
    End Property
    Public ReadOnly Property ContactID_ActiveToDate_Visible As Boolean
        Get
            Dim result As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(ContactID_ActiveToDate))
            Select Case result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = SCRUD.List Then
                        ' Is Nothing tests the nullable directly, so a contact without an end date
                        ' has the field hidden in list view.
                        If ContactID_ActiveToDate Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Integer column holding a category code that _Formatted turns into a name.
    ''' </summary>
    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property ContactID_ContactCategory As Integer
        Get
            ' Design mode returns 0, which _Formatted shows as "None".
            If Bootstrapper.IsDesignMode Then Return 0
            ' The nullable Integer from the null-conditional access is converted back to Integer
            ' for the return type.
            Return ContactID_ContactLK?.ContactCategory
        End Get
    End Property
    Public ReadOnly Property ContactID_ContactCategory_Formatted As String
        Get
            Dim value = ""
            ' The hook's text wins; without it the code maps the integer to a name.
            If UserGetFormattedValue(NameOf(ContactID_ContactCategory), value) = False Then
                ' Each Case matches one exact value, and all named values are powers of two; a
                ' combined value such as 3 (1 plus 2) matches no Case and yields "".
                Select Case ContactID_ContactCategory
                    ' The Return statements leave the getter at once, so the value variable is
                    ' used only when the hook supplied the text.
                    Case 0 : Return "None"
                    Case 1 : Return "User"
                    Case 1024 : Return "XperiosTeacher"
                    Case 128 : Return "Prospect"
                    Case 16 : Return "Centre"
                    Case 16384 : Return "Repairer"
                    Case 2 : Return "Debtor"
                    Case 256 : Return "ParentGuardian"
                    Case 32 : Return "Teacher"
                    Case 32768 : Return "XperiosCustomer"
                    Case 4 : Return "Crediror"
                    Case 512 : Return "Pupil"
                    Case 64 : Return "Booker"
                    Case 8 : Return "School"
                    Case 8192 : Return "XperiosUser"
                    ' Any unlisted code gives an empty string rather than a number.
                    Case Else : Return ""
                End Select
            End If
            ' Reached only when the hook answered True.
            Return value
        End Get
    End Property
    Public ReadOnly Property ContactID_ContactCategory_Label As String
        Get
            Dim Label = ""
            If UserGetLabelDsc(NameOf(ContactID_ContactCategory), Label) = False Then
                ' Language key "ContactCategory", fallback "Contact Category".
                Label = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If
            Return Label
        End Get
    End Property
    Public ReadOnly Property ContactID_ContactCategory_Visible As Boolean
        Get
            Dim result As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(ContactID_ContactCategory))
            Select Case result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = SCRUD.List Then
                        ' Nothing for an Integer is 0, so in list view a contact in category 0,
                        ' shown as "None", has the field hidden just like an unset value.
                        If ContactID_ContactCategory = Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the individual "None" category option; there is no matching value property, so
    ''' the hook key is written as a literal string.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_None_Visible As Boolean
        Get
            ' The literal key follows the same "ContactID_ContactCategory_" prefix as the other
            ' option keys, and the hook must use exactly this string.
            Dim result As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ContactID_ContactCategory_None")
            Select Case result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Unlike the field flags, the option flags do not depend on the view mode or on
                ' the current value; without a hook answer the option is shown.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            ' Only an unnamed enum value hides the option.
            Return False
        End Get
    End Property
    Public ReadOnly Property ContactID_ContactCategory_User_Visible As Boolean
        Get
            ' Hook key for the "User" category option.
            Dim result As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ContactID_ContactCategory_User")
            Select Case result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Shown by default when the hook returns Notspecified.
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ContactID_ContactCategory_XperiosTeacher_Visible As Boolean
        Get
            ' Hook key for the "XperiosTeacher" category option.
            Dim result As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ContactID_ContactCategory_XperiosTeacher")
            Select Case result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Shown by default when the hook returns Notspecified.
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ContactID_ContactCategory_Prospect_Visible As Boolean
        Get
            ' Hook key for the "Prospect" category option.
            Dim result As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ContactID_ContactCategory_Prospect")
            Select Case result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Shown by default when the hook returns Notspecified.
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ContactID_ContactCategory_Centre_Visible As Boolean
        Get
            ' Hook key for the "Centre" category option.
            Dim result As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ContactID_ContactCategory_Centre")
            Select Case result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Shown by default when the hook returns Notspecified.
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ContactID_ContactCategory_Repairer_Visible As Boolean
        Get
            ' Hook key for the "Repairer" category option.
            Dim result As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ContactID_ContactCategory_Repairer")
            Select Case result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Shown by default when the hook returns Notspecified.
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ContactID_ContactCategory_Debtor_Visible As Boolean
        Get
            ' Hook key for the "Debtor" category option.
            Dim result As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ContactID_ContactCategory_Debtor")
            Select Case result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Shown by default when the hook returns Notspecified.
                    Return True
            End Select
            ' Any enum value the Select does not name hides the option.
            Return False
        End Get
    End Property
End Class
