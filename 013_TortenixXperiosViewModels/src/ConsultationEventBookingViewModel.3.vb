' Exposes the fields of the contact reached through ContactID_ContactLK as read-only display
' properties on the booking view model, each paired with a label, a visibility flag and, for dates
' and the category, a formatted string. Every value getter returns a placeholder in design mode;
' otherwise it reads through the null-conditional lookup, so a missing contact yields Nothing
' instead of an exception. Labels and formatted strings first ask the user-code hooks
' UserGetLabelDsc or UserGetFormattedValue, keyed by the value property's name. Only when the hook
' returns False do they fall back to XperiosLanguage text or a fixed format. Visibility asks
' UserCodeCheckVisibility with the same key: an explicit Hide or Show wins, and with no preference
' a field is hidden only in Browse mode when its value is empty. The per-category flags at the end
' use the same hook but default to shown in every view mode.
Imports System.ComponentModel
Imports System.Data.SqlTypes
Imports System.Text.Json
Imports System.Threading
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ConsultationEventBookingViewModel

    ''' <summary>
    ''' Value, label and visibility for the work email form a trio keyed by
    ''' NameOf(ContactID_WorkEmail), so every user-code hook below receives the value property's
    ''' name; the same trio pattern repeats for each contact field in this class.
    ''' </summary>
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property ContactID_WorkEmail As String
        Get
            ' In design mode no contact is loaded, so a fixed placeholder lets the designer render
            ' the bound control with visible text instead of an empty box.
            If IsDesignMode Then Return "(WorkEmail Value)"
            ' The null-conditional makes a missing lookup return Nothing rather than throw; the
            ' visibility check compares with "", and Visual Basic string comparison treats Nothing
            ' as equal to "", so an absent contact behaves like an empty email.
            Return ContactID_ContactLK?.WorkEmail
        End Get
    End Property
    ''' <summary>
    ''' Label text is resolved in two steps: a user-code override first, then the language table.
    ''' </summary>
    Public ReadOnly Property ContactID_WorkEmail_Label As String
        Get
            ' Starts empty; when the hook returns True, lDsc is returned exactly as it stands
            ' after that call, with no fallback applied.
            Dim lDsc As String = ""
            ' A False result means no override applies. The key is the value property's name, not
            ' the label's, so the label shares its key with the visibility hook.
            If UserGetLabelDsc(NameOf(ContactID_WorkEmail), lDsc) = False Then
                ' Only reached when the hook declines, so changing the translation for this key
                ' has no effect where user code already supplies the label.
                lDsc = XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
            End If
            Return lDsc
        End Get
    End Property
    ''' <summary>
    ''' Decides whether the work email row is shown by checking the hook, then ViewMode, then the
    ''' value itself; nothing is cached, so each read re-evaluates and the answer follows the
    ''' current lookup contact.
    ''' </summary>
    Public ReadOnly Property ContactID_WorkEmail_Visible() As Boolean
        Get
            ' An explicit Hide or Show from user code overrides every view mode and every value.
            Select Case UserCodeCheckVisibility(NameOf(ContactID_WorkEmail))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' No user-code preference: the default rule below applies.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only Browse mode hides empty values; in any other ViewMode the row stays
                    ' visible even when blank.
                    If ViewMode = TortenixCoreEnums.ViewMode.Browse Then
                        ' Worked case: the lookup is Nothing, so ContactID_WorkEmail is Nothing;
                        ' Nothing = "" is True, so the getter returns False and the row is hidden
                        ' in Browse.
                        If ContactID_WorkEmail = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Any CheckVisibilityEnum value other than the three handled above hides the row,
                ' so an enum member not listed here falls through to False.
                Case Else
                    Return False
            End Select


        End Get
    End Property


    ''' <summary>
    ''' The web site URL follows the work email pattern; MaxLength is 256 here, but this getter
    ''' neither trims nor checks length and only passes the lookup value through.
    ''' </summary>
    <VSEditor("tblContact", "WebSiteURL", MaxLength:=256)>
    Public ReadOnly Property ContactID_WebSiteURL As String
        Get
            If IsDesignMode Then Return "(WebSiteURL Value)"
            ' The visibility getter reads the value through this property, so it also sees the
            ' design-mode placeholder rather than the lookup.
            Return ContactID_ContactLK?.WebSiteURL
        End Get
    End Property
    Public ReadOnly Property ContactID_WebSiteURL_Label As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc(NameOf(ContactID_WebSiteURL), lDsc) = False Then
                lDsc = XperiosLanguage.GetLanguageString("WebSiteURL", "Web Site URL")
            End If
            Return lDsc
        End Get
    End Property
    Public ReadOnly Property ContactID_WebSiteURL_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ContactID_WebSiteURL))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.Browse Then
                        ' In design mode this compares the placeholder text, which is never empty,
                        ' so the Browse rule never hides the field at design time.
                        If ContactID_WebSiteURL = "" Then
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
    ''' Land line values are plain strings with no number formatting, so the stored text is
    ''' displayed verbatim; unlike the date and category fields there is no _Formatted property.
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property ContactID_LandLine1 As String
        Get
            If IsDesignMode Then Return "(LandLine1 Value)"
            Return ContactID_ContactLK?.LandLine1
        End Get
    End Property
    Public ReadOnly Property ContactID_LandLine1_Label As String
        Get
            Dim lDsc As String = ""
            ' NameOf keeps the key in step with the property name; renaming the property changes
            ' the key automatically, so user-code entries stored under the old name would no
            ' longer match.
            If UserGetLabelDsc(NameOf(ContactID_LandLine1), lDsc) = False Then
                lDsc = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            End If
            Return lDsc
        End Get
    End Property
    Public ReadOnly Property ContactID_LandLine1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ContactID_LandLine1))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.Browse Then
                        ' A string of spaces is not equal to "", so a whitespace-only number still
                        ' counts as present and stays visible in Browse.
                        If ContactID_LandLine1 = "" Then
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
    ''' Second land line, structured identically to LandLine1; the two rows are decided
    ''' independently, so showing one says nothing about the other.
    ''' </summary>
    <VSEditor("tblContact", "LandLine2", MaxLength:=20)>
    Public ReadOnly Property ContactID_LandLine2 As String
        Get
            If IsDesignMode Then Return "(LandLine2 Value)"
            Return ContactID_ContactLK?.LandLine2
        End Get
    End Property
    Public ReadOnly Property ContactID_LandLine2_Label As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc(NameOf(ContactID_LandLine2), lDsc) = False Then
                lDsc = XperiosLanguage.GetLanguageString("LandLine2", "Land Line 2")
            End If
            Return lDsc
        End Get
    End Property
    Public ReadOnly Property ContactID_LandLine2_Visible() As Boolean
        Get
            ' Each field queries the hook under its own name, so user code can hide LandLine2
            ' while leaving LandLine1 to the default rule.
            Select Case UserCodeCheckVisibility(NameOf(ContactID_LandLine2))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.Browse Then
                        If ContactID_LandLine2 = "" Then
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


    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property ContactID_Mobile1 As String
        Get
            If IsDesignMode Then Return "(Mobile1 Value)"
            ' Mobile1 is passed through unchanged; an empty string and Nothing from the lookup
            ' look the same to the visibility rule below.
            Return ContactID_ContactLK?.Mobile1
        End Get
    End Property
    Public ReadOnly Property ContactID_Mobile1_Label As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc(NameOf(ContactID_Mobile1), lDsc) = False Then
                lDsc = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return lDsc
        End Get
    End Property
    Public ReadOnly Property ContactID_Mobile1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ContactID_Mobile1))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In Browse, any non-empty Mobile1 text returns True and Nothing or "" returns
                    ' False; outside Browse the result is True either way.
                    If ViewMode = TortenixCoreEnums.ViewMode.Browse Then
                        If ContactID_Mobile1 = "" Then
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


    <VSEditor("tblContact", "Mobile2", MaxLength:=20)>
    Public ReadOnly Property ContactID_Mobile2 As String
        Get
            If IsDesignMode Then Return "(Mobile2 Value)"
            Return ContactID_ContactLK?.Mobile2
        End Get
    End Property
    Public ReadOnly Property ContactID_Mobile2_Label As String
        Get
            Dim lDsc As String = ""
            ' When the hook supplies a label, XperiosLanguage is never called, so an overriding
            ' label is shown as given and is not passed through this fallback.
            If UserGetLabelDsc(NameOf(ContactID_Mobile2), lDsc) = False Then
                lDsc = XperiosLanguage.GetLanguageString("Mobile2", "Mobile 2")
            End If
            Return lDsc
        End Get
    End Property
    Public ReadOnly Property ContactID_Mobile2_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ContactID_Mobile2))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.Browse Then
                        If ContactID_Mobile2 = "" Then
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
    ''' Address lines are exposed separately, so an address with only some lines filled shows just
    ''' those lines in Browse, while every line stays visible in other modes.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property ContactID_AddressLine1 As String
        Get
            If IsDesignMode Then Return "(AddressLine1 Value)"
            Return ContactID_ContactLK?.AddressLine1
        End Get
    End Property
    Public ReadOnly Property ContactID_AddressLine1_Label As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc(NameOf(ContactID_AddressLine1), lDsc) = False Then
                lDsc = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            Return lDsc
        End Get
    End Property
    Public ReadOnly Property ContactID_AddressLine1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ContactID_AddressLine1))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Here the empty-value test uses ContactID_AddressLine1, so a missing contact
                    ' and a blank first line are treated the same.
                    If ViewMode = TortenixCoreEnums.ViewMode.Browse Then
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
    ''' Second address line, same pattern; its visibility is independent of AddressLine1, so a blank
    ''' first line with a filled second line shows only the second in Browse.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property ContactID_AddressLine2 As String
        Get
            If IsDesignMode Then Return "(AddressLine2 Value)"
            Return ContactID_ContactLK?.AddressLine2
        End Get
    End Property
    Public ReadOnly Property ContactID_AddressLine2_Label As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc(NameOf(ContactID_AddressLine2), lDsc) = False Then
                lDsc = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If
            Return lDsc
        End Get
    End Property
    Public ReadOnly Property ContactID_AddressLine2_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ContactID_AddressLine2))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.Browse Then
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
    ''' Town follows the same value, label and visibility pattern as the address lines.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property ContactID_Town As String
        Get
            If IsDesignMode Then Return "(Town Value)"
            Return ContactID_ContactLK?.Town
        End Get
    End Property
    Public ReadOnly Property ContactID_Town_Label As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc(NameOf(ContactID_Town), lDsc) = False Then
                ' For single-word columns such as Town, the language key and the default text are
                ' the same string.
                lDsc = XperiosLanguage.GetLanguageString("Town", "Town")
            End If
            Return lDsc
        End Get
    End Property
    Public ReadOnly Property ContactID_Town_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ContactID_Town))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.Browse Then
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
    ''' County follows the same pattern; MaxLength 50 matches the other address parts.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property ContactID_County As String
        Get
            If IsDesignMode Then Return "(County Value)"
            Return ContactID_ContactLK?.County
        End Get
    End Property
    Public ReadOnly Property ContactID_County_Label As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc(NameOf(ContactID_County), lDsc) = False Then
                lDsc = XperiosLanguage.GetLanguageString("County", "County")
            End If
            Return lDsc
        End Get
    End Property
    Public ReadOnly Property ContactID_County_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ContactID_County))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.Browse Then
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
    ''' Post code is returned as stored, with no normalisation of case or spacing.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property ContactID_PostCode As String
        Get
            If IsDesignMode Then Return "(PostCode Value)"
            Return ContactID_ContactLK?.PostCode
        End Get
    End Property
    Public ReadOnly Property ContactID_PostCode_Label As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc(NameOf(ContactID_PostCode), lDsc) = False Then
                lDsc = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If
            Return lDsc
        End Get
    End Property
    Public ReadOnly Property ContactID_PostCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ContactID_PostCode))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.Browse Then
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


    <VSEditor("tblContact", "CountryCode", MaxLength:=3)>
    Public ReadOnly Property ContactID_CountryCode As String
        Get
            If IsDesignMode Then Return "(CountryCode Value)"
            ' The three-character country code is returned as stored and is not mapped to a
            ' country name anywhere in this class.
            Return ContactID_ContactLK?.CountryCode
        End Get
    End Property
    Public ReadOnly Property ContactID_CountryCode_Label As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc(NameOf(ContactID_CountryCode), lDsc) = False Then
                lDsc = XperiosLanguage.GetLanguageString("CountryCode", "Country Code")
            End If
            Return lDsc
        End Get
    End Property
    Public ReadOnly Property ContactID_CountryCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ContactID_CountryCode))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.Browse Then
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
    ''' Created date is a non-nullable Date, so "unset" cannot be Nothing and is tested against
    ''' Date.MinValue below.
    ''' </summary>
    <VSEditor("tblContact", "CreatedDate")>
    Public ReadOnly Property ContactID_CreatedDate As Date
        Get
            ' Design mode returns a fixed date parsed by CDate, so the formatted and visibility
            ' getters still work on a real Date value at design time.
            If IsDesignMode Then Return CDate("01-Jan-2000")
            Return ContactID_ContactLK?.CreatedDate
        End Get
    End Property
    ''' <summary>
    ''' Formatted text comes from the user-code formatter first, otherwise from a short
    ''' day-month-year pattern.
    ''' </summary>
    Public ReadOnly Property ContactID_CreatedDate_Formatted As String
        Get
            Dim lVal As String = ""
            If UserGetFormattedValue(NameOf(ContactID_CreatedDate), lVal) = False Then
                ' dd-MMM-yy zero-pads the day, uses the UI culture's abbreviated month name and
                ' keeps two year digits, so a date on the seventh day begins "07-";
                ' CurrentUICulture, not CurrentCulture, decides the month text.
                lVal = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ContactID_CreatedDate)
            End If
            Return lVal
        End Get
    End Property
    Public ReadOnly Property ContactID_CreatedDate_Label As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc(NameOf(ContactID_CreatedDate), lDsc) = False Then
                lDsc = XperiosLanguage.GetLanguageString("CreatedDate", "Created Date")
            End If
            Return lDsc
        End Get
    End Property
    Public ReadOnly Property ContactID_CreatedDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ContactID_CreatedDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.Browse Then
                        ' Date.MinValue acts as the unset sentinel: a created date equal to it is
                        ' hidden in Browse, and any other date is shown.
                        If ContactID_CreatedDate = Date.MinValue Then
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
    ''' Unlike CreatedDate this end date is nullable, so "no end date" is HasValue False rather than
    ''' a sentinel value.
    ''' </summary>
    <VSEditor("tblContact", "ActiveToDate")>
    Public ReadOnly Property ContactID_ActiveToDate As Nullable(Of Date)
        Get
            ' The CDate result widens to Nullable(Of Date) with HasValue True, so in design mode
            ' the field is always formatted and visible.
            If IsDesignMode Then Return CDate("01-Jan-2000")
            Return ContactID_ContactLK?.ActiveToDate
        End Get
    End Property
    Public ReadOnly Property ContactID_ActiveToDate_Formatted As String
        Get
            Dim lVal As String = ""
            If UserGetFormattedValue(NameOf(ContactID_ActiveToDate), lVal) = False Then
                ' Without a value lVal stays "", so an open-ended contact shows blank text instead
                ' of a formatted default date.
                If ContactID_ActiveToDate.HasValue Then lVal = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ContactID_ActiveToDate)
            End If
            Return lVal
        End Get
    End Property
    Public ReadOnly Property ContactID_ActiveToDate_Label As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc(NameOf(ContactID_ActiveToDate), lDsc) = False Then
                lDsc = XperiosLanguage.GetLanguageString("ActiveToDate", "Active To Date")
            End If
            Return lDsc
        End Get
    End Property
    Public ReadOnly Property ContactID_ActiveToDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ContactID_ActiveToDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.Browse Then
                        ' Browse hides the row only when there is no end date; any real date,
                        ' however far in the past, is shown.
                        If Not ContactID_ActiveToDate.HasValue Then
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
    ''' The category is an Integer compared against ContactModel.ContactCategoryEnum members; this
    ''' getter returns the raw number and leaves naming to the _Formatted property.
    ''' </summary>
    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property ContactID_ContactCategory As Integer
        Get
            If IsDesignMode Then Return 0
            Return ContactID_ContactLK?.ContactCategory
        End Get
    End Property
    ''' <summary>
    ''' Formatted text for the category: a user-code formatter first, otherwise the enum member's
    ''' name.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_Formatted As String
        Get
            Dim sFmt As String = ""
            If UserGetFormattedValue(NameOf(ContactID_ContactCategory), sFmt) = False Then
                ' Maps the integer to the enum member's own name as a fixed English string; these
                ' texts bypass XperiosLanguage, so they are only translated if user code formats
                ' them.
                Select Case ContactID_ContactCategory
                    Case ContactModel.ContactCategoryEnum.None
                        sFmt = "None"
                    Case ContactModel.ContactCategoryEnum.User
                        sFmt = "User"
                    Case ContactModel.ContactCategoryEnum.XperiosTeacher
                        sFmt = "XperiosTeacher"
                    Case ContactModel.ContactCategoryEnum.Prospect
                        sFmt = "Prospect"
                    Case ContactModel.ContactCategoryEnum.Centre
                        sFmt = "Centre"
                    Case ContactModel.ContactCategoryEnum.Repairer
                        sFmt = "Repairer"
                    Case ContactModel.ContactCategoryEnum.Debtor
                        sFmt = "Debtor"
                    Case ContactModel.ContactCategoryEnum.ParentGuardian
                        sFmt = "ParentGuardian"
                    Case ContactModel.ContactCategoryEnum.Teacher
                        sFmt = "Teacher"
                    Case ContactModel.ContactCategoryEnum.XperiosCustomer
                        sFmt = "XperiosCustomer"
                    Case ContactModel.ContactCategoryEnum.Creditor
                        sFmt = "Creditor"
                    Case ContactModel.ContactCategoryEnum.Pupil
                        sFmt = "Pupil"
                    Case ContactModel.ContactCategoryEnum.Booker
                        sFmt = "Booker"
                    Case ContactModel.ContactCategoryEnum.School
                        sFmt = "School"
                    Case ContactModel.ContactCategoryEnum.XperiosUser
                        sFmt = "XperiosUser"
                    ' Any integer not matching a listed member yields an empty string rather than
                    ' the number itself.
                    Case Else
                        sFmt = ""
                End Select

            End If

            Return sFmt
        End Get
    End Property
    Public ReadOnly Property ContactID_ContactCategory_Label As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc(NameOf(ContactID_ContactCategory), lDsc) = False Then
                lDsc = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If
            Return lDsc
        End Get
    End Property
    Public ReadOnly Property ContactID_ContactCategory_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ContactID_ContactCategory))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.Browse Then
                        ' None plays the role that "" and Date.MinValue play for the other fields:
                        ' a None category is hidden in Browse, and any other value, listed or not,
                        ' is shown.
                        If ContactID_ContactCategory = ContactModel.ContactCategoryEnum.None Then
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
    ''' Visibility flags keyed per category value; the keys are string literals because no property
    ''' with that name exists for NameOf to reference.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_None_Visible() As Boolean
        Get
            ' The literal joins the field name and the enum member name, and no compiler check
            ' ties it to ContactCategoryEnum, so it must stay spelled in step with the member by
            ' hand.
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_None")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Unlike the field-level rule, no preference means shown in every ViewMode,
                    ' whatever the current category value.
                    Return True
                Case Else
                    Return False
            End Select


        End Get
    End Property


    ''' <summary>
    ''' Same default-visible rule for the User category; the result never depends on
    ''' ContactID_ContactCategory.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_User_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_User")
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
    ''' Flag for XperiosTeacher; only an explicit Hide, or a hook result outside the three handled
    ''' cases, makes it False.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_XperiosTeacher_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_XperiosTeacher")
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
    ''' Prospect flag; because it ignores ViewMode, it is True in Browse too when user code states
    ''' no preference.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_Prospect_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Prospect")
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
    ''' Centre flag; Show and Notspecified both return True, so user code only needs to answer when
    ''' it wants the option hidden.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_Centre_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Centre")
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
    ''' Repairer flag, keyed by its own literal, so hiding it leaves every other category flag
    ''' untouched.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_Repairer_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Repairer")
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
    ''' Debtor flag; the answer comes from the hook alone and is recomputed on each read.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_Debtor_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Debtor")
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
    ''' ParentGuardian flag; the literal uses the enum member name exactly, with no separator inside
    ''' the member part.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_ParentGuardian_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_ParentGuardian")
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
    ''' Teacher flag, keyed separately from XperiosTeacher, so the two can be shown or hidden
    ''' independently.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_Teacher_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Teacher")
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
    ''' XperiosCustomer flag, following the same three-way rule with a False default for
    ''' unrecognised hook results.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_XperiosCustomer_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_XperiosCustomer")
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
    ''' Creditor flag; like Debtor it is decided only by the hook, not by the contact's current
    ''' category.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_Creditor_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Creditor")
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
    ''' Pupil flag; the last per-category flag in this class, using the same default-visible rule as
    ''' those above.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_Pupil_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Pupil")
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

End Class
