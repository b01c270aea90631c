' Exposes read-only fields of a related contact record for binding in the SLA request-change view.
' Each value getter returns a fixed placeholder when Bootstrapper.IsDesignMode is set, and
' otherwise reads the member of ContactID_ContactLK with the same name through a null-conditional
' access. Most values also have a _Label property and a _Visible property. The label prefers text
' from UserGetLabelDsc and falls back to XperiosLanguage; the visibility property asks
' UserCodeCheckVisibility first and applies its own rule only when the answer is Notspecified.
' Dates, the category code and longitude also get a _Formatted property that tries
' UserGetFormattedValue before building the text itself, and the visibility rules read the value
' getters, so ViewMode and the lookup record together decide what shows in display mode.
Option Strict Off
Option Explicit On

Imports Tortenix.Xperios.Core

Partial Public Class SLARequestChangeViewModel

    ''' <summary>
    ''' Caption for the second mobile number. The user-level label lookup runs first and the
    ''' language lookup is only a fallback, so a caption set through UserGetLabelDsc wins over the
    ''' built-in text.
    ''' </summary>
    Public ReadOnly Property ContactID_Mobile2_Label As String
        Get
            ' Starts empty so the variable is initialised before it is handed to UserGetLabelDsc.
            Dim l As String = ""
            ' A False result means no caption was supplied for this key, so l is replaced by the
            ' language lookup. On True, whatever l holds afterwards is returned unchanged,
            ' including an empty string.
            If Me.UserGetLabelDsc("ContactID_Mobile2", l) = False Then
                ' The first argument is the language key and the second is readable display text;
                ' the key here is the bare field name, not the ContactID_ prefixed key used for
                ' the user lookup.
                l = XperiosLanguage.GetLanguageString("Mobile2", "Mobile 2")
            End If
            Return l
        End Get
    End Property

    ''' <summary>
    ''' Decides whether the second mobile number is shown. An explicit Hide or Show from user code
    ''' wins outright. Only Notspecified falls through to the data-driven rule below.
    ''' </summary>
    Public ReadOnly Property ContactID_Mobile2_Visible As Boolean
        Get
            ' The key passed here is the full property name, so a user-code rule must be
            ' registered under that key to take effect.
            Select Case Me.UserCodeCheckVisibility("ContactID_Mobile2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' With no explicit instruction, an empty field is hidden in display mode, while
                ' every other view mode shows it so the user still has somewhere to enter it.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Display Then
                        ' VB string equality treats Nothing and "" as equal, so both a blank
                        ' number and a missing value hide the field in display mode.
                        If ContactID_Mobile2 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Any enum value other than the three handled above hides the field rather than
                ' showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Marks the property with table tblContact, column AddressLine1 and a maximum length of 50;
    ''' the getter itself does not check or trim to that length.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property ContactID_AddressLine1 As String
        Get
            ' In the designer there is no loaded record, so a readable placeholder is returned to
            ' make the bound control visible at design time.
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine1 Value)"
            Else
                ' The null-conditional access yields Nothing instead of throwing when no contact
                ' has been looked up, and the visibility rule below then treats that Nothing as
                ' empty.
                Return ContactID_ContactLK?.AddressLine1
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same two-stage lookup as the other captions: the user-supplied text first, then the language
    ''' string keyed by the column name.
    ''' </summary>
    Public ReadOnly Property ContactID_AddressLine1_Label As String
        Get
            Dim l As String = ""
            If Me.UserGetLabelDsc("ContactID_AddressLine1", l) = False Then
                l = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            Return l
        End Get
    End Property

    ''' <summary>
    ''' Follows the shared visibility rule: user code decides first; otherwise, in display mode, the
    ''' line is hidden when ContactID_AddressLine1 is Nothing or empty.
    ''' </summary>
    Public ReadOnly Property ContactID_AddressLine1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Display Then
                        ' Reading the value property here means the design-mode placeholder counts
                        ' as non-empty, so the field stays visible in the designer in display
                        ' mode.
                        If ContactID_AddressLine1 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Second address line, tagged with tblContact and a maximum length of 50 in the same way as
    ''' the first line.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property ContactID_AddressLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine2 Value)"
            Else
                ' Returns Nothing when ContactID_ContactLK is Nothing.
                Return ContactID_ContactLK?.AddressLine2
            End If
        End Get
    End Property

    ''' <summary>
    ''' The fallback caption comes from the AddressLine2 language key.
    ''' </summary>
    Public ReadOnly Property ContactID_AddressLine2_Label As String
        Get
            Dim l As String = ""
            If Me.UserGetLabelDsc("ContactID_AddressLine2", l) = False Then
                l = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If
            Return l
        End Get
    End Property

    ''' <summary>
    ''' Identical in shape to the first address line; the two lines are judged separately, so one
    ''' can be hidden while the other shows.
    ''' </summary>
    Public ReadOnly Property ContactID_AddressLine2_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Display Then
                        ' An empty second address line is common, so in display mode this check is
                        ' what removes the blank row.
                        If ContactID_AddressLine2 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Town, tagged with a maximum length of 50.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property ContactID_Town As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Town Value)"
            Else
                ' Goes through the same lookup object as the other address parts, so all of them
                ' change together when ContactID_ContactLK changes.
                Return ContactID_ContactLK?.Town
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_Town_Label As String
        Get
            Dim l As String = ""
            If Me.UserGetLabelDsc("ContactID_Town", l) = False Then
                ' The language key and the display text are both Town here.
                l = XperiosLanguage.GetLanguageString("Town", "Town")
            End If
            Return l
        End Get
    End Property

    ''' <summary>
    ''' Display mode hides an empty town; other view modes always show it unless user code says
    ''' Hide.
    ''' </summary>
    Public ReadOnly Property ContactID_Town_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Display Then
                        If ContactID_Town = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' County, tagged with a maximum length of 50.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property ContactID_County As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(County Value)"
            Else
                ' Nothing when there is no contact record.
                Return ContactID_ContactLK?.County
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_County_Label As String
        Get
            Dim l As String = ""
            If Me.UserGetLabelDsc("ContactID_County", l) = False Then
                ' Falls back to the County language key when no user caption exists.
                l = XperiosLanguage.GetLanguageString("County", "County")
            End If
            Return l
        End Get
    End Property

    ''' <summary>
    ''' Same rule as Town: user code first, then empty-in-display-mode hides it.
    ''' </summary>
    Public ReadOnly Property ContactID_County_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Display Then
                        If ContactID_County = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Post code, tagged with a shorter maximum length of 10, the only address part here below 50.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property ContactID_PostCode As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(PostCode Value)"
            Else
                ' Read straight from the lookup record; no formatting or case change is applied.
                Return ContactID_ContactLK?.PostCode
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_PostCode_Label As String
        Get
            Dim l As String = ""
            If Me.UserGetLabelDsc("ContactID_PostCode", l) = False Then
                ' Fallback caption comes from the PostCode language key.
                l = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If
            Return l
        End Get
    End Property

    Public ReadOnly Property ContactID_PostCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Display Then
                        ' A post code of Nothing or "" hides the field in display mode.
                        If ContactID_PostCode = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Country code, tagged with a maximum length of 3, the shortest string column in this file.
    ''' </summary>
    <VSEditor("tblContact", "CountryCode", MaxLength:=3)>
    Public ReadOnly Property ContactID_CountryCode As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(CountryCode Value)"
            Else
                ' Returned as stored; no mapping from code to country name happens in this getter.
                Return ContactID_ContactLK?.CountryCode
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_CountryCode_Label As String
        Get
            Dim l As String = ""
            If Me.UserGetLabelDsc("ContactID_CountryCode", l) = False Then
                ' Fallback caption comes from the CountryCode language key.
                l = XperiosLanguage.GetLanguageString("CountryCode", "Country Code")
            End If
            Return l
        End Get
    End Property

    Public ReadOnly Property ContactID_CountryCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_CountryCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Display Then
                        ' An absent country code hides the field in display mode, like the other
                        ' address parts.
                        If ContactID_CountryCode = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Creation date, declared as a non-nullable Date even though the lookup record is reached
    ''' through a null-conditional access.
    ''' </summary>
    <VSEditor("tblContact", "CreatedDate")>
    Public ReadOnly Property ContactID_CreatedDate As Date
        Get
            If Bootstrapper.IsDesignMode Then
                ' CDate parses the placeholder text using the current culture's date rules, which
                ' gives the designer a fixed sample date.
                Return CDate("01-Jan-2000")
            Else
                ' The null-conditional result is nullable; Option Strict Off lets it be returned
                ' as a plain Date without an explicit conversion.
                Return ContactID_ContactLK?.CreatedDate
            End If
        End Get
    End Property

    ''' <summary>
    ''' Display text for the creation date. User code can supply its own text through
    ''' UserGetFormattedValue; otherwise a fixed pattern is applied.
    ''' </summary>
    Public ReadOnly Property ContactID_CreatedDate_Formatted As String
        Get
            Dim f As String = ""
            If Me.UserGetFormattedValue("ContactID_CreatedDate", f) = False Then
                ' The pattern gives a two-digit day, the abbreviated month name and a two-digit
                ' year, with the month name taken from the current UI culture rather than the
                ' formatting culture.
                f = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ContactID_CreatedDate)
            End If
            Return f
        End Get
    End Property

    Public ReadOnly Property ContactID_CreatedDate_Label As String
        Get
            Dim l As String = ""
            If Me.UserGetLabelDsc("ContactID_CreatedDate", l) = False Then
                l = XperiosLanguage.GetLanguageString("CreatedDate", "Created Date")
            End If
            Return l
        End Get
    End Property

    Public ReadOnly Property ContactID_CreatedDate_Visible As Boolean
        Get
            ' Visibility for a non-nullable date uses the Date default rather than a null check.
            Select Case Me.UserCodeCheckVisibility("ContactID_CreatedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Display Then
                        ' Comparing a Date with Nothing compares it with the default Date value,
                        ' so only that exact default counts as empty and is hidden in display
                        ' mode.
                        If ContactID_CreatedDate = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' End of the contact's active period, declared as Date? so an absent value can be told apart
    ''' from a real date.
    ''' </summary>
    <VSEditor("tblContact", "ActiveToDate")>
    Public ReadOnly Property ContactID_ActiveToDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' The Date from CDate is widened to Date?, so in design mode HasValue is True and
                ' the dependent properties behave as if a date were set.
                Return CDate("01-Jan-2000")
            Else
                ' Nothing when either the lookup record or its ActiveToDate is absent, since both
                ' end up as a Date? with no value.
                Return ContactID_ContactLK?.ActiveToDate
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formats the optional end date. An absent date gives an empty string rather than a formatted
    ''' default date.
    ''' </summary>
    Public ReadOnly Property ContactID_ActiveToDate_Formatted As String
        Get
            Dim f As String = ""
            If Me.UserGetFormattedValue("ContactID_ActiveToDate", f) = False Then
                ' This guard is what keeps an absent date as "": without it the nullable would be
                ' formatted, giving different text from the CreatedDate branch.
                If ContactID_ActiveToDate.HasValue Then
                    ' Same two-digit day, abbreviated month and two-digit year pattern as the
                    ' creation date, using the UI culture.
                    f = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ContactID_ActiveToDate)
                End If
            End If
            Return f
        End Get
    End Property

    Public ReadOnly Property ContactID_ActiveToDate_Label As String
        Get
            Dim l As String = ""
            If Me.UserGetLabelDsc("ContactID_ActiveToDate", l) = False Then
                ' Fallback caption comes from the ActiveToDate language key.
                l = XperiosLanguage.GetLanguageString("ActiveToDate", "Active To Date")
            End If
            Return l
        End Get
    End Property

    Public ReadOnly Property ContactID_ActiveToDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ActiveToDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Display Then
                        ' Uses HasValue instead of an equality test, because the property is
                        ' nullable; any real date, even the default one, keeps the field visible.
                        If ContactID_ActiveToDate.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Contact category as an integer code; the _Formatted property below maps single known codes
    ''' to names.
    ''' </summary>
    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property ContactID_ContactCategory As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                ' 0 is the code that the formatter turns into "None" and that the visibility rule
                ' treats as empty.
                Return 0
            Else
                ' The nullable Integer from the lookup is narrowed to Integer through Option
                ' Strict Off.
                Return ContactID_ContactLK?.ContactCategory
            End If
        End Get
    End Property

    ''' <summary>
    ''' Turns the category code into a display name unless user code supplies text first.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_Formatted As String
        Get
            Dim f As String = ""
            If Me.UserGetFormattedValue("ContactID_ContactCategory", f) = False Then
                ' Select Case matches whole values only, so the order of the cases below does not
                ' matter. For example, 8 gives "School", but 3 matches no case and falls through
                ' to an empty string.
                Select Case ContactID_ContactCategory
                    Case 0
                        f = "None"
                    Case 1
                        f = "User"
                    Case 1024
                        f = "XperiosTeacher"
                    Case 128
                        f = "Prospect"
                    Case 16
                        f = "Centre"
                    Case 16384
                        f = "Repairer"
                    Case 2
                        f = "Debtor"
                    Case 256
                        f = "ParentGuardian"
                    Case 32
                        f = "Teacher"
                    Case 32768
                        f = "XperiosCustomer"
                    Case 4
                        f = "Crediror"
                    Case 512
                        f = "Pupil"
                    Case 64
                        f = "Booker"
                    Case 8
                        f = "School"
                    Case 8192
                        f = "XperiosUser"
                    ' Any code not listed, including every sum of two or more listed codes, yields
                    ' "" rather than a number.
                    Case Else
                        f = ""
                End Select
            End If
            Return f
        End Get
    End Property

    Public ReadOnly Property ContactID_ContactCategory_Label As String
        Get
            Dim l As String = ""
            ' Fallback caption comes from the ContactCategory language key.
            If Me.UserGetLabelDsc("ContactID_ContactCategory", l) = False Then
                l = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If
            Return l
        End Get
    End Property

    Public ReadOnly Property ContactID_ContactCategory_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Display Then
                        ' Category 0 is treated as empty and hidden in display mode; any other
                        ' code, listed or not, keeps the field visible.
                        If ContactID_ContactCategory = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the single category option for None. Unlike the value fields, there is no
    ''' data-driven fallback: Notspecified shows it in every view mode.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_None_Visible As Boolean
        Get
            ' Each option has its own key made of the field name plus the option name, so user
            ' code can hide options one at a time.
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory_None")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The option stays visible whatever ViewMode or the current category is,
                    ' unless user code says Hide.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Option User: shown unless user code returns Hide or an unhandled enum value.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_User_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory_User")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Option XperiosTeacher follows the same show-by-default rule as the other options.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_XperiosTeacher_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory_XperiosTeacher")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Option Prospect: visibility depends only on the user-code answer for its own key.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_Prospect_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory_Prospect")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Option Centre, shown by default.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_Centre_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory_Centre")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Option Repairer, shown by default.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_Repairer_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory_Repairer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Option Debtor, shown by default.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_Debtor_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory_Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Option ParentGuardian, shown by default.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_ParentGuardian_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory_ParentGuardian")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Option Teacher, shown by default.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_Teacher_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory_Teacher")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Option XperiosCustomer, shown by default.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_XperiosCustomer_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory_XperiosCustomer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The visibility key is built from the option name written here, so user code must use this
    ''' exact spelling to hide the option.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_Creditor_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory_Creditor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Option Pupil, shown by default.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_Pupil_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory_Pupil")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Option Booker, shown by default.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_Booker_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory_Booker")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Option School, shown by default.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_School_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory_School")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Option XperiosUser, the last of the category options, with the same rule as the rest.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_XperiosUser_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory_XperiosUser")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Free-text notes, tagged with a maximum length of 10000, far larger than the other string
    ''' columns.
    ''' </summary>
    <VSEditor("tblContact", "Notes", MaxLength:=10000)>
    Public ReadOnly Property ContactID_Notes As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Notes Value)"
            Else
                ' Returned unchanged, so line breaks or long text reach the bound control as
                ' stored.
                Return ContactID_ContactLK?.Notes
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_Notes_Label As String
        Get
            Dim l As String = ""
            If Me.UserGetLabelDsc("ContactID_Notes", l) = False Then
                ' The language key and the display text are both Notes.
                l = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If
            Return l
        End Get
    End Property

    Public ReadOnly Property ContactID_Notes_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Display Then
                        ' Empty or missing notes are hidden in display mode, so a read-only view
                        ' shows no empty notes box.
                        If ContactID_Notes = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Contact identifier in the Zendevio service, held as Guid? so an unlinked contact has no
    ''' value.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property ContactID_ZendevioContactID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Guid.Parse gives a fixed Guid for the designer, so HasValue is True at design
                ' time.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Nothing when there is no lookup record or the identifier is unset.
                Return ContactID_ContactLK?.ZendevioContactID
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_ZendevioContactID_Label As String
        Get
            Dim l As String = ""
            If Me.UserGetLabelDsc("ContactID_ZendevioContactID", l) = False Then
                ' Fallback caption comes from the ZendevioContactID language key.
                l = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return l
        End Get
    End Property

    Public ReadOnly Property ContactID_ZendevioContactID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Display Then
                        ' Only the presence of a value is tested, so any Guid, whatever its
                        ' content, keeps the field visible in display mode.
                        If ContactID_ZendevioContactID.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Business type held as a Guid?; this partial class exposes the raw identifier and no name for
    ''' it.
    ''' </summary>
    <VSEditor("tblContact", "BusinessType")>
    Public ReadOnly Property ContactID_BusinessType As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Same fixed design-time Guid as the Zendevio identifier, so HasValue is True in
                ' the designer.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return ContactID_ContactLK?.BusinessType
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_BusinessType_Label As String
        Get
            Dim l As String = ""
            If Me.UserGetLabelDsc("ContactID_BusinessType", l) = False Then
                ' Fallback caption comes from the BusinessType language key.
                l = XperiosLanguage.GetLanguageString("BusinessType", "Business Type")
            End If
            Return l
        End Get
    End Property

    Public ReadOnly Property ContactID_BusinessType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_BusinessType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Display Then
                        ' In display mode the field shows whenever a business type identifier is
                        ' present and hides when it is absent.
                        If ContactID_BusinessType.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Longitude as a Single, narrowed from the lookup's nullable value through Option Strict Off.
    ''' </summary>
    <VSEditor("tblContact", "Longitude")>
    Public ReadOnly Property ContactID_Longitude As Single
        Get
            If Bootstrapper.IsDesignMode Then
                ' A non-zero placeholder, so the display-mode rule below keeps the field visible
                ' in the designer.
                Return 1
            Else
                Return ContactID_ContactLK?.Longitude
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_Longitude_Formatted As String
        Get
            Dim f As String = ""
            If Me.UserGetFormattedValue("ContactID_Longitude", f) = False Then
                ' String.Format without a provider uses the current culture, not the UI culture
                ' used for the dates, so the decimal separator follows the current culture.
                f = String.Format("{0}", ContactID_Longitude)
            End If
            Return f
        End Get
    End Property

    Public ReadOnly Property ContactID_Longitude_Label As String
        Get
            Dim l As String = ""
            If Me.UserGetLabelDsc("ContactID_Longitude", l) = False Then
                ' Fallback caption comes from the Longitude language key.
                l = XperiosLanguage.GetLanguageString("Longitude", "Longitude")
            End If
            Return l
        End Get
    End Property

    Public ReadOnly Property ContactID_Longitude_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_Longitude")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Display Then
                        ' An exact value of 0 counts as empty, so in display mode the field is
                        ' hidden for that value as well as when no coordinate was loaded.
                        If ContactID_Longitude = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Latitude, read the same way as Longitude: a Single narrowed from the lookup value.
    ''' </summary>
    <VSEditor("tblContact", "Latitude")>
    Public ReadOnly Property ContactID_Latitude As Single
        Get
            ' Returns 1 in the designer so sample layouts show a non-zero coordinate.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' Reads ContactID_ContactLK through a null-conditional access like every other
                ' value in this file.
                Return ContactID_ContactLK?.Latitude
            End If
        End Get
    End Property

End Class
