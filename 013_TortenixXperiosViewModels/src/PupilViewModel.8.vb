' Exposes fields of the contacts reached through Contact1ID_ContactLK and Contact2ID_ContactLK as
' read-only properties of the pupil view model, each with companion Label, Visible and, for some,
' Formatted properties. Value getters return a fixed placeholder in design mode, a type default
' when the linked contact is Nothing, and otherwise the contact's own field. Label and Formatted
' getters first give the user hook methods UserGetLabelDsc and UserGetFormattedValue the chance to
' supply the text, and fall back to a language-string lookup or a default rendering. Visible
' getters first ask UserCodeCheckVisibility; only when that answer is Notspecified does a ViewMode
' rule decide, hiding empty values in Form mode. No getter here writes state, and each one reads
' the linked contact anew on every call.
Option Strict On

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports System.ComponentModel

Partial Public Class PupilViewModel
	Implements IContactTypeViewModel, IPupilActivityParentViewModel, IActivityClientViewModel

#Region "Contact1ID_BusinessType"

    ''' <summary>
    ''' Visibility is decided in three tiers: the user hook's Hide or Show answer wins outright;
    ''' Notspecified falls through to a ViewMode rule; any other enum value hides. For example, a
    ''' hook answer of Notspecified in Form mode with no business type value gives False, while the
    ''' same case in any other view mode gives True.
    ''' </summary>
    Public ReadOnly Property Contact1ID_BusinessType_Visible As Boolean
        Get
            ' The property name passed as text is the key the hook uses to identify the field, so
            ' renaming the property without changing this string breaks the link to any user rule.
            Select Case UserCodeCheckVisibility("Contact1ID_BusinessType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Form
                            ' Only Form mode tests for an empty value; a Nullable with no value
                            ' hides the field there so empty rows are not shown.
                            If Contact1ID_BusinessType.HasValue = False Then Return False
                            Return True
                        Case Else : Return True
                    End Select
                ' Reached only for an enum value other than the three handled above, and treats it
                ' as Hide.
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The attribute records a table name and column name for the editor; the getter below is
    ''' read-only and reads through the linked contact rather than storing its own value.
    ''' </summary>
    <VSEditor("tblContact","Longitude")>
    Public ReadOnly Property Contact1ID_Longitude As Single
        Get
            ' The design-mode placeholder is non-zero, so it also passes the Form-mode emptiness
            ' test in the matching Visible property and the field appears in a designer.
            If Bootstrapper.IsDesignMode Then Return 1
            Dim m = Contact1ID_ContactLK
            ' With no linked contact the result is 0, which cannot be told apart from a real
            ' longitude of exactly 0.
            If m Is Nothing Then Return 0
            Return m.Longitude
        End Get
    End Property
    ''' <summary>
    ''' Default rendering is plain string interpolation of a Single, which uses the current culture;
    ''' a value of 1.5 shows as "1.5" or as "1,5" depending on that culture's decimal separator.
    ''' </summary>
    Public ReadOnly Property Contact1ID_Longitude_Formatted As String
        Get
            Dim ret As String = ""
            ' When the hook returns True, ret as left by that call is returned unchanged; only a
            ' False result builds the default text here.
            If UserGetFormattedValue("Contact1ID_Longitude", ret) = False Then
                ret = $"{Contact1ID_Longitude}"
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' The fallback passes a language key and a readable English text; the user hook is consulted
    ''' first so a custom label overrides both.
    ''' </summary>
    Public ReadOnly Property Contact1ID_Longitude_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("Contact1ID_Longitude", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("Longitude", "Longitude")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property Contact1ID_Longitude_Visible As Boolean
        Get
            ' Same three-tier visibility rule as the business type field, keyed on the longitude
            ' property name.
            Select Case UserCodeCheckVisibility("Contact1ID_Longitude")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Form
                            ' In Visual Basic, comparing a Single with Nothing compares it with 0,
                            ' so a longitude of exactly 0, including the 0 returned when no
                            ' contact is linked, hides the field in Form mode.
                            If Contact1ID_Longitude = Nothing Then Return False
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Latitude mirrors longitude: same placeholder, same default of 0 when no contact is linked.
    ''' </summary>
    <VSEditor("tblContact","Latitude")>
    Public ReadOnly Property Contact1ID_Latitude As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim m = Contact1ID_ContactLK
            ' Returning 0 here also makes the Form-mode check in the Visible property hide the
            ' field when no contact is linked.
            If m Is Nothing Then Return 0
            Return m.Latitude
        End Get
    End Property
    Public ReadOnly Property Contact1ID_Latitude_Formatted As String
        Get
            Dim ret As String = ""
            ' Default rendering again uses interpolation and the current culture; the hook may
            ' replace it entirely.
            If UserGetFormattedValue("Contact1ID_Latitude", ret) = False Then
                ret = $"{Contact1ID_Latitude}"
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property Contact1ID_Latitude_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("Contact1ID_Latitude", ret) = False Then
                ' Label fallback uses the "Latitude" language key with an English default text.
                ret = XperiosLanguage.GetLanguageString("Latitude", "Latitude")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property Contact1ID_Latitude_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_Latitude")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Form
                            ' As with longitude, a latitude of exactly 0 counts as empty in Form
                            ' mode, so a point on the equator hides this field unless the hook
                            ' returns Show.
                            If Contact1ID_Latitude = Nothing Then Return False
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' A Boolean flag: both design mode and a missing contact give False, so a missing contact
    ''' reads the same as an unblocked one.
    ''' </summary>
    <VSEditor("tblContact","BlockAllCommunication")>
    Public ReadOnly Property Contact1ID_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim m = Contact1ID_ContactLK
            If m Is Nothing Then Return False
            Return m.BlockAllCommunication
        End Get
    End Property

    Public ReadOnly Property Contact1ID_BlockAllCommunication_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("Contact1ID_BlockAllCommunication", ret) = False Then
                ' Label fallback for the flag; the key has no spaces while the default text does.
                ret = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property Contact1ID_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' For this flag both view-mode branches return True, so when the hook leaves
                    ' the decision open the field shows in every mode, whether the flag is True or
                    ' False.
                    Select Case ViewMode
                        Case ViewModeEnum.Form
                            Return True
                        Case Else : Return True
                    End Select
                ' An unrecognised hook answer still hides the field, even though Notspecified
                ' never does.
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The attribute gives a maximum length of 4000 for the text column.
    ''' </summary>
    <VSEditor("tblContact","Tags",MaxLength := 4000)>
    Public ReadOnly Property Contact1ID_Tags As String
        Get
            ' Design mode returns a readable placeholder so a designer shows text instead of an
            ' empty box.
            If Bootstrapper.IsDesignMode Then Return "(Tags Value)"
            Dim m = Contact1ID_ContactLK
            ' A missing contact gives Nothing rather than an empty string; the Visible rule below
            ' treats both the same way.
            If m Is Nothing Then Return Nothing
            Return m.Tags
        End Get
    End Property

    Public ReadOnly Property Contact1ID_Tags_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("Contact1ID_Tags", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property Contact1ID_Tags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Form
                            ' Visual Basic's = on strings treats Nothing as equal to "", so both a
                            ' missing contact and empty tags hide the field in Form mode;
                            ' whitespace-only tags are not empty and still show.
                            If Contact1ID_Tags = "" Then Return False
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Label fallback uses the "Archive" language key; the hook may supply a custom label.
    ''' </summary>
    Public ReadOnly Property Contact1ID_Archive_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("Contact1ID_Archive", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Archive visibility has no emptiness test, so a Notspecified hook answer shows it in every
    ''' view mode.
    ''' </summary>
    Public ReadOnly Property Contact1ID_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Form
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Nullable date: design mode returns a fixed placeholder date, and a missing contact returns
    ''' Nothing rather than a default date.
    ''' </summary>
    <VSEditor("tblContact","AnonymisedDate")>
    Public ReadOnly Property Contact1ID_AnonymisedDate As Date?
        Get
            ' CDate parses the literal text at run time using the current culture's date rules.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Dim m = Contact1ID_ContactLK
            If m Is Nothing Then Return Nothing
            Return m.AnonymisedDate
        End Get
    End Property
    ''' <summary>
    ''' The formatted text is empty when there is no date, so callers need no null check on the
    ''' string.
    ''' </summary>
    Public ReadOnly Property Contact1ID_AnonymisedDate_Formatted As String
        Get
            Dim ret As String = ""
            If UserGetFormattedValue("Contact1ID_AnonymisedDate", ret) = False Then
                ' Formatting is skipped when the date has no value, leaving ret as the empty
                ' string set above.
                If Contact1ID_AnonymisedDate.HasValue Then
                    ' The pattern gives a two-digit day, the UI culture's abbreviated month name
                    ' and a two-digit year, separated by hyphens; it uses CurrentUICulture rather
                    ' than CurrentCulture, so the month name follows the display language.
                    ret = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Contact1ID_AnonymisedDate)
                End If
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property Contact1ID_AnonymisedDate_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("Contact1ID_AnonymisedDate", ret) = False Then
                ' Label fallback with key "AnonymisedDate" and a spaced English default.
                ret = XperiosLanguage.GetLanguageString("AnonymisedDate", "Anonymised Date")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property Contact1ID_AnonymisedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_AnonymisedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Form
                            ' A missing date, whether from the contact or because no contact is
                            ' linked, hides the field in Form mode.
                            If Contact1ID_AnonymisedDate.HasValue = False Then Return False
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The attribute is given an empty table name here, unlike the tblContact fields above; only
    ''' the column name is set.
    ''' </summary>
    <VSEditor("","UserArchive")>
    Public ReadOnly Property Contact1ID_UserArchive As Boolean
        Get
            ' Design mode and a missing contact both give False for this flag.
            If Bootstrapper.IsDesignMode Then Return False
            Dim m = Contact1ID_ContactLK
            If m Is Nothing Then Return False
            Return m.UserArchive
        End Get
    End Property

    Public ReadOnly Property Contact1ID_UserArchive_Label As String
        Get
            Dim ret As String = ""
            ' Label fallback with key "UserArchive".
            If UserGetLabelDsc("Contact1ID_UserArchive", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("UserArchive", "User Archive")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property Contact1ID_UserArchive_Visible As Boolean
        Get
            ' Like the other Boolean flags, visibility depends only on the hook; Notspecified
            ' shows it in every mode.
            Select Case UserCodeCheckVisibility("Contact1ID_UserArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Form
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same flag pattern as UserArchive, reading DebtorArchive from the linked contact.
    ''' </summary>
    <VSEditor("","DebtorArchive")>
    Public ReadOnly Property Contact1ID_DebtorArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim m = Contact1ID_ContactLK
            ' False when no contact is linked.
            If m Is Nothing Then Return False
            Return m.DebtorArchive
        End Get
    End Property

    Public ReadOnly Property Contact1ID_DebtorArchive_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("Contact1ID_DebtorArchive", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("DebtorArchive", "Debtor Archive")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property Contact1ID_DebtorArchive_Visible As Boolean
        Get
            ' Shown in every view mode unless the hook answers Hide or an unrecognised value.
            Select Case UserCodeCheckVisibility("Contact1ID_DebtorArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Form
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same flag pattern, reading SchoolArchive.
    ''' </summary>
    <VSEditor("","SchoolArchive")>
    Public ReadOnly Property Contact1ID_SchoolArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim m = Contact1ID_ContactLK
            If m Is Nothing Then Return False
            Return m.SchoolArchive
        End Get
    End Property

    Public ReadOnly Property Contact1ID_SchoolArchive_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("Contact1ID_SchoolArchive", ret) = False Then
                ' Label fallback with key "SchoolArchive".
                ret = XperiosLanguage.GetLanguageString("SchoolArchive", "School Archive")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property Contact1ID_SchoolArchive_Visible As Boolean
        Get
            ' Hook-driven visibility only; no emptiness test for this flag.
            Select Case UserCodeCheckVisibility("Contact1ID_SchoolArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Form
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same flag pattern, reading CentreArchive.
    ''' </summary>
    <VSEditor("","CentreArchive")>
    Public ReadOnly Property Contact1ID_CentreArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim m = Contact1ID_ContactLK
            If m Is Nothing Then Return False
            Return m.CentreArchive
        End Get
    End Property

    Public ReadOnly Property Contact1ID_CentreArchive_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("Contact1ID_CentreArchive", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("CentreArchive", "Centre Archive")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property Contact1ID_CentreArchive_Visible As Boolean
        Get
            ' Hook-driven visibility only; Notspecified shows the flag in every mode.
            Select Case UserCodeCheckVisibility("Contact1ID_CentreArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Form
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same flag pattern, reading TeacherArchive.
    ''' </summary>
    <VSEditor("","TeacherArchive")>
    Public ReadOnly Property Contact1ID_TeacherArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim m = Contact1ID_ContactLK
            If m Is Nothing Then Return False
            Return m.TeacherArchive
        End Get
    End Property

    Public ReadOnly Property Contact1ID_TeacherArchive_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("Contact1ID_TeacherArchive", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("TeacherArchive", "Teacher Archive")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property Contact1ID_TeacherArchive_Visible As Boolean
        Get
            ' Hook-driven visibility only; Notspecified shows the flag in every mode.
            Select Case UserCodeCheckVisibility("Contact1ID_TeacherArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Form
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same flag pattern, reading BookerArchive.
    ''' </summary>
    <VSEditor("","BookerArchive")>
    Public ReadOnly Property Contact1ID_BookerArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim m = Contact1ID_ContactLK
            If m Is Nothing Then Return False
            Return m.BookerArchive
        End Get
    End Property

    Public ReadOnly Property Contact1ID_BookerArchive_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("Contact1ID_BookerArchive", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("BookerArchive", "Booker Archive")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property Contact1ID_BookerArchive_Visible As Boolean
        Get
            ' Hook-driven visibility only; Notspecified shows the flag in every mode.
            Select Case UserCodeCheckVisibility("Contact1ID_BookerArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Form
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same flag pattern, reading PupilArchive from the linked contact.
    ''' </summary>
    <VSEditor("","PupilArchive")>
    Public ReadOnly Property Contact1ID_PupilArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim m = Contact1ID_ContactLK
            If m Is Nothing Then Return False
            Return m.PupilArchive
        End Get
    End Property

    Public ReadOnly Property Contact1ID_PupilArchive_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("Contact1ID_PupilArchive", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("PupilArchive", "Pupil Archive")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property Contact1ID_PupilArchive_Visible As Boolean
        Get
            ' Hook-driven visibility only; Notspecified shows the flag in every mode.
            Select Case UserCodeCheckVisibility("Contact1ID_PupilArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Form
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same flag pattern, reading RepairerArchive.
    ''' </summary>
    <VSEditor("","RepairerArchive")>
    Public ReadOnly Property Contact1ID_RepairerArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim m = Contact1ID_ContactLK
            If m Is Nothing Then Return False
            Return m.RepairerArchive
        End Get
    End Property

    Public ReadOnly Property Contact1ID_RepairerArchive_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("Contact1ID_RepairerArchive", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("RepairerArchive", "Repairer Archive")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property Contact1ID_RepairerArchive_Visible As Boolean
        Get
            ' Hook-driven visibility only; Notspecified shows the flag in every mode.
            Select Case UserCodeCheckVisibility("Contact1ID_RepairerArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Form
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same flag pattern, reading CustomerArchive.
    ''' </summary>
    <VSEditor("","CustomerArchive")>
    Public ReadOnly Property Contact1ID_CustomerArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim m = Contact1ID_ContactLK
            If m Is Nothing Then Return False
            Return m.CustomerArchive
        End Get
    End Property

    Public ReadOnly Property Contact1ID_CustomerArchive_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("Contact1ID_CustomerArchive", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("CustomerArchive", "Customer Archive")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property Contact1ID_CustomerArchive_Visible As Boolean
        Get
            ' Hook-driven visibility only; Notspecified shows the flag in every mode.
            Select Case UserCodeCheckVisibility("Contact1ID_CustomerArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Form
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Text field with a declared maximum length of 30.
    ''' </summary>
    <VSEditor("","AccountNo",MaxLength := 30)>
    Public ReadOnly Property Contact1ID_AccountNo As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AccountNo Value)"
            Dim m = Contact1ID_ContactLK
            ' Nothing when no contact is linked, matching the other text fields.
            If m Is Nothing Then Return Nothing
            Return m.AccountNo
        End Get
    End Property

    Public ReadOnly Property Contact1ID_AccountNo_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("Contact1ID_AccountNo", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("AccountNo", "Account No")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property Contact1ID_AccountNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_AccountNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Form
                            ' As with tags, Nothing and "" both count as empty in Form mode, so an
                            ' account number is shown only when it has at least one character.
                            If Contact1ID_AccountNo = "" Then Return False
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Integer field: design mode gives 1 and a missing contact gives 0.
    ''' </summary>
    <VSEditor("","CustomerNo")>
    Public ReadOnly Property Contact1ID_CustomerNo As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim m = Contact1ID_ContactLK
            If m Is Nothing Then Return 0
            Return m.CustomerNo
        End Get
    End Property

    Public ReadOnly Property Contact1ID_CustomerNo_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("Contact1ID_CustomerNo", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("CustomerNo", "Customer No")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property Contact1ID_CustomerNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_CustomerNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Form
                            ' Comparing an Integer with Nothing compares it with 0, so a customer
                            ' number of 0, or no linked contact, hides the field in Form mode
                            ' while any other number shows.
                            If Contact1ID_CustomerNo = Nothing Then Return False
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Nullable Guid read through the same linked contact although the attribute names a different
    ''' table.
    ''' </summary>
    <VSEditor("tblSchool","SchoolArea")>
    Public ReadOnly Property Contact1ID_SchoolArea As Guid?
        Get
            ' Design mode parses a fixed Guid text on every call to give the designer a value.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim m = Contact1ID_ContactLK
            ' A missing contact gives Nothing, which the Visible rule treats as empty.
            If m Is Nothing Then Return Nothing
            Return m.SchoolArea
        End Get
    End Property

    Public ReadOnly Property Contact1ID_SchoolArea_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("Contact1ID_SchoolArea", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("SchoolArea", "School Area")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property Contact1ID_SchoolArea_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_SchoolArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Form
                            ' Only a Nothing value hides the field in Form mode; any Guid value,
                            ' including the design-mode one, counts as present.
                            If Contact1ID_SchoolArea.HasValue = False Then Return False
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same nullable Guid pattern as the school area, reading CentreArea.
    ''' </summary>
    <VSEditor("tblSchool","CentreArea")>
    Public ReadOnly Property Contact1ID_CentreArea As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim m = Contact1ID_ContactLK
            ' Nothing when no contact is linked.
            If m Is Nothing Then Return Nothing
            Return m.CentreArea
        End Get
    End Property

    Public ReadOnly Property Contact1ID_CentreArea_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("Contact1ID_CentreArea", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("CentreArea", "Centre Area")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property Contact1ID_CentreArea_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_CentreArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Form
                            ' Hidden in Form mode only when there is no Guid value.
                            If Contact1ID_CentreArea.HasValue = False Then Return False
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same nullable Guid pattern, reading TeacherArea.
    ''' </summary>
    <VSEditor("tblSchool","TeacherArea")>
    Public ReadOnly Property Contact1ID_TeacherArea As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim m = Contact1ID_ContactLK
            ' Nothing when no contact is linked.
            If m Is Nothing Then Return Nothing
            Return m.TeacherArea
        End Get
    End Property

    Public ReadOnly Property Contact1ID_TeacherArea_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("Contact1ID_TeacherArea", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("TeacherArea", "Teacher Area")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property Contact1ID_TeacherArea_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_TeacherArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Form
                            ' Hidden in Form mode only when there is no Guid value.
                            If Contact1ID_TeacherArea.HasValue = False Then Return False
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Text field with a declared maximum length of 100, read from the first linked contact.
    ''' </summary>
    <VSEditor("","SchoolName",MaxLength := 100)>
    Public ReadOnly Property Contact1ID_SchoolName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SchoolName Value)"
            Dim m = Contact1ID_ContactLK
            If m Is Nothing Then Return Nothing
            Return m.SchoolName
        End Get
    End Property

    Public ReadOnly Property Contact1ID_SchoolName_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("Contact1ID_SchoolName", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("SchoolName", "School Name")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property Contact1ID_SchoolName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_SchoolName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Form
                            ' Nothing and "" both count as empty, so a missing contact or an empty
                            ' name hides the field in Form mode.
                            If Contact1ID_SchoolName = "" Then Return False
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Reads from the second link, Contact2ID_ContactLK, not the first, so its value does not
    ''' depend on whether the first contact is present.
    ''' </summary>
    <VSEditor("tblContact","ContactName",MaxLength := 100)>
    Public ReadOnly Property Contact2ID_ContactName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ContactName Value)"
            Dim m = Contact2ID_ContactLK
            ' Nothing when the second contact is not linked, even if the first one is.
            If m Is Nothing Then Return Nothing
            Return m.ContactName
        End Get
    End Property

    Public ReadOnly Property Contact2ID_ContactName_Label As String
        Get
            Dim ret As String = ""
            ' The hook is keyed on the Contact2ID name, so a custom label for the first contact's
            ' fields does not apply here, while the language fallback key "ContactName" is not
            ' tied to either link.
            If UserGetLabelDsc("Contact2ID_ContactName", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If
            Return ret
        End Get
    End Property


#End Region ' Contact1ID_BusinessType

End Class
