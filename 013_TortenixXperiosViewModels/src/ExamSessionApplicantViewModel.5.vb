' Exposes the booking contact's details on the exam-session applicant view model as read-only
' bindable properties. Each tblContact column gets a value, a label and a visibility flag, and the
' dates and the category also get formatted text. Values are read through Booker_ContactLK with
' null-conditional access, so every value getter depends on that member being loaded and yields
' Nothing while it is not. Design mode short-circuits the value getters with fixed placeholders.
' Labels, formatted text and visibility each ask a user hook first (UserGetLabelDsc,
' UserGetFormattedValue, UserCodeCheckVisibility) and fall back to built-in strings, formats and
' ViewMode rules only when the hook gives no answer.
Imports Microsoft.VisualBasic
Imports System
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Model
Imports Tortenix.Xperios.Core.TortenixCoreEnums
Imports System.Text.Json
Imports Tortenix.Xperios.DataProxy
Imports System.ComponentModel
Imports Tortenix.Xperios.Models
Imports System.Threading

Partial Public Class ExamSessionApplicantViewModel


#Region " Property declarations "
    ''' <summary>
    ''' The VSEditor attribute ties this property to the Email column of tblContact with a maximum
    ''' length of 100; the property has no setter, so nothing in it enforces that length.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property Booker_Email() As String
        Get
            ' In design mode a fixed placeholder string is returned without touching
            ' Booker_ContactLK, so a designer surface shows text even though no contact is loaded.
            If IsDesignMode = True Then
                Return "(Email Value)"
            End If
            ' The ?. operator yields Nothing instead of throwing when Booker_ContactLK is Nothing,
            ' so anything reading this value must accept Nothing for an unloaded booker.
            Return Me.Booker_ContactLK?.Email
        End Get
    End Property

    Public ReadOnly Property Booker_Email_Label() As String
        Get
            ' ret starts as an empty string and is passed to UserGetLabelDsc; when that call
            ' returns True, whatever text it left in ret becomes the label, even if that text is
            ' still empty.
            Dim ret = ""
            If (Me.UserGetLabelDsc("Booker_Email", ret) = True) Then Return ret
            ' Without a user label the text comes from GetLanguageString, called with the column
            ' name and a plain English caption; every label in this region repeats the same
            ' two-step lookup.
            Return GetLanguageString("Email", "Email")
        End Get
    End Property

    Public ReadOnly Property Booker_Email_Visible As Boolean
        Get
            ' User code decides first: Hide and Show are final regardless of ViewMode or the
            ' field's value, and only Notspecified falls through to the built-in rule.
            Select Case Me.UserCodeCheckVisibility("Booker_Email")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' The built-in rule hides blank fields only in View mode; in any other
                    ' ViewMode the field stays visible even when it is blank.
                    If Me.ViewMode = Enums.ViewModeEnum.View Then
                        ' VB's = on strings treats Nothing as equal to an empty string, so this
                        ' hides the field both when the email is empty and when Booker_ContactLK
                        ' is Nothing.
                        If (Me.Booker_Email = "") Then Return False
                        Return True
                    End If
                    Return True
            End Select
            ' Reached only if UserCodeCheckVisibility returns a value outside the three cases
            ' above, and such a value is treated as hidden.
            Return False
        End Get
    End Property


    ''' <summary>
    ''' WorkEmail follows the same value, label and visibility pattern as Email, with the same
    ''' 100-character limit in its attribute.
    ''' </summary>
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property Booker_WorkEmail() As String
        Get
            If IsDesignMode = True Then
                ' Each placeholder is the column name in parentheses, such as "(WorkEmail Value)",
                ' so a designer shows which column a control is bound to.
                Return "(WorkEmail Value)"
            End If
            Return Me.Booker_ContactLK?.WorkEmail
        End Get
    End Property

    Public ReadOnly Property Booker_WorkEmail_Label() As String
        Get
            Dim ret = ""
            If (Me.UserGetLabelDsc("Booker_WorkEmail", ret) = True) Then Return ret
            ' The fallback caption differs from the key only by spacing: the key is "WorkEmail"
            ' and the English text is "Work Email".
            Return GetLanguageString("WorkEmail", "Work Email")
        End Get
    End Property

    Public ReadOnly Property Booker_WorkEmail_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_WorkEmail")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = Enums.ViewModeEnum.View Then
                        ' In View mode, a booker with no work email, or no booker at all, hides
                        ' this field through the same comparison that treats Nothing as equal to
                        ' an empty string.
                        If (Me.Booker_WorkEmail = "") Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' The attribute allows 256 characters for WebSiteURL, the longest limit in this region; the
    ''' value is returned as stored, with no URL validation.
    ''' </summary>
    <VSEditor("tblContact", "WebSiteURL", MaxLength:=256)>
    Public ReadOnly Property Booker_WebSiteURL() As String
        Get
            If IsDesignMode = True Then
                Return "(WebSiteURL Value)"
            End If
            Return Me.Booker_ContactLK?.WebSiteURL
        End Get
    End Property

    ''' <summary>
    ''' The user label hook is queried with the full property name "Booker_WebSiteURL", while the
    ''' language fallback uses only the bare column name "WebSiteURL".
    ''' </summary>
    Public ReadOnly Property Booker_WebSiteURL_Label() As String
        Get
            Dim ret = ""
            If (Me.UserGetLabelDsc("Booker_WebSiteURL", ret) = True) Then Return ret
            Return GetLanguageString("WebSiteURL", "Web Site URL")
        End Get
    End Property

    Public ReadOnly Property Booker_WebSiteURL_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_WebSiteURL")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = Enums.ViewModeEnum.View Then
                        If (Me.Booker_WebSiteURL = "") Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' LandLine1, LandLine2, Mobile1 and Mobile2 share a 20-character limit and identical label and
    ''' visibility logic; only the key strings change.
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property Booker_LandLine1() As String
        Get
            If IsDesignMode = True Then
                Return "(LandLine1 Value)"
            End If
            Return Me.Booker_ContactLK?.LandLine1
        End Get
    End Property

    Public ReadOnly Property Booker_LandLine1_Label() As String
        Get
            Dim ret = ""
            If (Me.UserGetLabelDsc("Booker_LandLine1", ret) = True) Then Return ret
            Return GetLanguageString("LandLine1", "Land Line 1")
        End Get
    End Property

    ''' <summary>
    ''' Example for LandLine1 in View mode with Notspecified: a stored "" or a missing booker hides
    ''' it, but a single space shows it, because only equality with an empty string is tested.
    ''' </summary>
    Public ReadOnly Property Booker_LandLine1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_LandLine1")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = Enums.ViewModeEnum.View Then
                        If (Me.Booker_LandLine1 = "") Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblContact", "LandLine2", MaxLength:=20)>
    Public ReadOnly Property Booker_LandLine2() As String
        Get
            If IsDesignMode = True Then
                Return "(LandLine2 Value)"
            End If
            Return Me.Booker_ContactLK?.LandLine2
        End Get
    End Property

    Public ReadOnly Property Booker_LandLine2_Label() As String
        Get
            Dim ret = ""
            If (Me.UserGetLabelDsc("Booker_LandLine2", ret) = True) Then Return ret
            Return GetLanguageString("LandLine2", "Land Line 2")
        End Get
    End Property

    Public ReadOnly Property Booker_LandLine2_Visible As Boolean
        Get
            ' User visibility code identifies the field only by this literal key, so renaming the
            ' property without changing the string would leave user rules matching the old name.
            Select Case Me.UserCodeCheckVisibility("Booker_LandLine2")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = Enums.ViewModeEnum.View Then
                        If (Me.Booker_LandLine2 = "") Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property Booker_Mobile1() As String
        Get
            If IsDesignMode = True Then
                Return "(Mobile1 Value)"
            End If
            Return Me.Booker_ContactLK?.Mobile1
        End Get
    End Property

    Public ReadOnly Property Booker_Mobile1_Label() As String
        Get
            Dim ret = ""
            If (Me.UserGetLabelDsc("Booker_Mobile1", ret) = True) Then Return ret
            Return GetLanguageString("Mobile1", "Mobile 1")
        End Get
    End Property

    Public ReadOnly Property Booker_Mobile1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_Mobile1")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = Enums.ViewModeEnum.View Then
                        If (Me.Booker_Mobile1 = "") Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblContact", "Mobile2", MaxLength:=20)>
    Public ReadOnly Property Booker_Mobile2() As String
        Get
            If IsDesignMode = True Then
                Return "(Mobile2 Value)"
            End If
            Return Me.Booker_ContactLK?.Mobile2
        End Get
    End Property

    Public ReadOnly Property Booker_Mobile2_Label() As String
        Get
            Dim ret = ""
            If (Me.UserGetLabelDsc("Booker_Mobile2", ret) = True) Then Return ret
            Return GetLanguageString("Mobile2", "Mobile 2")
        End Get
    End Property

    Public ReadOnly Property Booker_Mobile2_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_Mobile2")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = Enums.ViewModeEnum.View Then
                        If (Me.Booker_Mobile2 = "") Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' The address lines, Town and County each allow 50 characters, PostCode allows 10 and
    ''' CountryCode allows 3, all declared only through the attribute.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property Booker_AddressLine1() As String
        Get
            If IsDesignMode = True Then
                Return "(AddressLine1 Value)"
            End If
            Return Me.Booker_ContactLK?.AddressLine1
        End Get
    End Property

    Public ReadOnly Property Booker_AddressLine1_Label() As String
        Get
            Dim ret = ""
            If (Me.UserGetLabelDsc("Booker_AddressLine1", ret) = True) Then Return ret
            Return GetLanguageString("AddressLine1", "Address Line 1")
        End Get
    End Property

    Public ReadOnly Property Booker_AddressLine1_Visible As Boolean
        Get
            ' For any ViewMode other than View, AddressLine1 stays visible even when it is empty,
            ' since the emptiness test runs only in View mode.
            Select Case Me.UserCodeCheckVisibility("Booker_AddressLine1")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = Enums.ViewModeEnum.View Then
                        If (Me.Booker_AddressLine1 = "") Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property Booker_AddressLine2() As String
        Get
            If IsDesignMode = True Then
                Return "(AddressLine2 Value)"
            End If
            Return Me.Booker_ContactLK?.AddressLine2
        End Get
    End Property

    Public ReadOnly Property Booker_AddressLine2_Label() As String
        Get
            Dim ret = ""
            If (Me.UserGetLabelDsc("Booker_AddressLine2", ret) = True) Then Return ret
            Return GetLanguageString("AddressLine2", "Address Line 2")
        End Get
    End Property

    Public ReadOnly Property Booker_AddressLine2_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_AddressLine2")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = Enums.ViewModeEnum.View Then
                        If (Me.Booker_AddressLine2 = "") Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property Booker_Town() As String
        Get
            If IsDesignMode = True Then
                Return "(Town Value)"
            End If
            Return Me.Booker_ContactLK?.Town
        End Get
    End Property

    Public ReadOnly Property Booker_Town_Label() As String
        Get
            Dim ret = ""
            If (Me.UserGetLabelDsc("Booker_Town", ret) = True) Then Return ret
            Return GetLanguageString("Town", "Town")
        End Get
    End Property

    Public ReadOnly Property Booker_Town_Visible As Boolean
        Get
            ' Town uses the same three-way decision: Hide gives False, Show gives True, and
            ' Notspecified applies the View-mode emptiness test.
            Select Case Me.UserCodeCheckVisibility("Booker_Town")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = Enums.ViewModeEnum.View Then
                        If (Me.Booker_Town = "") Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property Booker_County() As String
        Get
            If IsDesignMode = True Then
                Return "(County Value)"
            End If
            Return Me.Booker_ContactLK?.County
        End Get
    End Property

    Public ReadOnly Property Booker_County_Label() As String
        Get
            Dim ret = ""
            If (Me.UserGetLabelDsc("Booker_County", ret) = True) Then Return ret
            Return GetLanguageString("County", "County")
        End Get
    End Property

    Public ReadOnly Property Booker_County_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_County")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = Enums.ViewModeEnum.View Then
                        If (Me.Booker_County = "") Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property Booker_PostCode() As String
        Get
            If IsDesignMode = True Then
                Return "(PostCode Value)"
            End If
            Return Me.Booker_ContactLK?.PostCode
        End Get
    End Property

    Public ReadOnly Property Booker_PostCode_Label() As String
        Get
            Dim ret = ""
            If (Me.UserGetLabelDsc("Booker_PostCode", ret) = True) Then Return ret
            Return GetLanguageString("PostCode", "Post Code")
        End Get
    End Property

    Public ReadOnly Property Booker_PostCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_PostCode")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = Enums.ViewModeEnum.View Then
                        ' In View mode a post code is hidden only when it is empty; its length and
                        ' format are not examined.
                        If (Me.Booker_PostCode = "") Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' CountryCode is returned as the raw stored code with a 3-character limit; no lookup to a
    ''' country name happens here.
    ''' </summary>
    <VSEditor("tblContact", "CountryCode", MaxLength:=3)>
    Public ReadOnly Property Booker_CountryCode() As String
        Get
            If IsDesignMode = True Then
                Return "(CountryCode Value)"
            End If
            Return Me.Booker_ContactLK?.CountryCode
        End Get
    End Property

    Public ReadOnly Property Booker_CountryCode_Label() As String
        Get
            Dim ret = ""
            If (Me.UserGetLabelDsc("Booker_CountryCode", ret) = True) Then Return ret
            Return GetLanguageString("CountryCode", "Country Code")
        End Get
    End Property

    Public ReadOnly Property Booker_CountryCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_CountryCode")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = Enums.ViewModeEnum.View Then
                        If (Me.Booker_CountryCode = "") Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Unlike the string columns, CreatedDate is a non-nullable DateTime, so "no value" can only
    ''' appear as the default DateTime, which is what its visibility rule tests for.
    ''' </summary>
    <VSEditor("tblContact", "CreatedDate")>
    Public ReadOnly Property Booker_CreatedDate() As DateTime
        Get
            ' Design mode returns a fixed placeholder date parsed by CDate instead of reading the
            ' contact.
            If IsDesignMode Then Return CDate("01-Jan-2000")
            ' The ?. result is a nullable date, and it is narrowed to DateTime on return.
            Return Me.Booker_ContactLK?.CreatedDate
        End Get
    End Property

    ''' <summary>
    ''' Formatted text has its own user hook: UserGetFormattedValue may supply the whole string, and
    ''' the built-in format is applied only when that call returns False.
    ''' </summary>
    Public ReadOnly Property Booker_CreatedDate_Formatted As String
        Get
            Dim ret = ""
            If (Me.UserGetFormattedValue("Booker_CreatedDate", ret) = True) Then Return ret
            ' The fallback uses the dd-MMM-yy pattern with CurrentUICulture: day 5 becomes "05",
            ' the month becomes the UI culture's abbreviated month name, and the year keeps only
            ' its last two digits.
            Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Booker_CreatedDate)
        End Get
    End Property

    Public ReadOnly Property Booker_CreatedDate_Label() As String
        Get
            Dim ret = ""
            If (Me.UserGetLabelDsc("Booker_CreatedDate", ret) = True) Then Return ret
            Return GetLanguageString("CreatedDate", "Created Date")
        End Get
    End Property

    Public ReadOnly Property Booker_CreatedDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_CreatedDate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = Enums.ViewModeEnum.View Then
                        ' Comparing a DateTime with Nothing compares it against DateTime.MinValue,
                        ' so in View mode only that exact value hides the created date.
                        If (Me.Booker_CreatedDate = Nothing) Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' ActiveToDate is a nullable DateTime, so a contact with no end date and an unloaded contact
    ''' both yield a value without HasValue.
    ''' </summary>
    <VSEditor("tblContact", "ActiveToDate")>
    Public ReadOnly Property Booker_ActiveToDate() As DateTime?
        Get
            If IsDesignMode Then Return CDate("01-Jan-2000")
            Return Me.Booker_ContactLK?.ActiveToDate
        End Get
    End Property

    Public ReadOnly Property Booker_ActiveToDate_Formatted As String
        Get
            Dim ret = ""
            If (Me.UserGetFormattedValue("Booker_ActiveToDate", ret) = True) Then Return ret
            ' Formatting runs only when HasValue is True; otherwise ret is returned as
            ' UserGetFormattedValue left it, starting from an empty string, so a missing date does
            ' not render a formatted default.
            If Me.Booker_ActiveToDate.HasValue Then Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Booker_ActiveToDate)
            Return ret
        End Get
    End Property

    Public ReadOnly Property Booker_ActiveToDate_Label() As String
        Get
            Dim ret = ""
            If (Me.UserGetLabelDsc("Booker_ActiveToDate", ret) = True) Then Return ret
            Return GetLanguageString("ActiveToDate", "Active To Date")
        End Get
    End Property

    Public ReadOnly Property Booker_ActiveToDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_ActiveToDate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = Enums.ViewModeEnum.View Then
                        ' Is Nothing on a DateTime? is True when it has no value, so in View mode
                        ' a missing end date hides the field, whereas CreatedDate can hide only on
                        ' DateTime.MinValue.
                        If (Me.Booker_ActiveToDate Is Nothing) Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' ContactCategory is an Integer code; its text comes from Booker_ContactCategory_Formatted,
    ''' and several of the named codes also have their own visibility properties below.
    ''' </summary>
    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property Booker_ContactCategory() As Integer
        Get
            ' Design mode returns 0, which the formatted property maps to "None" and the View-mode
            ' visibility rule treats as empty.
            If IsDesignMode Then Return CInt(0)
            Return Me.Booker_ContactLK?.ContactCategory
        End Get
    End Property

    Public ReadOnly Property Booker_ContactCategory_Formatted() As String
        Get
            Dim ret = ""
            If (Me.UserGetFormattedValue("Booker_ContactCategory", ret) = True) Then Return ret
            ' Codes are matched exactly, and each named code is 0 or a single power of two from 1
            ' to 32768; they are listed in text order (1, 1024, 128, ...), which does not affect
            ' matching.
            Select Case Me.Booker_ContactCategory
                Case CInt(0)
                    ret = "None"
                Case CInt(1)
                    ret = "User"
                Case CInt(1024)
                    ret = "XperiosTeacher"
                Case CInt(128)
                    ret = "Prospect"
                Case CInt(16)
                    ret = "Centre"
                Case CInt(16384)
                    ret = "Repairer"
                Case CInt(2)
                    ret = "Debtor"
                Case CInt(256)
                    ret = "ParentGuardian"
                Case CInt(32)
                    ret = "Teacher"
                Case CInt(32768)
                    ret = "XperiosCustomer"
                Case CInt(4)
                    ret = "Crediror"
                Case CInt(512)
                    ret = "Pupil"
                Case CInt(64)
                    ret = "Booker"
                Case CInt(8)
                    ret = "School"
                Case CInt(8192)
                    ret = "XperiosUser"
                ' Any other value gives an empty string: 2048 and 4096 have no case, and a sum of
                ' codes such as 65 (1 + 64) matches no single case, so a combined category shows
                ' as blank.
                Case Else
                    ret = ""
            End Select
            Return ret
        End Get
    End Property

    Public ReadOnly Property Booker_ContactCategory_Label() As String
        Get
            Dim ret = ""
            If (Me.UserGetLabelDsc("Booker_ContactCategory", ret) = True) Then Return ret
            Return GetLanguageString("ContactCategory", "Contact Category")
        End Get
    End Property

    Public ReadOnly Property Booker_ContactCategory_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_ContactCategory")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = Enums.ViewModeEnum.View Then
                        ' In View mode the category is hidden when it equals 0, the same value
                        ' that formats as "None", so a None category shows there only if user code
                        ' returns Show.
                        If (Me.Booker_ContactCategory = CInt(0)) Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' The per-code visibility flags consult only user code: with Notspecified they return True
    ''' whatever the ViewMode and the booker's actual category, so hiding an option has to come from
    ''' UserCodeCheckVisibility.
    ''' </summary>
    Public ReadOnly Property Booker_ContactCategory_None_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_ContactCategory_None")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            ' Any value other than the three handled cases hides the option.
            Return False
        End Get
    End Property


    ''' <summary>
    ''' The key names the option by its category text after "Booker_ContactCategory_", matching the
    ''' text the formatted property gives for code 1.
    ''' </summary>
    Public ReadOnly Property Booker_ContactCategory_User_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_ContactCategory_User")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Same user-setting-only rule. The "XperiosTeacher" text is produced for 1024.
    ''' </summary>
    Public ReadOnly Property Booker_ContactCategory_XperiosTeacher_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_ContactCategory_XperiosTeacher")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Prospect is the text the formatted property gives for code 128; this flag itself never reads
    ''' the code.
    ''' </summary>
    Public ReadOnly Property Booker_ContactCategory_Prospect_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_ContactCategory_Prospect")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Centre is the text for code 16; the flag depends only on the user visibility answer for
    ''' "Booker_ContactCategory_Centre".
    ''' </summary>
    Public ReadOnly Property Booker_ContactCategory_Centre_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_ContactCategory_Centre")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Repairer is the text for code 16384; with no user rule the option stays visible even when
    ''' the booker's category is something else.
    ''' </summary>
    Public ReadOnly Property Booker_ContactCategory_Repairer_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_ContactCategory_Repairer")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Debtor is the text for code 2; its visibility follows the same user-code-only rule as the
    ''' other option flags.
    ''' </summary>
    Public ReadOnly Property Booker_ContactCategory_Debtor_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_ContactCategory_Debtor")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' ParentGuardian is the text for code 256; a Hide from user code is the only way this flag
    ''' becomes False apart from an unhandled enum value.
    ''' </summary>
    Public ReadOnly Property Booker_ContactCategory_ParentGuardian_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_ContactCategory_ParentGuardian")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Teacher is the text for code 32, which is distinct from XperiosTeacher at 1024; each has its
    ''' own key and its own flag.
    ''' </summary>
    Public ReadOnly Property Booker_ContactCategory_Teacher_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_ContactCategory_Teacher")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' XperiosCustomer is the text for code 32768, the highest named code; like the other option
    ''' flags it ignores ViewMode and the stored category.
    ''' </summary>
    Public ReadOnly Property Booker_ContactCategory_XperiosCustomer_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_ContactCategory_XperiosCustomer")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

End Class
