' Exposes fields of a linked contact record to a view as read-only properties, each read through
' the lookup object VenueContactID_ContactLK. Nearly every field comes as a group of three: a
' value, a display label and a visibility flag. The created date also has a formatted-text
' property. In design mode no lookup is read, and each value property returns a fixed placeholder
' instead. Labels and visibility first ask per-user hooks (UserGetLabelDsc,
' UserCodeCheckVisibility, UserGetFormattedValue) and fall back to built-in rules only when a hook
' gives no answer. Nothing is cached, so every getter recomputes from the current lookup and
' ViewMode each time it is read.
Option Explicit On
Imports System.Data.SqlClient
Imports System.Globalization
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Client.DataProxy
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class TuitionApplicantViewModel

    ''' <summary>
    ''' Display label for the contact-name field. The user hook gets the first chance to supply the
    ''' text; when it declines, the localized string for key "ContactName" is used.
    ''' </summary>
    Public ReadOnly Property VenueContactID_ContactName_Label As String
        Get
            ' Starts empty, so an empty label comes back if the hook reports success without
            ' putting any text into retval.
            Dim retval As String = ""
            ' UserGetLabelDsc returns True when it has supplied a label through retval. In that
            ' case its text is returned unchanged, even if it is empty.
            If Not UserGetLabelDsc("VenueContactID_ContactName", retval) Then
                ' Fallback path: the string is looked up by resource key, and the readable English
                ' text is passed as the second argument.
                retval = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If
            Return retval
        End Get
    End Property
    ''' <summary>
    ''' Visibility is decided in two tiers. An explicit Hide or Show from the user hook always wins.
    ''' Only when the hook says Notspecified does the view mode decide.
    ''' </summary>
    Public ReadOnly Property VenueContactID_ContactName_Visible As Boolean
        Get
            ' The hook is keyed by the same field name the label hook uses, so one configuration
            ' entry controls both for this field.
            Select Case UserCodeCheckVisibility("VenueContactID_ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' When nothing is specified, only DetailView applies the empty-value test.
                    ' Every other view mode shows the field.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.DetailView
                            ' In Visual Basic a Nothing string compares equal to "" with =. So a
                            ' missing lookup and an empty name both hide the field in detail view,
                            ' while a name such as "Smith" shows it.
                            Return If(VenueContactID_ContactName = "", False, True)
                        Case Else
                            Return True
                    End Select
                ' Any enum value other than the three handled above hides the field rather than
                ' showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The attribute records the source table and column for this value. Unlike the string fields,
    ''' it carries no MaxLength.
    ''' </summary>
    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property VenueContactID_Individual As Boolean
        Get
            ' Design mode returns False without touching the lookup.
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' The null-conditional read yields a nullable Boolean that is Nothing when no
                ' contact is loaded. The If operator turns that into False, so a missing contact
                ' reads the same as a non-individual one.
                Return If(VenueContactID_ContactLK?.Individual, False)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label for the Individual flag. It takes the hook first, then the localized "Individual"
    ''' string.
    ''' </summary>
    Public ReadOnly Property VenueContactID_Individual_Label As String
        Get
            Dim retval As String = ""
            If Not UserGetLabelDsc("VenueContactID_Individual", retval) Then
                retval = XperiosLanguage.GetLanguageString("Individual", "Individual")
            End If
            Return retval
        End Get
    End Property
    ''' <summary>
    ''' Unlike the text fields, this flag has no DetailView empty test. A Boolean has no empty
    ''' state, so when nothing is specified it is shown in every view mode, whether the value is
    ''' True or False.
    ''' </summary>
    Public ReadOnly Property VenueContactID_Individual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueContactID_Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' This inner Select has only a Case Else, so under Notspecified the result
                        ' is True regardless of ViewMode.
                        Case Else
                            Return True
                    End Select
                ' An unrecognized hook result still hides the flag, matching the other fields.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The attribute gives MaxLength 10 for this column. The getter itself does not truncate or
    ''' check the length.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property VenueContactID_Title As String
        Get
            ' The placeholder text names the field, so each design-time control shows which
            ' property it is bound to.
            If Bootstrapper.IsDesignMode Then
                Return "(Title Value)"
            Else
                ' Returns Nothing, not an empty string, when no contact is loaded. The visibility
                ' check below treats both the same.
                Return VenueContactID_ContactLK?.Title
            End If
        End Get
    End Property
    ''' <summary>
    ''' Title label, from the user hook or else the localized "Title" string.
    ''' </summary>
    Public ReadOnly Property VenueContactID_Title_Label As String
        Get
            Dim retval As String = ""
            If Not UserGetLabelDsc("VenueContactID_Title", retval) Then
                retval = XperiosLanguage.GetLanguageString("Title", "Title")
            End If
            Return retval
        End Get
    End Property
    ''' <summary>
    ''' Same two-tier rule as the other text fields. Hook decisions come first, then a DetailView
    ''' hide when Title is empty or missing.
    ''' </summary>
    Public ReadOnly Property VenueContactID_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueContactID_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.DetailView
                            ' Reads VenueContactID_Title again, so in design mode the test sees
                            ' the placeholder and the field stays visible.
                            Return If(VenueContactID_Title = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' First-name value with a declared maximum length of 30.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property VenueContactID_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            Else
                ' Passes through whatever the lookup holds. No trimming or casing is applied here.
                Return VenueContactID_ContactLK?.FirstName
            End If
        End Get
    End Property
    ''' <summary>
    ''' The label key "FirstName" differs from the hook key "VenueContactID_FirstName". The hook is
    ''' keyed per property, the language lookup per column.
    ''' </summary>
    Public ReadOnly Property VenueContactID_FirstName_Label As String
        Get
            Dim retval As String = ""
            If Not UserGetLabelDsc("VenueContactID_FirstName", retval) Then
                retval = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return retval
        End Get
    End Property
    ''' <summary>
    ''' Hidden in detail view only when the first name is empty or the contact is missing. Explicit
    ''' hook decisions override this.
    ''' </summary>
    Public ReadOnly Property VenueContactID_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueContactID_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.DetailView
                            ' Example: if the lookup is Nothing, the first name is Nothing, which
                            ' equals "", so this returns False.
                            Return If(VenueContactID_FirstName = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Middle-name value, read-only here and sourced from the contact lookup.
    ''' </summary>
    <VSEditor("tblContact", "MiddleName", MaxLength:=30)>
    Public ReadOnly Property VenueContactID_MiddleName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(MiddleName Value)"
            Else
                Return VenueContactID_ContactLK?.MiddleName
            End If
        End Get
    End Property
    ''' <summary>
    ''' Middle-name label, with "Middle Name" as the fallback text passed to the language lookup.
    ''' </summary>
    Public ReadOnly Property VenueContactID_MiddleName_Label As String
        Get
            Dim retval As String = ""
            If Not UserGetLabelDsc("VenueContactID_MiddleName", retval) Then
                retval = XperiosLanguage.GetLanguageString("MiddleName", "Middle Name")
            End If
            Return retval
        End Get
    End Property
    ''' <summary>
    ''' The empty test matters most for optional fields like this one. A contact with no middle name
    ''' loses the row in detail view but keeps it in other modes.
    ''' </summary>
    Public ReadOnly Property VenueContactID_MiddleName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueContactID_MiddleName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.DetailView
                            Return If(VenueContactID_MiddleName = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Last-name value with declared maximum length 30, read from the lookup or a placeholder in
    ''' design mode.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property VenueContactID_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            Else
                Return VenueContactID_ContactLK?.LastName
            End If
        End Get
    End Property
    ''' <summary>
    ''' Last-name label. The hook result, if any, takes priority over the localized text.
    ''' </summary>
    Public ReadOnly Property VenueContactID_LastName_Label As String
        Get
            Dim retval As String = ""
            If Not UserGetLabelDsc("VenueContactID_LastName", retval) Then
                retval = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return retval
        End Get
    End Property
    ''' <summary>
    ''' Hidden in detail view when the last name is empty. Explicit Hide or Show from the hook
    ''' applies in every mode.
    ''' </summary>
    Public ReadOnly Property VenueContactID_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueContactID_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.DetailView
                            Return If(VenueContactID_LastName = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Alternate-name value with declared maximum length 100.
    ''' </summary>
    <VSEditor("tblContact", "KnownAs", MaxLength:=100)>
    Public ReadOnly Property VenueContactID_KnownAs As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(KnownAs Value)"
            Else
                Return VenueContactID_ContactLK?.KnownAs
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label for the known-as field, falling back to the localized "Known As" text.
    ''' </summary>
    Public ReadOnly Property VenueContactID_KnownAs_Label As String
        Get
            Dim retval As String = ""
            If Not UserGetLabelDsc("VenueContactID_KnownAs", retval) Then
                retval = XperiosLanguage.GetLanguageString("KnownAs", "Known As")
            End If
            Return retval
        End Get
    End Property
    ''' <summary>
    ''' Follows the same visibility order as the other text fields: hook first, then the DetailView
    ''' emptiness check.
    ''' </summary>
    Public ReadOnly Property VenueContactID_KnownAs_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueContactID_KnownAs")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.DetailView
                            Return If(VenueContactID_KnownAs = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Primary email value, passed through from the lookup without validation or formatting.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property VenueContactID_Email As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Email Value)"
            Else
                Return VenueContactID_ContactLK?.Email
            End If
        End Get
    End Property
    ''' <summary>
    ''' Email label, from the user hook or else the localized "Email" string.
    ''' </summary>
    Public ReadOnly Property VenueContactID_Email_Label As String
        Get
            Dim retval As String = ""
            If Not UserGetLabelDsc("VenueContactID_Email", retval) Then
                retval = XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return retval
        End Get
    End Property
    ''' <summary>
    ''' In detail view a contact without an email address has this row hidden. Edit and other modes
    ''' keep it visible so a value can still be shown or entered elsewhere.
    ''' </summary>
    Public ReadOnly Property VenueContactID_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueContactID_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.DetailView
                            Return If(VenueContactID_Email = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Work email value with declared maximum length 100, separate from the primary email.
    ''' </summary>
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property VenueContactID_WorkEmail As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(WorkEmail Value)"
            Else
                Return VenueContactID_ContactLK?.WorkEmail
            End If
        End Get
    End Property
    ''' <summary>
    ''' Work email label, with "Work Email" as the readable fallback text.
    ''' </summary>
    Public ReadOnly Property VenueContactID_WorkEmail_Label As String
        Get
            Dim retval As String = ""
            If Not UserGetLabelDsc("VenueContactID_WorkEmail", retval) Then
                retval = XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
            End If
            Return retval
        End Get
    End Property
    ''' <summary>
    ''' The visibility hook key includes the property prefix, so this can be configured apart from
    ''' the primary email.
    ''' </summary>
    Public ReadOnly Property VenueContactID_WorkEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueContactID_WorkEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.DetailView
                            Return If(VenueContactID_WorkEmail = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Website value with declared maximum length 256, the longest of these text fields.
    ''' </summary>
    <VSEditor("tblContact", "WebSiteURL", MaxLength:=256)>
    Public ReadOnly Property VenueContactID_WebSiteURL As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(WebSiteURL Value)"
            Else
                Return VenueContactID_ContactLK?.WebSiteURL
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label for the website field, falling back to the localized "Web Site URL" text.
    ''' </summary>
    Public ReadOnly Property VenueContactID_WebSiteURL_Label As String
        Get
            Dim retval As String = ""
            If Not UserGetLabelDsc("VenueContactID_WebSiteURL", retval) Then
                retval = XperiosLanguage.GetLanguageString("WebSiteURL", "Web Site URL")
            End If
            Return retval
        End Get
    End Property
    ''' <summary>
    ''' Hidden in detail view when no website is stored. Otherwise the hook or the view mode decides
    ''' as usual.
    ''' </summary>
    Public ReadOnly Property VenueContactID_WebSiteURL_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueContactID_WebSiteURL")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.DetailView
                            Return If(VenueContactID_WebSiteURL = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' First landline number, held as text with declared maximum length 20, so formatting
    ''' characters are kept as stored.
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property VenueContactID_LandLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LandLine1 Value)"
            Else
                Return VenueContactID_ContactLK?.LandLine1
            End If
        End Get
    End Property
    Public ReadOnly Property VenueContactID_LandLine1_Label As String
        Get
            Dim retval As String = ""
            If Not UserGetLabelDsc("VenueContactID_LandLine1", retval) Then
                retval = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            End If
            Return retval
        End Get
    End Property
    ''' <summary>
    ''' Each numbered phone field is tested on its own. An empty first landline does not affect
    ''' whether the second one shows.
    ''' </summary>
    Public ReadOnly Property VenueContactID_LandLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueContactID_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.DetailView
                            Return If(VenueContactID_LandLine1 = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Second landline number, read from the lookup or a placeholder in design mode.
    ''' </summary>
    <VSEditor("tblContact", "LandLine2", MaxLength:=20)>
    Public ReadOnly Property VenueContactID_LandLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LandLine2 Value)"
            Else
                Return VenueContactID_ContactLK?.LandLine2
            End If
        End Get
    End Property
    Public ReadOnly Property VenueContactID_LandLine2_Label As String
        Get
            Dim retval As String = ""
            If Not UserGetLabelDsc("VenueContactID_LandLine2", retval) Then
                retval = XperiosLanguage.GetLanguageString("LandLine2", "Land Line 2")
            End If
            Return retval
        End Get
    End Property
    ''' <summary>
    ''' Same two-tier visibility as the first landline, keyed by its own field name.
    ''' </summary>
    Public ReadOnly Property VenueContactID_LandLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueContactID_LandLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.DetailView
                            Return If(VenueContactID_LandLine2 = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' First mobile number, text with declared maximum length 20.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property VenueContactID_Mobile1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Mobile1 Value)"
            Else
                Return VenueContactID_ContactLK?.Mobile1
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label for the first mobile number, falling back to the localized "Mobile 1" text.
    ''' </summary>
    Public ReadOnly Property VenueContactID_Mobile1_Label As String
        Get
            Dim retval As String = ""
            If Not UserGetLabelDsc("VenueContactID_Mobile1", retval) Then
                retval = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return retval
        End Get
    End Property
    ''' <summary>
    ''' Hidden in detail view only when the first mobile number is empty or the contact is missing.
    ''' </summary>
    Public ReadOnly Property VenueContactID_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueContactID_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.DetailView
                            Return If(VenueContactID_Mobile1 = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Second mobile number, passed through from the lookup.
    ''' </summary>
    <VSEditor("tblContact", "Mobile2", MaxLength:=20)>
    Public ReadOnly Property VenueContactID_Mobile2 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Mobile2 Value)"
            Else
                Return VenueContactID_ContactLK?.Mobile2
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label for the second mobile number, from the hook or else the localized "Mobile 2" text.
    ''' </summary>
    Public ReadOnly Property VenueContactID_Mobile2_Label As String
        Get
            Dim retval As String = ""
            If Not UserGetLabelDsc("VenueContactID_Mobile2", retval) Then
                retval = XperiosLanguage.GetLanguageString("Mobile2", "Mobile 2")
            End If
            Return retval
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the second mobile number follows the same hook-then-view-mode order.
    ''' </summary>
    Public ReadOnly Property VenueContactID_Mobile2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueContactID_Mobile2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.DetailView
                            Return If(VenueContactID_Mobile2 = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' First address line with declared maximum length 50. The address parts are exposed separately
    ''' and never joined here.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property VenueContactID_AddressLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine1 Value)"
            Else
                Return VenueContactID_ContactLK?.AddressLine1
            End If
        End Get
    End Property
    Public ReadOnly Property VenueContactID_AddressLine1_Label As String
        Get
            Dim retval As String = ""
            If Not UserGetLabelDsc("VenueContactID_AddressLine1", retval) Then
                retval = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            Return retval
        End Get
    End Property
    ''' <summary>
    ''' Because each address part hides on its own in detail view, a partial address shows only the
    ''' lines that hold text.
    ''' </summary>
    Public ReadOnly Property VenueContactID_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueContactID_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.DetailView
                            Return If(VenueContactID_AddressLine1 = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Second address line, read from the lookup or a placeholder in design mode.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property VenueContactID_AddressLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine2 Value)"
            Else
                Return VenueContactID_ContactLK?.AddressLine2
            End If
        End Get
    End Property
    Public ReadOnly Property VenueContactID_AddressLine2_Label As String
        Get
            Dim retval As String = ""
            If Not UserGetLabelDsc("VenueContactID_AddressLine2", retval) Then
                retval = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If
            Return retval
        End Get
    End Property
    ''' <summary>
    ''' Hidden in detail view when the second address line is empty. This is common, so the row
    ''' often disappears there.
    ''' </summary>
    Public ReadOnly Property VenueContactID_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueContactID_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.DetailView
                            Return If(VenueContactID_AddressLine2 = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Town value with declared maximum length 50.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property VenueContactID_Town As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Town Value)"
            Else
                Return VenueContactID_ContactLK?.Town
            End If
        End Get
    End Property
    ''' <summary>
    ''' Town label. The resource key and the fallback text are both "Town".
    ''' </summary>
    Public ReadOnly Property VenueContactID_Town_Label As String
        Get
            Dim retval As String = ""
            If Not UserGetLabelDsc("VenueContactID_Town", retval) Then
                retval = XperiosLanguage.GetLanguageString("Town", "Town")
            End If
            Return retval
        End Get
    End Property
    ''' <summary>
    ''' Same emptiness-based detail-view rule as the other address parts.
    ''' </summary>
    Public ReadOnly Property VenueContactID_Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueContactID_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.DetailView
                            Return If(VenueContactID_Town = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' County value, passed through from the lookup with declared maximum length 50.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property VenueContactID_County As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(County Value)"
            Else
                Return VenueContactID_ContactLK?.County
            End If
        End Get
    End Property
    ''' <summary>
    ''' County label, from the user hook or else the localized "County" string.
    ''' </summary>
    Public ReadOnly Property VenueContactID_County_Label As String
        Get
            Dim retval As String = ""
            If Not UserGetLabelDsc("VenueContactID_County", retval) Then
                retval = XperiosLanguage.GetLanguageString("County", "County")
            End If
            Return retval
        End Get
    End Property
    ''' <summary>
    ''' Hidden in detail view when no county is stored. An explicit hook result overrides this.
    ''' </summary>
    Public ReadOnly Property VenueContactID_County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueContactID_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.DetailView
                            Return If(VenueContactID_County = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Postal code with declared maximum length 10, returned as stored.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property VenueContactID_PostCode As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(PostCode Value)"
            Else
                Return VenueContactID_ContactLK?.PostCode
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label for the postal code, falling back to the localized "Post Code" text.
    ''' </summary>
    Public ReadOnly Property VenueContactID_PostCode_Label As String
        Get
            Dim retval As String = ""
            If Not UserGetLabelDsc("VenueContactID_PostCode", retval) Then
                retval = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If
            Return retval
        End Get
    End Property
    ''' <summary>
    ''' Postal code visibility follows the hook-then-DetailView rule used by every text field here.
    ''' </summary>
    Public ReadOnly Property VenueContactID_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueContactID_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.DetailView
                            Return If(VenueContactID_PostCode = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Country code with declared maximum length 3, returned as stored. It is not mapped to a
    ''' country name here.
    ''' </summary>
    <VSEditor("tblContact", "CountryCode", MaxLength:=3)>
    Public ReadOnly Property VenueContactID_CountryCode As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(CountryCode Value)"
            Else
                Return VenueContactID_ContactLK?.CountryCode
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label for the country code, from the hook or the localized "Country Code" text.
    ''' </summary>
    Public ReadOnly Property VenueContactID_CountryCode_Label As String
        Get
            Dim retval As String = ""
            If Not UserGetLabelDsc("VenueContactID_CountryCode", retval) Then
                retval = XperiosLanguage.GetLanguageString("CountryCode", "Country Code")
            End If
            Return retval
        End Get
    End Property
    ''' <summary>
    ''' Hidden in detail view when the country code is empty or the contact is missing.
    ''' </summary>
    Public ReadOnly Property VenueContactID_CountryCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueContactID_CountryCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.DetailView
                            Return If(VenueContactID_CountryCode = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Creation timestamp of the contact, exposed as a DateTime rather than a string.
    ''' </summary>
    <VSEditor("tblContact", "CreatedDate")>
    Public ReadOnly Property VenueContactID_CreatedDate As DateTime
        Get
            If Bootstrapper.IsDesignMode Then
                ' The string literal is converted to a DateTime by Visual Basic's implicit
                ' conversion, giving a fixed date for designers.
                Return "01-Jan-2000"
            Else
                ' DateTime.MinValue stands in for "no contact loaded", because the lookup read
                ' yields a nullable date that is Nothing in that case.
                Return If(VenueContactID_ContactLK?.CreatedDate, DateTime.MinValue)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Text form of the creation date. A user hook may supply the whole string; otherwise the
    ''' built-in pattern is applied.
    ''' </summary>
    Public ReadOnly Property VenueContactID_CreatedDate_Formatted As String
        Get
            Dim retval As String = ""
            ' When UserGetFormattedValue returns True, its text in retval is used as is, and the
            ' built-in pattern is skipped.
            If Not UserGetFormattedValue("VenueContactID_CreatedDate", retval) Then
                ' The pattern gives a two-digit day, an abbreviated month name taken from the
                ' current UI culture, and a two-digit year, joined by hyphens. Missing contacts
                ' format DateTime.MinValue the same way.
                retval = String.Format(Globalization.CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", VenueContactID_CreatedDate)
            End If
            Return retval
        End Get
    End Property
    ''' <summary>
    ''' Label for the creation date, falling back to the localized "Created Date" text.
    ''' </summary>
    Public ReadOnly Property VenueContactID_CreatedDate_Label As String
        Get
            Dim retval As String = ""
            If Not UserGetLabelDsc("VenueContactID_CreatedDate", retval) Then
                retval = XperiosLanguage.GetLanguageString("CreatedDate", "Created Date")
            End If
            Return retval
        End Get
    End Property
    ''' <summary>
    ''' Same two-tier rule, but the detail-view test compares against the MinValue sentinel instead
    ''' of an empty string.
    ''' </summary>
    Public ReadOnly Property VenueContactID_CreatedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueContactID_CreatedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.DetailView
                            ' A missing contact yields DateTime.MinValue from the value property,
                            ' so it is hidden in detail view. Any real stored date shows it.
                            Return If(VenueContactID_CreatedDate = DateTime.MinValue, False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
End Class
