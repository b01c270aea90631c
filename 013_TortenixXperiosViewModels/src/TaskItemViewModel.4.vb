' Exposes fields of two contacts linked to a task, the one that raised it and the one it relates
' to, as read-only, display-ready properties on the task view model. Each field comes as a group:
' a value property read through the nullable RaisedByContactID_ContactLK or
' RelatesToContactID_ContactLK lookup (or a fixed placeholder in design mode), a _Label property,
' a _Visible property, and for the date a _Formatted property. Labels and formatting first let
' user code answer through UserGetLabelDsc and UserGetFormattedValue, then fall back to
' XperiosLanguage and a fixed date pattern. Visibility asks UserCodeCheckVisibility first, and
' only when it returns Notspecified does it look at ViewMode, where several fields hide themselves
' in Form mode when empty. Nothing is cached, so every read queries the lookup and the user hooks
' again.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports System.Threading
Imports System.Web

Partial Public Class TaskItemViewModel

#Region "RaisedByContactID Encapsulated Properties"

    ''' <summary>
    ''' Visibility of the raised-by contact's BlockAllCommunication field. No value property for it
    ''' appears in this region, so unlike most _Visible properties here it never checks for an empty
    ''' value.
    ''' </summary>
    ReadOnly Property RaisedByContactID_BlockAllCommunication_Visible As Boolean
        Get
            ' The key passed to the user hook is the full prefixed name, so a user rule can target
            ' the raised-by field without affecting a same-named field on another contact.
            Select Case Me.UserCodeCheckVisibility("RaisedByContactID_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Only when user code gives no opinion does the view mode decide. The inner Select
                ' has just a Case Else, so every view mode, Form included, shows the field.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                ' Any CheckVisibilityEnum value other than Hide, Show or Notspecified falls here
                ' and hides the field. Adding a new enum member therefore hides every field until
                ' this Select handles it.
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The value comes from the raised-by contact's lookup. Design mode returns a bracketed
    ''' placeholder so a designer surface shows text instead of an empty cell.
    ''' </summary>
    <VSEditor("tblContact", "Tags", MaxLength:=4000)> _
    Public ReadOnly Property RaisedByContactID_Tags As String
        Get
            ' Checked before the lookup is touched, so design-time rendering never depends on a
            ' loaded contact.
            If Bootstrapper.IsDesignMode Then Return "(Tags Value)"
            ' The null-conditional access returns Nothing when no raised-by contact is loaded, and
            ' the String property passes that Nothing on to the caller.
            Return RaisedByContactID_ContactLK?.Tags
        End Get
    End Property
    ''' <summary>
    ''' Label resolution has two stages. UserGetLabelDsc may supply text through lblStr and return
    ''' True, and otherwise the language table is asked for the bare key "Tags".
    ''' </summary>
    ReadOnly Property RaisedByContactID_Tags_Label As String
        Get
            Dim lblStr = ""
            ' lblStr starts as "" and is used only when the hook reports success, so a hook that
            ' returns True without setting it produces an empty label.
            If Me.UserGetLabelDsc("RaisedByContactID_Tags", lblStr) Then Return lblStr
            ' The lookup key has no RaisedByContactID_ prefix, so every contact field called Tags
            ' shares one translation. The second argument is the fallback text.
            Return XperiosLanguage.GetLanguageString("Tags", "Tags")
        End Get
    End Property
    ''' <summary>
    ''' Tags is one of the fields that hides itself in Form mode when it has no content.
    ''' </summary>
    ReadOnly Property RaisedByContactID_Tags_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RaisedByContactID_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' This is the only view mode that gets special treatment. Any other mode
                        ' falls to Case Else and shows the field even when it is empty.
                        Case TortenixCoreEnums.ViewMode.Form
                            ' In VB, comparing a String with "" is also True for Nothing. So with
                            ' no contact loaded (Tags returns Nothing), the field is hidden in
                            ' Form mode, just as it is for an empty string.
                            If RaisedByContactID_Tags = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Archive has no value property in this region, only a label and a visibility rule. The label
    ''' falls back to the key "Archive".
    ''' </summary>
    ReadOnly Property RaisedByContactID_Archive_Label As String
        Get
            Dim lblStr = ""
            If Me.UserGetLabelDsc("RaisedByContactID_Archive", lblStr) Then Return lblStr
            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property
    ''' <summary>
    ''' The inner Select has only Case Else, so with no user override Archive is shown in every view
    ''' mode.
    ''' </summary>
    ReadOnly Property RaisedByContactID_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RaisedByContactID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' A nullable date read from the raised-by contact. Nothing means no anonymised date, and that
    ''' is what the _Formatted and _Visible properties test for.
    ''' </summary>
    <VSEditor("tblContact", "AnonymisedDate")> _
    Public ReadOnly Property RaisedByContactID_AnonymisedDate As Date?
        Get
            ' Design mode returns a fixed date instead of Nothing, so the formatted text and the
            ' Form-mode visibility both show a value at design time.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return RaisedByContactID_ContactLK?.AnonymisedDate
        End Get
    End Property
    ''' <summary>
    ''' Display text for the anonymised date. User code may format it first, and otherwise a
    ''' day-month-year pattern is applied.
    ''' </summary>
    ReadOnly Property RaisedByContactID_AnonymisedDate_Formatted As String
        Get
            Dim retStr = ""
            ' UserGetFormattedValue returning False means user code did not format the value, so
            ' the default formatting below runs. When it returns True, whatever it left in retStr
            ' is returned as it is.
            If Me.UserGetFormattedValue("RaisedByContactID_AnonymisedDate", retStr) = False Then
                ' With no date, the result stays the empty string retStr was created with, so a
                ' missing date displays as blank and not as a formatted default date.
                If RaisedByContactID_AnonymisedDate.HasValue = False Then Return retStr
                ' The pattern dd-MMM-yy uses the thread's UI culture, so the month abbreviation
                ' follows the user interface language. For example, 5 March 2021 under an English
                ' UI culture gives "05-Mar-21".
                retStr = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", RaisedByContactID_AnonymisedDate)
            End If
            Return retStr
        End Get
    End Property
    ''' <summary>
    ''' The fallback key is "AnonymisedDate", but the default text adds a space, giving "Anonymised
    ''' Date" when the language table has no entry.
    ''' </summary>
    ReadOnly Property RaisedByContactID_AnonymisedDate_Label As String
        Get
            Dim lblStr = ""
            If Me.UserGetLabelDsc("RaisedByContactID_AnonymisedDate", lblStr) Then Return lblStr
            Return XperiosLanguage.GetLanguageString("AnonymisedDate", "Anonymised Date")
        End Get
    End Property
    ''' <summary>
    ''' In Form mode the date is shown only when it has a value. Other modes always show it unless
    ''' user code says otherwise.
    ''' </summary>
    ReadOnly Property RaisedByContactID_AnonymisedDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RaisedByContactID_AnonymisedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewMode.Form
                            ' HasValue is False both when the contact has no date and when no
                            ' contact is loaded, because the null-conditional read yields Nothing
                            ' in both cases.
                            If RaisedByContactID_AnonymisedDate.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The first attribute argument is blank for this and the other archive flags, while the Tags,
    ''' AnonymisedDate and area fields name a table.
    ''' </summary>
    <VSEditor("", "UserArchive")> _
    Public ReadOnly Property RaisedByContactID_UserArchive As Boolean
        Get
            ' Design mode shows the flag as False.
            If Bootstrapper.IsDesignMode Then Return False
            Return RaisedByContactID_ContactLK?.UserArchive
        End Get
    End Property
    ReadOnly Property RaisedByContactID_UserArchive_Label As String
        Get
            Dim lblStr = ""
            If Me.UserGetLabelDsc("RaisedByContactID_UserArchive", lblStr) Then Return lblStr
            Return XperiosLanguage.GetLanguageString("UserArchive", "User Archive")
        End Get
    End Property
    ''' <summary>
    ''' Boolean flags have no "empty" state to test, so their _Visible properties ignore the value
    ''' and show the field in every view mode when user code has no opinion.
    ''' </summary>
    ReadOnly Property RaisedByContactID_UserArchive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RaisedByContactID_UserArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' DebtorArchive follows the same pattern as UserArchive: a Boolean read from the raised-by
    ''' lookup, a label keyed "DebtorArchive", and visibility decided only by the user hook.
    ''' </summary>
    <VSEditor("", "DebtorArchive")> _
    Public ReadOnly Property RaisedByContactID_DebtorArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return RaisedByContactID_ContactLK?.DebtorArchive
        End Get
    End Property
    ReadOnly Property RaisedByContactID_DebtorArchive_Label As String
        Get
            Dim lblStr = ""
            If Me.UserGetLabelDsc("RaisedByContactID_DebtorArchive", lblStr) Then Return lblStr
            Return XperiosLanguage.GetLanguageString("DebtorArchive", "Debtor Archive")
        End Get
    End Property
    ''' <summary>
    ''' With no user override this is True in all view modes. A user Hide or Show result is the only
    ''' way to change it.
    ''' </summary>
    ReadOnly Property RaisedByContactID_DebtorArchive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RaisedByContactID_DebtorArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' SchoolArchive flag of the raised-by contact, returning False in design mode.
    ''' </summary>
    <VSEditor("", "SchoolArchive")> _
    Public ReadOnly Property RaisedByContactID_SchoolArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return RaisedByContactID_ContactLK?.SchoolArchive
        End Get
    End Property
    ReadOnly Property RaisedByContactID_SchoolArchive_Label As String
        Get
            Dim lblStr = ""
            If Me.UserGetLabelDsc("RaisedByContactID_SchoolArchive", lblStr) Then Return lblStr
            Return XperiosLanguage.GetLanguageString("SchoolArchive", "School Archive")
        End Get
    End Property
    ReadOnly Property RaisedByContactID_SchoolArchive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RaisedByContactID_SchoolArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' CentreArchive flag of the raised-by contact, read through the same nullable lookup as the
    ''' other archive flags.
    ''' </summary>
    <VSEditor("", "CentreArchive")> _
    Public ReadOnly Property RaisedByContactID_CentreArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return RaisedByContactID_ContactLK?.CentreArchive
        End Get
    End Property
    ReadOnly Property RaisedByContactID_CentreArchive_Label As String
        Get
            Dim lblStr = ""
            If Me.UserGetLabelDsc("RaisedByContactID_CentreArchive", lblStr) Then Return lblStr
            Return XperiosLanguage.GetLanguageString("CentreArchive", "Centre Archive")
        End Get
    End Property
    ''' <summary>
    ''' Shown in every view mode unless UserCodeCheckVisibility returns Hide or some value outside
    ''' the three it handles.
    ''' </summary>
    ReadOnly Property RaisedByContactID_CentreArchive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RaisedByContactID_CentreArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' TeacherArchive flag of the raised-by contact. Its label falls back to "Teacher Archive".
    ''' </summary>
    <VSEditor("", "TeacherArchive")> _
    Public ReadOnly Property RaisedByContactID_TeacherArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return RaisedByContactID_ContactLK?.TeacherArchive
        End Get
    End Property
    ReadOnly Property RaisedByContactID_TeacherArchive_Label As String
        Get
            Dim lblStr = ""
            If Me.UserGetLabelDsc("RaisedByContactID_TeacherArchive", lblStr) Then Return lblStr
            Return XperiosLanguage.GetLanguageString("TeacherArchive", "Teacher Archive")
        End Get
    End Property
    ReadOnly Property RaisedByContactID_TeacherArchive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RaisedByContactID_TeacherArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' BookerArchive flag of the raised-by contact. Its design-mode value is False, like the other
    ''' flags.
    ''' </summary>
    <VSEditor("", "BookerArchive")> _
    Public ReadOnly Property RaisedByContactID_BookerArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return RaisedByContactID_ContactLK?.BookerArchive
        End Get
    End Property
    ReadOnly Property RaisedByContactID_BookerArchive_Label As String
        Get
            Dim lblStr = ""
            If Me.UserGetLabelDsc("RaisedByContactID_BookerArchive", lblStr) Then Return lblStr
            Return XperiosLanguage.GetLanguageString("BookerArchive", "Booker Archive")
        End Get
    End Property
    ReadOnly Property RaisedByContactID_BookerArchive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RaisedByContactID_BookerArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' PupilArchive flag of the raised-by contact. It has a label and always-visible rule like the
    ''' other archive flags.
    ''' </summary>
    <VSEditor("", "PupilArchive")> _
    Public ReadOnly Property RaisedByContactID_PupilArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return RaisedByContactID_ContactLK?.PupilArchive
        End Get
    End Property
    ReadOnly Property RaisedByContactID_PupilArchive_Label As String
        Get
            Dim lblStr = ""
            If Me.UserGetLabelDsc("RaisedByContactID_PupilArchive", lblStr) Then Return lblStr
            Return XperiosLanguage.GetLanguageString("PupilArchive", "Pupil Archive")
        End Get
    End Property
    ReadOnly Property RaisedByContactID_PupilArchive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RaisedByContactID_PupilArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' RepairerArchive flag of the raised-by contact. The value, label and visibility all use the
    ''' key RaisedByContactID_RepairerArchive with user hooks.
    ''' </summary>
    <VSEditor("", "RepairerArchive")> _
    Public ReadOnly Property RaisedByContactID_RepairerArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return RaisedByContactID_ContactLK?.RepairerArchive
        End Get
    End Property
    ReadOnly Property RaisedByContactID_RepairerArchive_Label As String
        Get
            Dim lblStr = ""
            If Me.UserGetLabelDsc("RaisedByContactID_RepairerArchive", lblStr) Then Return lblStr
            Return XperiosLanguage.GetLanguageString("RepairerArchive", "Repairer Archive")
        End Get
    End Property
    ReadOnly Property RaisedByContactID_RepairerArchive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RaisedByContactID_RepairerArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' CustomerArchive flag of the raised-by contact. It is the last Boolean in this region before
    ''' the account and area fields.
    ''' </summary>
    <VSEditor("", "CustomerArchive")> _
    Public ReadOnly Property RaisedByContactID_CustomerArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return RaisedByContactID_ContactLK?.CustomerArchive
        End Get
    End Property
    ReadOnly Property RaisedByContactID_CustomerArchive_Label As String
        Get
            Dim lblStr = ""
            If Me.UserGetLabelDsc("RaisedByContactID_CustomerArchive", lblStr) Then Return lblStr
            Return XperiosLanguage.GetLanguageString("CustomerArchive", "Customer Archive")
        End Get
    End Property
    ReadOnly Property RaisedByContactID_CustomerArchive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RaisedByContactID_CustomerArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Account number of the raised-by contact, with a 30-character limit given in the attribute.
    ''' Design mode shows a bracketed placeholder.
    ''' </summary>
    <VSEditor("", "AccountNo", MaxLength:=30)> _
    Public ReadOnly Property RaisedByContactID_AccountNo As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AccountNo Value)"
            Return RaisedByContactID_ContactLK?.AccountNo
        End Get
    End Property
    ReadOnly Property RaisedByContactID_AccountNo_Label As String
        Get
            Dim lblStr = ""
            If Me.UserGetLabelDsc("RaisedByContactID_AccountNo", lblStr) Then Return lblStr
            Return XperiosLanguage.GetLanguageString("AccountNo", "Account No")
        End Get
    End Property
    ''' <summary>
    ''' In Form mode the account number is hidden when it is Nothing or "". Elsewhere it is shown
    ''' unless user code hides it.
    ''' </summary>
    ReadOnly Property RaisedByContactID_AccountNo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RaisedByContactID_AccountNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewMode.Form
                            ' This uses the same VB rule as Tags: a missing contact makes the
                            ' value Nothing, which equals "" here, so the field is hidden.
                            If RaisedByContactID_AccountNo = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' An Integer customer number read from the raised-by contact. Zero counts as "no number" for
    ''' Form-mode visibility.
    ''' </summary>
    <VSEditor("", "CustomerNo")> _
    Public ReadOnly Property RaisedByContactID_CustomerNo As Integer
        Get
            ' Design mode returns 1, which is non-zero, so the field stays visible in a Form-mode
            ' designer.
            If Bootstrapper.IsDesignMode Then Return 1
            Return RaisedByContactID_ContactLK?.CustomerNo
        End Get
    End Property
    ReadOnly Property RaisedByContactID_CustomerNo_Label As String
        Get
            Dim lblStr = ""
            If Me.UserGetLabelDsc("RaisedByContactID_CustomerNo", lblStr) Then Return lblStr
            Return XperiosLanguage.GetLanguageString("CustomerNo", "Customer No")
        End Get
    End Property
    ''' <summary>
    ''' Because the value is an Integer and not a nullable, the emptiness test below compares
    ''' against 0 instead of checking HasValue.
    ''' </summary>
    ReadOnly Property RaisedByContactID_CustomerNo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RaisedByContactID_CustomerNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewMode.Form
                            ' A customer number of 0 hides the field in Form mode. Any other
                            ' value, including a negative one, shows it.
                            If RaisedByContactID_CustomerNo = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' A nullable Guid area reference. The value is shown only as it is stored, with no formatting
    ''' property, and visibility depends only on whether it is present.
    ''' </summary>
    <VSEditor("tblSchool", "SchoolArea")> _
    Public ReadOnly Property RaisedByContactID_SchoolArea As Guid?
        Get
            ' Design mode returns a parsed fixed Guid, so HasValue is True and the field is
            ' visible in a Form-mode designer.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return RaisedByContactID_ContactLK?.SchoolArea
        End Get
    End Property
    ReadOnly Property RaisedByContactID_SchoolArea_Label As String
        Get
            Dim lblStr = ""
            If Me.UserGetLabelDsc("RaisedByContactID_SchoolArea", lblStr) Then Return lblStr
            Return XperiosLanguage.GetLanguageString("SchoolArea", "School Area")
        End Get
    End Property
    ''' <summary>
    ''' In Form mode SchoolArea is hidden when the Guid is Nothing, whether the contact has no area
    ''' or no contact is loaded.
    ''' </summary>
    ReadOnly Property RaisedByContactID_SchoolArea_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RaisedByContactID_SchoolArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewMode.Form
                            ' HasValue is used here because Guid? has no empty-string form. A
                            ' present Guid of any value counts as filled.
                            If RaisedByContactID_SchoolArea.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' CentreArea follows the same rules as SchoolArea: a nullable Guid from the raised-by lookup,
    ''' hidden in Form mode when absent.
    ''' </summary>
    <VSEditor("tblSchool", "CentreArea")> _
    Public ReadOnly Property RaisedByContactID_CentreArea As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return RaisedByContactID_ContactLK?.CentreArea
        End Get
    End Property
    ReadOnly Property RaisedByContactID_CentreArea_Label As String
        Get
            Dim lblStr = ""
            If Me.UserGetLabelDsc("RaisedByContactID_CentreArea", lblStr) Then Return lblStr
            Return XperiosLanguage.GetLanguageString("CentreArea", "Centre Area")
        End Get
    End Property
    ''' <summary>
    ''' The Form-mode test below checks only presence. It does not look at what the Guid is.
    ''' </summary>
    ReadOnly Property RaisedByContactID_CentreArea_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RaisedByContactID_CentreArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewMode.Form
                            If RaisedByContactID_CentreArea.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' TeacherArea is the third nullable Guid area on the raised-by contact and follows the same
    ''' design-mode and visibility rules as SchoolArea and CentreArea.
    ''' </summary>
    <VSEditor("tblSchool", "TeacherArea")> _
    Public ReadOnly Property RaisedByContactID_TeacherArea As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return RaisedByContactID_ContactLK?.TeacherArea
        End Get
    End Property
    ReadOnly Property RaisedByContactID_TeacherArea_Label As String
        Get
            Dim lblStr = ""
            If Me.UserGetLabelDsc("RaisedByContactID_TeacherArea", lblStr) Then Return lblStr
            Return XperiosLanguage.GetLanguageString("TeacherArea", "Teacher Area")
        End Get
    End Property
    ReadOnly Property RaisedByContactID_TeacherArea_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RaisedByContactID_TeacherArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewMode.Form
                            If RaisedByContactID_TeacherArea.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' School name of the raised-by contact, with a 100-character limit in the attribute. Its empty
    ''' test in Form mode treats Nothing and "" the same.
    ''' </summary>
    <VSEditor("", "SchoolName", MaxLength:=100)> _
    Public ReadOnly Property RaisedByContactID_SchoolName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SchoolName Value)"
            Return RaisedByContactID_ContactLK?.SchoolName
        End Get
    End Property
    ReadOnly Property RaisedByContactID_SchoolName_Label As String
        Get
            Dim lblStr = ""
            If Me.UserGetLabelDsc("RaisedByContactID_SchoolName", lblStr) Then Return lblStr
            Return XperiosLanguage.GetLanguageString("SchoolName", "School Name")
        End Get
    End Property
    ''' <summary>
    ''' This is the last raised-by visibility rule. It hides an empty school name in Form mode and
    ''' shows it otherwise.
    ''' </summary>
    ReadOnly Property RaisedByContactID_SchoolName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RaisedByContactID_SchoolName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewMode.Form
                            ' A school name made only of spaces is not equal to "", so it still
                            ' counts as filled and stays visible.
                            If RaisedByContactID_SchoolName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "RelatesToContactID Encapsulated Properties"

    ''' <summary>
    ''' The second region reads through RelatesToContactID_ContactLK instead of the raised-by
    ''' lookup. Property names carry the RelatesToContactID_ prefix, so the two contacts' fields
    ''' never clash.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)> _
    Public ReadOnly Property RelatesToContactID_ContactName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ContactName Value)"
            ' Returns Nothing when the relates-to contact is not loaded. The _Visible property
            ' below then treats it as empty.
            Return RelatesToContactID_ContactLK?.ContactName
        End Get
    End Property
    ReadOnly Property RelatesToContactID_ContactName_Label As String
        Get
            Dim lblStr = ""
            If Me.UserGetLabelDsc("RelatesToContactID_ContactName", lblStr) Then Return lblStr
            Return XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
        End Get
    End Property
    ''' <summary>
    ''' The user hook key starts with RelatesToContactID_, so a rule written for the raised-by
    ''' contact's ContactName does not apply here.
    ''' </summary>
    ReadOnly Property RelatesToContactID_ContactName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RelatesToContactID_ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewMode.Form
                            ' An empty or missing contact name hides the field only in Form mode.
                            ' Other view modes show it.
                            If RelatesToContactID_ContactName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Individual is a Boolean flag of the relates-to contact. Design mode shows it as False, and
    ''' its visibility does not depend on the value.
    ''' </summary>
    <VSEditor("tblContact", "Individual")> _
    Public ReadOnly Property RelatesToContactID_Individual As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return RelatesToContactID_ContactLK?.Individual
        End Get
    End Property
    ReadOnly Property RelatesToContactID_Individual_Label As String
        Get
            Dim lblStr = ""
            If Me.UserGetLabelDsc("RelatesToContactID_Individual", lblStr) Then Return lblStr
            Return XperiosLanguage.GetLanguageString("Individual", "Individual")
        End Get
    End Property
    ''' <summary>
    ''' With no user override, the flag is visible in every view mode, because there is no empty
    ''' state to hide.
    ''' </summary>
    ReadOnly Property RelatesToContactID_Individual_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RelatesToContactID_Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Title of the relates-to contact, limited to 10 characters by the attribute. It is hidden in
    ''' Form mode when empty.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)> _
    Public ReadOnly Property RelatesToContactID_Title As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Title Value)"
            Return RelatesToContactID_ContactLK?.Title
        End Get
    End Property
    ReadOnly Property RelatesToContactID_Title_Label As String
        Get
            Dim lblStr = ""
            If Me.UserGetLabelDsc("RelatesToContactID_Title", lblStr) Then Return lblStr
            Return XperiosLanguage.GetLanguageString("Title", "Title")
        End Get
    End Property
    ''' <summary>
    ''' The same Form-mode rule as ContactName: Nothing or "" hides the field, and any other text
    ''' shows it.
    ''' </summary>
    ReadOnly Property RelatesToContactID_Title_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RelatesToContactID_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewMode.Form
                            ' A missing relates-to contact also lands here, because the value is
                            ' then Nothing, which VB treats as equal to "".
                            If RelatesToContactID_Title = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' First name of the relates-to contact, limited to 30 characters. Unlike the other fields, it
    ''' has a value and a label but no _Visible property in this region.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)> _
    Public ReadOnly Property RelatesToContactID_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            Return RelatesToContactID_ContactLK?.FirstName
        End Get
    End Property
    ''' <summary>
    ''' The label falls back to the shared key "FirstName" with the default text "First Name" when
    ''' user code supplies nothing.
    ''' </summary>
    ReadOnly Property RelatesToContactID_FirstName_Label As String
        Get
            Dim lblStr = ""
            ' The hook key is the prefixed name, so a label override can apply to the relates-to
            ' first name alone.
            If Me.UserGetLabelDsc("RelatesToContactID_FirstName", lblStr) Then Return lblStr
            Return XperiosLanguage.GetLanguageString("FirstName", "First Name")
        End Get
    End Property

#End Region

End Class
