' Exposes read-only form fields of the invite's linked pupil record to the view, each read from
' PupilID_PupilLK through null-conditional access, so an unloaded lookup gives Nothing or False
' instead of throwing. Most fields come as a group: a value getter, a _Label getter, a _Visible
' getter and, for dates, a _Formatted getter. The label, visibility and formatting getters first
' ask an override method on the base class and use their own default only when it gives no answer.
' Each value getter returns fixed sample data while Bootstrapper.IsDesignMode is set. No state is
' held here, so every read recomputes from PupilID_PupilLK and ViewMode.
Option Strict Off
Imports Tortenix.Xperios.Client
Imports System.Threading
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core

Partial Public Class TuitionInviteViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Form Objects"

    ''' <summary>
    ''' The value this getter tests is declared outside this file. In Browse mode it is checked with
    ''' Is Nothing rather than compared to "", so any non-Nothing value makes the field visible.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2RelationshipType_Visible As Boolean
        Get

            ' The key passed to UserCodeCheckVisibility is the field's property name without the
            ' _Visible suffix. The _Label and _Formatted getters for the same field use the same
            ' key, so one name identifies a field across all its override lookups.
            Select Case UserCodeCheckVisibility("PupilID_Contact2RelationshipType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Notspecified means the override has no verdict. The field is then always shown
                ' outside Browse mode, and in Browse mode it is shown only when it holds a value.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            Return If(PupilID_Contact2RelationshipType Is Nothing, False, True)
                        Case Else
                            Return True
                    End Select
                ' Any other result from UserCodeCheckVisibility hides the field, so an enum member
                ' with no case here falls through to False.
                Case Else : Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' The attribute arguments name the column and a MaxLength of 250. The getter does not apply
    ''' that limit itself and returns whatever the lookup holds.
    ''' </summary>
    <VSEditor("tblPupil", "EducationEstablishment", MaxLength:=250)>
    Public ReadOnly Property PupilID_EducationEstablishment As String
        Get
            ' In design mode the getter returns a fixed text built from the column name, so the
            ' field has something to display without a loaded PupilID_PupilLK.
            If Bootstrapper.IsDesignMode Then Return "(EducationEstablishment Value)"
            ' If PupilID_PupilLK is Nothing, ?. short-circuits and the property returns Nothing.
            ' The Browse-mode visibility test then treats that as empty.
            Return PupilID_PupilLK?.EducationEstablishment
        End Get
    End Property

    ''' <summary>
    ''' Label resolution comes in two steps. The user-level label from UserGetLabelDsc wins, and the
    ''' language-string lookup is used only when it returns False.
    ''' </summary>
    Public ReadOnly Property PupilID_EducationEstablishment_Label As String
        Get
            Dim foundValue As String = ""
            ' foundValue starts as "" and is passed in for UserGetLabelDsc to fill. When that call
            ' returns False, whatever it left there is replaced by the GetLanguageString result
            ' for the key "EducationEstablishment", with the readable text given as the second
            ' argument.
            If Me.UserGetLabelDsc("PupilID_EducationEstablishment", foundValue) = False Then foundValue = XperiosLanguage.GetLanguageString("EducationEstablishment", "Education Establishment")
            Return foundValue
        End Get
    End Property

    ''' <summary>
    ''' The visibility rules match the other _Visible getters. Only the Browse-mode emptiness test
    ''' depends on the field's type.
    ''' </summary>
    Public ReadOnly Property PupilID_EducationEstablishment_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("PupilID_EducationEstablishment")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' In VB, comparing a String to "" with = is also True when the string
                            ' is Nothing. A missing lookup and an empty column therefore both hide
                            ' the field in Browse mode: Nothing gives False, "Riverside" gives
                            ' True.
                            Return If(PupilID_EducationEstablishment = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' The value is a nullable Date, so "no date recorded" and "no pupil loaded" both come through
    ''' as Nothing.
    ''' </summary>
    <VSEditor("tblPupil", "ContactShareInfoQuestionDate")>
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate As Date?
        Get
            ' With Option Strict Off, this string literal is converted to Date? at run time rather
            ' than rejected at compile time. The conversion depends on how the text parses.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            Return PupilID_PupilLK?.ContactShareInfoQuestionDate
        End Get
    End Property

    ''' <summary>
    ''' The _Formatted getter turns the nullable date into display text. An override gets the first
    ''' chance, then the fixed dd-MMM-yy pattern is applied, and a Nothing date gives "".
    ''' </summary>
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Formatted As String
        Get
            Dim foundValue As String = ""
            ' When UserGetFormattedValue returns True, the text it placed in foundValue is
            ' returned unchanged, and the built-in date format below is skipped.
            If Me.UserGetFormattedValue("PupilID_ContactShareInfoQuestionDate", foundValue) = False Then
                If (Me.PupilID_ContactShareInfoQuestionDate Is Nothing) = False Then
                    ' The pattern is read with the current thread's UI culture, so month
                    ' abbreviations follow the user's language. For example, 5 March 2021 under an
                    ' English UI culture becomes "05-Mar-21".
                    foundValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PupilID_ContactShareInfoQuestionDate)
                End If
            End If
            ' If there was no override and the date is Nothing, this returns the initial "" rather
            ' than Nothing, so a bound text control always gets a string.
            Return foundValue
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the key "ContactShareInfoQuestionDate" when UserGetLabelDsc has no label for
    ''' this field.
    ''' </summary>
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Label As String
        Get
            Dim foundValue As String = ""
            If Me.UserGetLabelDsc("PupilID_ContactShareInfoQuestionDate", foundValue) = False Then foundValue = XperiosLanguage.GetLanguageString("ContactShareInfoQuestionDate", "Contact Share Info Question Date")
            Return foundValue
        End Get
    End Property

    ''' <summary>
    ''' Because the value is Date?, the Browse-mode test is Is Nothing. Any stored date, however
    ''' old, counts as present.
    ''' </summary>
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("PupilID_ContactShareInfoQuestionDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' In Browse mode, Nothing hides the field and any Date value shows it.
                            ' The _Formatted text is not consulted here.
                            Return If(PupilID_ContactShareInfoQuestionDate Is Nothing, False, True)
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' The value is a plain Boolean rather than Boolean?, so a missing lookup cannot be told apart
    ''' from a stored False.
    ''' </summary>
    <VSEditor("tblPupil", "Contact1ShareInfoAllowed")>
    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' PupilID_PupilLK?.Contact1ShareInfoAllowed gives a nullable Boolean. The two-argument
            ' If turns Nothing, which means no pupil is loaded, into False.
            Return If(PupilID_PupilLK?.Contact1ShareInfoAllowed, False)
        End Get
    End Property

    ''' <summary>
    ''' Resolves the label in the same order as the other label getters, with the key
    ''' "Contact1ShareInfoAllowed" as the fallback.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed_Label As String
        Get
            Dim foundValue As String = ""
            If Me.UserGetLabelDsc("PupilID_Contact1ShareInfoAllowed", foundValue) = False Then foundValue = XperiosLanguage.GetLanguageString("Contact1ShareInfoAllowed", "Contact 1 Share Info Allowed")
            Return foundValue
        End Get
    End Property

    ''' <summary>
    ''' Unlike the nullable fields, this flag has no emptiness test in Browse mode, because its
    ''' getter never yields Nothing.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("PupilID_Contact1ShareInfoAllowed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' Both ViewMode branches return True, so with no override the flag is
                            ' shown in every mode, including when its value is False. Only a Hide
                            ' verdict or an unlisted enum result hides it.
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' This second sharing flag behaves like Contact1ShareInfoAllowed: in design mode it is False,
    ''' and with no lookup it is False.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2ShareInfoAllowed")>
    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' The coalescing If is needed because ?. on a Boolean member produces Boolean?, which
            ' cannot be returned from this Boolean property under the null case.
            Return If(PupilID_PupilLK?.Contact2ShareInfoAllowed, False)
        End Get
    End Property

    ''' <summary>
    ''' Gets its label from UserGetLabelDsc first and otherwise from the language key
    ''' "Contact2ShareInfoAllowed".
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed_Label As String
        Get
            Dim foundValue As String = ""
            If Me.UserGetLabelDsc("PupilID_Contact2ShareInfoAllowed", foundValue) = False Then foundValue = XperiosLanguage.GetLanguageString("Contact2ShareInfoAllowed", "Contact 2 Share Info Allowed")
            Return foundValue
        End Get
    End Property

    ''' <summary>
    ''' Follows the same always-visible rule as the other Boolean flag under Notspecified.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("PupilID_Contact2ShareInfoAllowed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' The Browse branch returns True whatever the value, as in the Else
                            ' branch.
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' The attribute declares a MaxLength of 3 for this code. The getter passes the stored text
    ''' through without trimming or validating it.
    ''' </summary>
    <VSEditor("tblPupil", "NationalityCode", MaxLength:=3)>
    Public ReadOnly Property PupilID_NationalityCode As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(NationalityCode Value)"
            ' Returns Nothing when no pupil lookup is loaded.
            Return PupilID_PupilLK?.NationalityCode
        End Get
    End Property

    ''' <summary>
    ''' Uses the language key "NationalityCode" when no user label is found.
    ''' </summary>
    Public ReadOnly Property PupilID_NationalityCode_Label As String
        Get
            Dim foundValue As String = ""
            If Me.UserGetLabelDsc("PupilID_NationalityCode", foundValue) = False Then foundValue = XperiosLanguage.GetLanguageString("NationalityCode", "Nationality Code")
            Return foundValue
        End Get
    End Property

    ''' <summary>
    ''' In Browse mode the code is hidden when it is Nothing or "". Under any other view mode it is
    ''' shown even if empty.
    ''' </summary>
    Public ReadOnly Property PupilID_NationalityCode_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("PupilID_NationalityCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' The "" comparison also catches Nothing, as it does for the other
                            ' string fields.
                            Return If(PupilID_NationalityCode = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' The value is a Guid? reference rather than text. This getter only passes it through and does
    ''' not resolve it to a display name.
    ''' </summary>
    <VSEditor("tblPupil", "EthnicGroup")>
    Public ReadOnly Property PupilID_EthnicGroup As Guid?
        Get
            ' Design mode returns a fixed parsed Guid, so the property is non-Nothing and passes
            ' the Is Nothing visibility test in the designer.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return PupilID_PupilLK?.EthnicGroup
        End Get
    End Property

    ''' <summary>
    ''' Uses the language key "EthnicGroup" as the label fallback.
    ''' </summary>
    Public ReadOnly Property PupilID_EthnicGroup_Label As String
        Get
            Dim foundValue As String = ""
            If Me.UserGetLabelDsc("PupilID_EthnicGroup", foundValue) = False Then foundValue = XperiosLanguage.GetLanguageString("EthnicGroup", "Ethnic Group")
            Return foundValue
        End Get
    End Property

    ''' <summary>
    ''' Guid-valued fields use the Is Nothing test in Browse mode, because a Guid? cannot be
    ''' compared to "".
    ''' </summary>
    Public ReadOnly Property PupilID_EthnicGroup_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("PupilID_EthnicGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' Any Guid value, including one with all zero digits, counts as
                            ' present here, because only Nothing hides the field.
                            Return If(PupilID_EthnicGroup Is Nothing, False, True)
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' The value is a nullable date of birth. Its display form comes from PupilID_DOB_Formatted
    ''' rather than from this raw value.
    ''' </summary>
    <VSEditor("tblPupil", "DOB")>
    Public ReadOnly Property PupilID_DOB As Date?
        Get
            ' The same run-time string-to-Date conversion as the other design-mode date relies on
            ' Option Strict Off.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            Return PupilID_PupilLK?.DOB
        End Get
    End Property

    ''' <summary>
    ''' Follows the same override-then-pattern order as the other _Formatted getter, so both dates
    ''' display alike unless one has an override.
    ''' </summary>
    Public ReadOnly Property PupilID_DOB_Formatted As String
        Get
            Dim foundValue As String = ""
            If Me.UserGetFormattedValue("PupilID_DOB", foundValue) = False Then
                If (Me.PupilID_DOB Is Nothing) = False Then
                    ' The two-digit year pattern drops the century. For example, a birth date of
                    ' 14 July 1998 shows as "14-Jul-98".
                    foundValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PupilID_DOB)
                End If
            End If
            Return foundValue
        End Get
    End Property

    ''' <summary>
    ''' The fallback language entry has key and default text both "DOB".
    ''' </summary>
    Public ReadOnly Property PupilID_DOB_Label As String
        Get
            Dim foundValue As String = ""
            If Me.UserGetLabelDsc("PupilID_DOB", foundValue) = False Then foundValue = XperiosLanguage.GetLanguageString("DOB", "DOB")
            Return foundValue
        End Get
    End Property

    ''' <summary>
    ''' In Browse mode a pupil without a recorded birth date has this field hidden. In other modes
    ''' it stays visible.
    ''' </summary>
    Public ReadOnly Property PupilID_DOB_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("PupilID_DOB")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' The test uses the raw PupilID_DOB, not the formatted text. A date
                            ' that formats to an unexpected string still counts as present.
                            Return If(PupilID_DOB Is Nothing, False, True)
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' The value is a Guid? reference, treated like EthnicGroup.
    ''' </summary>
    <VSEditor("tblPupil", "Gender")>
    Public ReadOnly Property PupilID_Gender As Guid?
        Get
            ' The fixed Guid keeps the designer showing a non-Nothing value.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return PupilID_PupilLK?.Gender
        End Get
    End Property

    ''' <summary>
    ''' Uses the language key "Gender" when UserGetLabelDsc returns False.
    ''' </summary>
    Public ReadOnly Property PupilID_Gender_Label As String
        Get
            Dim foundValue As String = ""
            If Me.UserGetLabelDsc("PupilID_Gender", foundValue) = False Then foundValue = XperiosLanguage.GetLanguageString("Gender", "Gender")
            Return foundValue
        End Get
    End Property

    ''' <summary>
    ''' Hides the field in Browse mode only when the Guid is Nothing.
    ''' </summary>
    Public ReadOnly Property PupilID_Gender_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("PupilID_Gender")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' Nothing hides the field in Browse mode; any Guid shows it.
                            Return If(PupilID_Gender Is Nothing, False, True)
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' The attribute names tblContact with a MaxLength of 30, but the value is still read through
    ''' PupilID_PupilLK like the tblPupil fields.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property PupilID_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            ' With no lookup loaded this returns Nothing, which the visibility getter treats as
            ' empty.
            Return PupilID_PupilLK?.FirstName
        End Get
    End Property

    ''' <summary>
    ''' Uses the language key "FirstName" as the fallback label.
    ''' </summary>
    Public ReadOnly Property PupilID_FirstName_Label As String
        Get
            Dim foundValue As String = ""
            If Me.UserGetLabelDsc("PupilID_FirstName", foundValue) = False Then foundValue = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            Return foundValue
        End Get
    End Property

    ''' <summary>
    ''' Follows the string visibility rule: Hide or Show override first, then emptiness decides in
    ''' Browse mode only.
    ''' </summary>
    Public ReadOnly Property PupilID_FirstName_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("PupilID_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' For example, a FirstName of " " is not equal to "", so a
                            ' whitespace-only name still shows in Browse mode.
                            Return If(PupilID_FirstName = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' The address fields from here on share one pattern: a tblContact column, a MaxLength of 50
    ''' except PostCode and CountryCode, design-mode sample text, and hiding when empty in Browse
    ''' mode.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property PupilID_AddressLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine1 Value)"
            Return PupilID_PupilLK?.AddressLine1
        End Get
    End Property

    ''' <summary>
    ''' Uses the language key "AddressLine1" when no user label exists.
    ''' </summary>
    Public ReadOnly Property PupilID_AddressLine1_Label As String
        Get
            Dim foundValue As String = ""
            If Me.UserGetLabelDsc("PupilID_AddressLine1", foundValue) = False Then foundValue = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            Return foundValue
        End Get
    End Property

    ''' <summary>
    ''' Each address line is hidden on its own, so in Browse mode a blank line drops out without
    ''' affecting the others.
    ''' </summary>
    Public ReadOnly Property PupilID_AddressLine1_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("PupilID_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' Both Nothing and "" hide the line, through VB's string equality.
                            Return If(PupilID_AddressLine1 = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' The second address line has the same 50-character MaxLength in its attribute.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property PupilID_AddressLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine2 Value)"
            Return PupilID_PupilLK?.AddressLine2
        End Get
    End Property

    ''' <summary>
    ''' The fallback label key is "AddressLine2".
    ''' </summary>
    Public ReadOnly Property PupilID_AddressLine2_Label As String
        Get
            Dim foundValue As String = ""
            If Me.UserGetLabelDsc("PupilID_AddressLine2", foundValue) = False Then foundValue = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            Return foundValue
        End Get
    End Property

    ''' <summary>
    ''' With no override, this line is shown in all non-Browse modes even when empty.
    ''' </summary>
    Public ReadOnly Property PupilID_AddressLine2_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("PupilID_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' For example, an AddressLine2 of Nothing for a single-line address
                            ' makes this return False in Browse mode.
                            Return If(PupilID_AddressLine2 = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Town is read the same way as the address lines.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property PupilID_Town As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Town Value)"
            Return PupilID_PupilLK?.Town
        End Get
    End Property

    ''' <summary>
    ''' The fallback label key is "Town".
    ''' </summary>
    Public ReadOnly Property PupilID_Town_Label As String
        Get
            Dim foundValue As String = ""
            If Me.UserGetLabelDsc("PupilID_Town", foundValue) = False Then foundValue = XperiosLanguage.GetLanguageString("Town", "Town")
            Return foundValue
        End Get
    End Property

    ''' <summary>
    ''' Applies the same string visibility rule keyed by "PupilID_Town".
    ''' </summary>
    Public ReadOnly Property PupilID_Town_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("PupilID_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' An empty or missing town hides the field only in Browse mode.
                            Return If(PupilID_Town = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' County is read through the same lookup with a 50-character attribute limit.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property PupilID_County As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(County Value)"
            Return PupilID_PupilLK?.County
        End Get
    End Property

    ''' <summary>
    ''' The fallback label key is "County".
    ''' </summary>
    Public ReadOnly Property PupilID_County_Label As String
        Get
            Dim foundValue As String = ""
            If Me.UserGetLabelDsc("PupilID_County", foundValue) = False Then foundValue = XperiosLanguage.GetLanguageString("County", "County")
            Return foundValue
        End Get
    End Property

    ''' <summary>
    ''' Applies the same string visibility rule keyed by "PupilID_County".
    ''' </summary>
    Public ReadOnly Property PupilID_County_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("PupilID_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' Nothing or "" gives False in Browse mode.
                            Return If(PupilID_County = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' The attribute gives PostCode a MaxLength of 10. The getter returns the stored text without
    ''' normalising its spacing or case.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property PupilID_PostCode As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PostCode Value)"
            Return PupilID_PupilLK?.PostCode
        End Get
    End Property

    ''' <summary>
    ''' The fallback label key is "PostCode".
    ''' </summary>
    Public ReadOnly Property PupilID_PostCode_Label As String
        Get
            Dim foundValue As String = ""
            If Me.UserGetLabelDsc("PupilID_PostCode", foundValue) = False Then foundValue = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            Return foundValue
        End Get
    End Property

    ''' <summary>
    ''' Applies the same string visibility rule keyed by "PupilID_PostCode".
    ''' </summary>
    Public ReadOnly Property PupilID_PostCode_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("PupilID_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' Only an exactly empty or Nothing post code hides the field in Browse
                            ' mode.
                            Return If(PupilID_PostCode = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' CountryCode carries a MaxLength of 3 in its attribute, like NationalityCode, and is passed
    ''' through as stored.
    ''' </summary>
    <VSEditor("tblContact", "CountryCode", MaxLength:=3)>
    Public ReadOnly Property PupilID_CountryCode As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(CountryCode Value)"
            Return PupilID_PupilLK?.CountryCode
        End Get
    End Property

    ''' <summary>
    ''' The fallback label key is "CountryCode".
    ''' </summary>
    Public ReadOnly Property PupilID_CountryCode_Label As String
        Get
            Dim foundValue As String = ""
            If Me.UserGetLabelDsc("PupilID_CountryCode", foundValue) = False Then foundValue = XperiosLanguage.GetLanguageString("CountryCode", "Country Code")
            Return foundValue
        End Get
    End Property

    ''' <summary>
    ''' Applies the same string visibility rule keyed by "PupilID_CountryCode".
    ''' </summary>
    Public ReadOnly Property PupilID_CountryCode_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("PupilID_CountryCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' Nothing or "" hides the field in Browse mode.
                            Return If(PupilID_CountryCode = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' The attribute declares a MaxLength of 100. The getter does not check the address format.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property PupilID_Email As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Email Value)"
            Return PupilID_PupilLK?.Email
        End Get
    End Property

    ''' <summary>
    ''' The fallback label key is "Email".
    ''' </summary>
    Public ReadOnly Property PupilID_Email_Label As String
        Get
            Dim foundValue As String = ""
            If Me.UserGetLabelDsc("PupilID_Email", foundValue) = False Then foundValue = XperiosLanguage.GetLanguageString("Email", "Email")
            Return foundValue
        End Get
    End Property

    ''' <summary>
    ''' Applies the same string visibility rule keyed by "PupilID_Email".
    ''' </summary>
    Public ReadOnly Property PupilID_Email_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("PupilID_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' A missing email hides the field in Browse mode but stays visible for
                            ' editing in other modes.
                            Return If(PupilID_Email = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' The attribute declares a MaxLength of 20, and the number is returned as the stored text.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property PupilID_Mobile1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Mobile1 Value)"
            Return PupilID_PupilLK?.Mobile1
        End Get
    End Property

    ''' <summary>
    ''' The fallback label key is "Mobile1".
    ''' </summary>
    Public ReadOnly Property PupilID_Mobile1_Label As String
        Get
            Dim foundValue As String = ""
            If Me.UserGetLabelDsc("PupilID_Mobile1", foundValue) = False Then foundValue = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            Return foundValue
        End Get
    End Property

    ''' <summary>
    ''' Applies the same string visibility rule keyed by "PupilID_Mobile1".
    ''' </summary>
    Public ReadOnly Property PupilID_Mobile1_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("PupilID_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' Nothing or "" hides the field in Browse mode.
                            Return If(PupilID_Mobile1 = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Like Mobile1, this is a 20-character text field passed through unchanged.
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property PupilID_LandLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LandLine1 Value)"
            Return PupilID_PupilLK?.LandLine1
        End Get
    End Property

    ''' <summary>
    ''' The fallback label key is "LandLine1".
    ''' </summary>
    Public ReadOnly Property PupilID_LandLine1_Label As String
        Get
            Dim foundValue As String = ""
            If Me.UserGetLabelDsc("PupilID_LandLine1", foundValue) = False Then foundValue = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            Return foundValue
        End Get
    End Property

    ''' <summary>
    ''' Applies the same string visibility rule keyed by "PupilID_LandLine1".
    ''' </summary>
    Public ReadOnly Property PupilID_LandLine1_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("PupilID_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' Nothing or "" hides the field in Browse mode.
                            Return If(PupilID_LandLine1 = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' The value is a Guid? identifier read from the contact columns. Like the other Guid fields,
    ''' it is only passed through.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property PupilID_ZendevioContactID As Guid?
        Get
            ' Design mode returns a fixed parsed Guid rather than Nothing.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return PupilID_PupilLK?.ZendevioContactID
        End Get
    End Property

    ''' <summary>
    ''' The fallback label key is "ZendevioContactID".
    ''' </summary>
    Public ReadOnly Property PupilID_ZendevioContactID_Label As String
        Get
            Dim foundValue As String = ""
            If Me.UserGetLabelDsc("PupilID_ZendevioContactID", foundValue) = False Then foundValue = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            Return foundValue
        End Get
    End Property

    ''' <summary>
    ''' Applies the Guid visibility rule, where Is Nothing decides in Browse mode.
    ''' </summary>
    Public ReadOnly Property PupilID_ZendevioContactID_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("PupilID_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' Nothing hides the field in Browse mode; any Guid value shows it.
                            Return If(PupilID_ZendevioContactID Is Nothing, False, True)
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' The value is a non-nullable Boolean read from the contact columns.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property PupilID_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' The coalescing If maps a missing lookup to False, so with no pupil loaded the flag
            ' reads as not set.
            Return If(PupilID_PupilLK?.BlockAllCommunication, False)
        End Get
    End Property

    ''' <summary>
    ''' Label lookup follows the same two-step order as the other fields.
    ''' </summary>
    Public ReadOnly Property PupilID_BlockAllCommunication_Label As String
        Get
            Dim foundValue As String = ""
            ' When UserGetLabelDsc returns False, the label comes from the language key
            ' "BlockAllCommunication".
            If Me.UserGetLabelDsc("PupilID_BlockAllCommunication", foundValue) = False Then foundValue = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            Return foundValue
        End Get
    End Property

#End Region

End Class
