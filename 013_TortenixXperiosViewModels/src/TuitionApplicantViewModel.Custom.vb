' Exposes read-only display values for the pupil linked to a tuition applicant, reading each one
' through PupilID_PupilLK and pairing it with a _Label property, most with a _Visible property,
' and the two dates with a _Formatted string. Every value getter first checks
' Bootstrapper.IsDesignMode and returns a fixed literal there; otherwise it reads the linked
' record with ?. so that a missing record yields Nothing, or False for the two Boolean flags.
' Labels and formatted dates ask the user hooks UserGetLabelDsc and UserGetFormattedValue first,
' and fall back to XperiosLanguage or a culture-aware format string only when the hook returns
' False. Visibility follows the same order: UserCodeCheckVisibility can force Hide or Show, and
' only when it answers Notspecified does ViewMode decide, hiding empty values in Detail mode. None
' of these properties has a setter or keeps state of its own, so they can be read in any order and
' are recomputed on every read.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models.ModelBase

Partial Public Class TuitionApplicantViewModel
    Inherits PupilActivityViewModel

#Region "Pupil Properties"

    ''' <summary>
    ''' Decides whether the first contact's relationship type is shown, using the
    ''' PupilID_Contact1RelationshipType value. In Detail mode it is hidden when that Guid? has no
    ''' value, which is also what happens when PupilID_PupilLK is Nothing.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact1RelationshipType_Visible As Boolean
        Get
            ' The user-level answer is checked before the view mode, so Hide or Show overrides the
            ' mode completely. For example, Show keeps this row visible in Detail mode even when
            ' no relationship type is recorded.
            Select Case UserCodeCheckVisibility("PupilID_Contact1RelationshipType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Notspecified is the only answer that hands the decision to the view mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' In Detail mode the field is shown only when it holds a value. For
                        ' example, with no relationship type recorded, HasValue is False and the
                        ' property returns False.
                        Case Models.ModelBase.ViewModelModeEnum.Detail
                            If (Me.PupilID_Contact1RelationshipType.HasValue = False) Then
                                Return False
                            Else
                                Return True
                            End If
                        ' Every mode other than Detail shows the field whether or not it holds a
                        ' value.
                        Case Else
                            Return True
                    End Select
                ' Any CheckVisibilityEnum value other than the three handled above hides the field
                ' rather than showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute names table tblPupil and column Contact2RelationshipType. The value itself
    ''' comes from the linked pupil object, not from a field of this view model.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2RelationshipType")>
    Public ReadOnly Property PupilID_Contact2RelationshipType As Guid?
        Get
            ' In design mode a fixed Guid is returned and PupilID_PupilLK is never read, so this
            ' getter does not depend on a loaded record there.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' If PupilID_PupilLK is Nothing, ?. yields Nothing, so the Guid? has no value instead
            ' of throwing.
            Return PupilID_PupilLK?.Contact2RelationshipType
        End Get
    End Property

    ''' <summary>
    ''' The label comes from the user hook when it supplies one; otherwise it comes from the
    ''' language lookup.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2RelationshipType_Label As String
        Get
            Dim Label = ""
            ' UserGetLabelDsc is given the property name, including the PupilID_ prefix, and
            ' Label. When it returns True, Label is returned as that call left it. A False result
            ' falls through to the language lookup, which is keyed by the bare column name
            ' instead.
            If (Me.UserGetLabelDsc("PupilID_Contact2RelationshipType", Label) = False) Then
                ' The second argument is the English text passed along with the key
                ' Contact2RelationshipType.
                Label = XperiosLanguage.GetLanguageString("Contact2RelationshipType", "Contact 2 Relationship Type")
            End If
            Return Label
        End Get
    End Property

    ''' <summary>
    ''' Visibility rule for the second contact's relationship type; it has the same precedence as
    ''' the first contact's: user answer, then view mode.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2RelationshipType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Contact2RelationshipType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Models.ModelBase.ViewModelModeEnum.Detail
                            ' In Detail mode a missing Guid, whether unrecorded or because no
                            ' pupil is linked, hides the row.
                            If (Me.PupilID_Contact2RelationshipType.HasValue = False) Then
                                Return False
                            Else
                                Return True
                            End If
                        ' Outside Detail mode the field stays visible even without a value.
                        Case Else
                            Return True
                    End Select
                Case Else
                    ' Unhandled enum values fall to False.
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 250 appears only in the attribute. This getter neither trims nor checks the length
    ''' of the text it returns.
    ''' </summary>
    <VSEditor("tblPupil", "EducationEstablishment", MaxLength:=250)>
    Public ReadOnly Property PupilID_EducationEstablishment As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' The design-mode text is returned verbatim and never reaches the visibility test
                ' below, because that test reads this same property.
                Return "(EducationEstablishment Value)"
            End If
            ' Returns Nothing, not an empty string, when no linked pupil is loaded.
            Return PupilID_PupilLK?.EducationEstablishment
        End Get
    End Property

    Public ReadOnly Property PupilID_EducationEstablishment_Label As String
        Get
            Dim Label = ""
            ' The user label wins if UserGetLabelDsc reports True; otherwise the key
            ' EducationEstablishment is looked up.
            If (Me.UserGetLabelDsc("PupilID_EducationEstablishment", Label) = False) Then
                Label = XperiosLanguage.GetLanguageString("EducationEstablishment", "Education Establishment")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property PupilID_EducationEstablishment_Visible As Boolean
        Get
            ' Same precedence as the other _Visible properties, but emptiness is tested with a
            ' string comparison instead of HasValue.
            Select Case UserCodeCheckVisibility("PupilID_EducationEstablishment")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Models.ModelBase.ViewModelModeEnum.Detail
                            ' In VB, = "" is True for both an empty string and Nothing. The field
                            ' is therefore hidden in Detail mode both when the text is blank and
                            ' when PupilID_PupilLK is Nothing.
                            If (Me.PupilID_EducationEstablishment = "") Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A nullable date read from the linked pupil. It drives both the _Formatted text and the
    ''' Detail-mode visibility test.
    ''' </summary>
    <VSEditor("tblPupil", "ContactShareInfoQuestionDate")>
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate As Date?
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' In design mode the getter returns 1 January 2000 without reading
                ' PupilID_PupilLK.
                Return CDate("01-Jan-2000")
            End If
            ' Without a linked pupil this is Nothing, so HasValue is False for the formatting and
            ' visibility checks below.
            Return PupilID_PupilLK?.ContactShareInfoQuestionDate
        End Get
    End Property

    ''' <summary>
    ''' Produces the display text for the date, with a user formatting hook taking priority over the
    ''' built-in format.
    ''' </summary>
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Formatted() As String
        Get
            Dim Formatted = ""
            ' UserGetFormattedValue may supply the text through Formatted. Only when it returns
            ' False does the code format the date itself.
            If (Me.UserGetFormattedValue("PupilID_ContactShareInfoQuestionDate", Formatted) = False) Then
                ' With no date the result stays the initial empty string.
                If (PupilID_ContactShareInfoQuestionDate.HasValue) Then
                    ' The format uses CurrentUICulture, not CurrentCulture, so month abbreviations
                    ' follow the UI language. For example, 5 March 2023 gives "05-Mar-23" under an
                    ' English UI culture. Only two year digits are printed, so 1923 and 2023 look
                    ' the same.
                    Formatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ContactShareInfoQuestionDate)
                End If
            End If
            Return Formatted
        End Get
    End Property

    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Label As String
        Get
            Dim Label = ""
            ' A False result from the user hook falls back to the key
            ' ContactShareInfoQuestionDate.
            If (Me.UserGetLabelDsc("PupilID_ContactShareInfoQuestionDate", Label) = False) Then
                Label = XperiosLanguage.GetLanguageString("ContactShareInfoQuestionDate", "Contact Share Info Question Date")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Visible As Boolean
        Get
            ' The user visibility answer is consulted first; the date's presence matters only in
            ' Detail mode with Notspecified.
            Select Case UserCodeCheckVisibility("PupilID_ContactShareInfoQuestionDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Models.ModelBase.ViewModelModeEnum.Detail
                            ' A missing date hides the row in Detail mode; every other mode shows
                            ' it.
                            If (Me.PupilID_ContactShareInfoQuestionDate.HasValue = False) Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Plain Boolean rather than Boolean?, so callers always get True or False and never Nothing.
    ''' </summary>
    <VSEditor("tblPupil", "Contact1ShareInfoAllowed")>
    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' Design mode returns False without reading the linked record.
                Return False
            End If
            ' PupilID_PupilLK?.Contact1ShareInfoAllowed is a Boolean? that is Nothing when no
            ' pupil is linked. If(…, False) turns that into False, so "not allowed" and "no pupil
            ' loaded" both read as False.
            Return If(PupilID_PupilLK?.Contact1ShareInfoAllowed, False)
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed_Label As String
        Get
            Dim Label = ""
            ' Key Contact1ShareInfoAllowed is used only when UserGetLabelDsc returns False.
            If (Me.UserGetLabelDsc("PupilID_Contact1ShareInfoAllowed", Label) = False) Then
                Label = XperiosLanguage.GetLanguageString("Contact1ShareInfoAllowed", "Contact 1 Share Info Allowed")
            End If
            Return Label
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the first contact's share flag. It differs from the other fields because a
    ''' Boolean can never be empty.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Contact1ShareInfoAllowed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches of this inner Select are empty, so the view mode has no
                    ' effect. In Detail mode a False flag stays visible rather than being hidden
                    ' as an empty value would be.
                    Select Case Me.ViewMode
                        Case Models.ModelBase.ViewModelModeEnum.Detail
                        Case Else
                    End Select
                    ' Reached for every view mode after the inner Select, so Notspecified always
                    ' means visible for this flag.
                    Return True
                Case Else
                    ' Only an unhandled enum value hides the flag when the user answer is not
                    ' Hide.
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The second contact's share flag, read the same way as the first and also coalesced to False.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2ShareInfoAllowed")>
    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If
            ' If the linked pupil is Nothing the result is False rather than an exception.
            Return If(PupilID_PupilLK?.Contact2ShareInfoAllowed, False)
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed_Label As String
        Get
            Dim Label = ""
            ' Falls back to key Contact2ShareInfoAllowed when the user hook has no label.
            If (Me.UserGetLabelDsc("PupilID_Contact2ShareInfoAllowed", Label) = False) Then
                Label = XperiosLanguage.GetLanguageString("Contact2ShareInfoAllowed", "Contact 2 Share Info Allowed")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed_Visible As Boolean
        Get
            ' Hide and Show from the user check are the only ways this flag's visibility changes.
            Select Case UserCodeCheckVisibility("PupilID_Contact2ShareInfoAllowed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The empty Detail and Else branches leave Notspecified visible in every mode,
                    ' matching the first contact's flag.
                    Select Case Me.ViewMode
                        Case Models.ModelBase.ViewModelModeEnum.Detail
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 3 is stated in the attribute; the getter returns the stored code as is.
    ''' </summary>
    <VSEditor("tblPupil", "NationalityCode", MaxLength:=3)>
    Public ReadOnly Property PupilID_NationalityCode As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(NationalityCode Value)"
            End If
            ' Nothing when no linked pupil is loaded.
            Return PupilID_PupilLK?.NationalityCode
        End Get
    End Property

    Public ReadOnly Property PupilID_NationalityCode_Label As String
        Get
            Dim Label = ""
            ' Looks up key NationalityCode only after the user hook returns False.
            If (Me.UserGetLabelDsc("PupilID_NationalityCode", Label) = False) Then
                Label = XperiosLanguage.GetLanguageString("NationalityCode", "Nationality Code")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property PupilID_NationalityCode_Visible As Boolean
        Get
            ' The user check has priority; the string test applies only under Notspecified in
            ' Detail mode.
            Select Case UserCodeCheckVisibility("PupilID_NationalityCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Models.ModelBase.ViewModelModeEnum.Detail
                            ' Nothing and "" both compare equal to "" here, so an unset code or a
                            ' missing pupil hides the field in Detail mode.
                            If (Me.PupilID_NationalityCode = "") Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A Guid? from the linked pupil, read in design mode as a fixed Guid.
    ''' </summary>
    <VSEditor("tblPupil", "EthnicGroup")>
    Public ReadOnly Property PupilID_EthnicGroup As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' ?. makes a missing pupil give an empty Guid? instead of failing.
            Return PupilID_PupilLK?.EthnicGroup
        End Get
    End Property

    Public ReadOnly Property PupilID_EthnicGroup_Label As String
        Get
            Dim Label = ""
            ' The user label takes priority; otherwise key EthnicGroup is looked up.
            If (Me.UserGetLabelDsc("PupilID_EthnicGroup", Label) = False) Then
                Label = XperiosLanguage.GetLanguageString("EthnicGroup", "Ethnic Group")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property PupilID_EthnicGroup_Visible As Boolean
        Get
            ' Same order as the other fields: user answer first, then view mode.
            Select Case UserCodeCheckVisibility("PupilID_EthnicGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Models.ModelBase.ViewModelModeEnum.Detail
                            ' In Detail mode a missing ethnic group hides the row.
                            If (Me.PupilID_EthnicGroup.HasValue = False) Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Date of birth as a nullable date from the linked pupil; it feeds PupilID_DOB_Formatted and
    ''' PupilID_DOB_Visible.
    ''' </summary>
    <VSEditor("tblPupil", "DOB")>
    Public ReadOnly Property PupilID_DOB As Date?
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' In design mode 1 January 2000 is returned without reading PupilID_PupilLK.
                Return CDate("01-Jan-2000")
            End If
            Return PupilID_PupilLK?.DOB
        End Get
    End Property

    ''' <summary>
    ''' Display text for the date of birth, built the same way as the share-info question date.
    ''' </summary>
    Public ReadOnly Property PupilID_DOB_Formatted() As String
        Get
            Dim Formatted = ""
            ' The user formatting hook wins when it returns True; the built-in format is used only
            ' on False.
            If (Me.UserGetFormattedValue("PupilID_DOB", Formatted) = False) Then
                If (PupilID_DOB.HasValue) Then
                    ' For example, a birth date of 14 July 2010 formats as "14-Jul-10" under an
                    ' English UI culture. A missing date leaves the result empty.
                    Formatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_DOB)
                End If
            End If
            Return Formatted
        End Get
    End Property

    Public ReadOnly Property PupilID_DOB_Label As String
        Get
            Dim Label = ""
            If (Me.UserGetLabelDsc("PupilID_DOB", Label) = False) Then
                ' Key and default text are both DOB.
                Label = XperiosLanguage.GetLanguageString("DOB", "DOB")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property PupilID_DOB_Visible As Boolean
        Get
            ' User visibility first; only Notspecified lets the view mode decide.
            Select Case UserCodeCheckVisibility("PupilID_DOB")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Models.ModelBase.ViewModelModeEnum.Detail
                            ' In Detail mode the row is hidden when no birth date is recorded or
                            ' no pupil is linked.
                            If (Me.PupilID_DOB.HasValue = False) Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Gender as a Guid? from the linked pupil, with a fixed Guid in design mode.
    ''' </summary>
    <VSEditor("tblPupil", "Gender")>
    Public ReadOnly Property PupilID_Gender As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Returns an empty Guid? when PupilID_PupilLK is Nothing.
            Return PupilID_PupilLK?.Gender
        End Get
    End Property

    Public ReadOnly Property PupilID_Gender_Label As String
        Get
            Dim Label = ""
            ' Key Gender is used only when the user hook gives no label.
            If (Me.UserGetLabelDsc("PupilID_Gender", Label) = False) Then
                Label = XperiosLanguage.GetLanguageString("Gender", "Gender")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property PupilID_Gender_Visible As Boolean
        Get
            ' Hide or Show from the user check settles visibility before the view mode is
            ' considered.
            Select Case UserCodeCheckVisibility("PupilID_Gender")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Models.ModelBase.ViewModelModeEnum.Detail
                            ' In Detail mode a missing gender hides the row.
                            If (Me.PupilID_Gender.HasValue = False) Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute names tblContact rather than tblPupil, yet the value is still read through
    ''' PupilID_PupilLK like the pupil columns above. MaxLength 30 is not enforced by the getter.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property PupilID_FirstName As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(FirstName Value)"
            End If
            ' Nothing when no linked pupil is loaded.
            Return PupilID_PupilLK?.FirstName
        End Get
    End Property

    Public ReadOnly Property PupilID_FirstName_Label As String
        Get
            Dim Label = ""
            ' The user label wins on True; otherwise key FirstName is looked up.
            If (Me.UserGetLabelDsc("PupilID_FirstName", Label) = False) Then
                Label = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property PupilID_FirstName_Visible As Boolean
        Get
            ' Same precedence: user answer, then ViewMode.
            Select Case UserCodeCheckVisibility("PupilID_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Models.ModelBase.ViewModelModeEnum.Detail
                            ' Both a blank name and Nothing hide the field in Detail mode, because
                            ' VB treats Nothing as equal to "".
                            If (Me.PupilID_FirstName = "") Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' First address line from the linked record, with the tblContact attribute and a 50-character
    ''' MaxLength that this getter does not check.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property PupilID_AddressLine1 As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(AddressLine1 Value)"
            End If
            ' Nothing when PupilID_PupilLK is Nothing.
            Return PupilID_PupilLK?.AddressLine1
        End Get
    End Property

    Public ReadOnly Property PupilID_AddressLine1_Label As String
        Get
            Dim Label = ""
            ' The user label wins on True; otherwise key AddressLine1 is looked up.
            If (Me.UserGetLabelDsc("PupilID_AddressLine1", Label) = False) Then
                Label = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property PupilID_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Models.ModelBase.ViewModelModeEnum.Detail
                            ' In Detail mode an unset or missing address line hides the row.
                            If (Me.PupilID_AddressLine1 = "") Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Second address line, read the same way as the first.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property PupilID_AddressLine2 As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(AddressLine2 Value)"
            End If
            Return PupilID_PupilLK?.AddressLine2
        End Get
    End Property

    Public ReadOnly Property PupilID_AddressLine2_Label As String
        Get
            Dim Label = ""
            ' Language key AddressLine2 is the fallback.
            If (Me.UserGetLabelDsc("PupilID_AddressLine2", Label) = False) Then
                Label = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property PupilID_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Models.ModelBase.ViewModelModeEnum.Detail
                            ' Nothing or "" hides the field in Detail mode; other modes show it.
                            If (Me.PupilID_AddressLine2 = "") Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Town from the linked record, with a 50-character MaxLength in the attribute only.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property PupilID_Town As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(Town Value)"
            End If
            Return PupilID_PupilLK?.Town
        End Get
    End Property

    Public ReadOnly Property PupilID_Town_Label As String
        Get
            Dim Label = ""
            ' Language key Town is the fallback when the user hook returns False.
            If (Me.UserGetLabelDsc("PupilID_Town", Label) = False) Then
                Label = XperiosLanguage.GetLanguageString("Town", "Town")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property PupilID_Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Models.ModelBase.ViewModelModeEnum.Detail
                            ' In Detail mode the row disappears when the town is blank or no pupil
                            ' is linked.
                            If (Me.PupilID_Town = "") Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' County from the linked record, read the same way as Town.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property PupilID_County As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(County Value)"
            End If
            Return PupilID_PupilLK?.County
        End Get
    End Property

    Public ReadOnly Property PupilID_County_Label As String
        Get
            Dim Label = ""
            ' User label first, then key County.
            If (Me.UserGetLabelDsc("PupilID_County", Label) = False) Then
                Label = XperiosLanguage.GetLanguageString("County", "County")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property PupilID_County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Models.ModelBase.ViewModelModeEnum.Detail
                            ' Blank or Nothing hides the county in Detail mode.
                            If (Me.PupilID_County = "") Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 10 appears only in the attribute; no length check or normalisation happens here.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property PupilID_PostCode As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(PostCode Value)"
            End If
            ' Nothing when no linked pupil is loaded.
            Return PupilID_PupilLK?.PostCode
        End Get
    End Property

    Public ReadOnly Property PupilID_PostCode_Label As String
        Get
            Dim Label = ""
            ' Fallback key is PostCode.
            If (Me.UserGetLabelDsc("PupilID_PostCode", Label) = False) Then
                Label = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property PupilID_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Models.ModelBase.ViewModelModeEnum.Detail
                            ' An empty or missing postcode hides the row in Detail mode.
                            If (Me.PupilID_PostCode = "") Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 3 is declared in the attribute; the code is returned exactly as stored.
    ''' </summary>
    <VSEditor("tblContact", "CountryCode", MaxLength:=3)>
    Public ReadOnly Property PupilID_CountryCode As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(CountryCode Value)"
            End If
            Return PupilID_PupilLK?.CountryCode
        End Get
    End Property

    Public ReadOnly Property PupilID_CountryCode_Label As String
        Get
            Dim Label = ""
            ' Fallback key is CountryCode.
            If (Me.UserGetLabelDsc("PupilID_CountryCode", Label) = False) Then
                Label = XperiosLanguage.GetLanguageString("CountryCode", "Country Code")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property PupilID_CountryCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_CountryCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Models.ModelBase.ViewModelModeEnum.Detail
                            ' In Detail mode the row is hidden when the country code is "" or
                            ' Nothing.
                            If (Me.PupilID_CountryCode = "") Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Email from the linked record; the getter performs no format or length check despite the
    ''' attribute's MaxLength of 100.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property PupilID_Email As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(Email Value)"
            End If
            Return PupilID_PupilLK?.Email
        End Get
    End Property

    Public ReadOnly Property PupilID_Email_Label As String
        Get
            Dim Label = ""
            ' Fallback key is Email.
            If (Me.UserGetLabelDsc("PupilID_Email", Label) = False) Then
                Label = XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property PupilID_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Models.ModelBase.ViewModelModeEnum.Detail
                            ' Blank or Nothing hides the email row in Detail mode.
                            If (Me.PupilID_Email = "") Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' First mobile number from the linked record, returned as stored with no format or length
    ''' check.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property PupilID_Mobile1 As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(Mobile1 Value)"
            End If
            Return PupilID_PupilLK?.Mobile1
        End Get
    End Property

    Public ReadOnly Property PupilID_Mobile1_Label As String
        Get
            Dim Label = ""
            ' Fallback key is Mobile1.
            If (Me.UserGetLabelDsc("PupilID_Mobile1", Label) = False) Then
                Label = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property PupilID_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Models.ModelBase.ViewModelModeEnum.Detail
                            ' In Detail mode an empty or missing mobile number hides the row.
                            If (Me.PupilID_Mobile1 = "") Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' First landline number, read the same way as Mobile1.
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property PupilID_LandLine1 As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(LandLine1 Value)"
            End If
            Return PupilID_PupilLK?.LandLine1
        End Get
    End Property

    Public ReadOnly Property PupilID_LandLine1_Label As String
        Get
            Dim Label = ""
            ' Fallback key is LandLine1.
            If (Me.UserGetLabelDsc("PupilID_LandLine1", Label) = False) Then
                Label = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property PupilID_LandLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Models.ModelBase.ViewModelModeEnum.Detail
                            ' Nothing or "" hides the landline row in Detail mode.
                            If (Me.PupilID_LandLine1 = "") Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A Guid? from the linked record, declared against tblContact. Its label follows the same
    ''' pattern as the other fields.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property PupilID_ZendevioContactID As Guid?
        Get
            ' Design mode returns a fixed Guid without touching PupilID_PupilLK.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' ?. yields an empty Guid? when no linked pupil is loaded.
            Return PupilID_PupilLK?.ZendevioContactID
        End Get
    End Property

    ''' <summary>
    ''' Label resolved like the others: a user label first, then the language string keyed by
    ''' ZendevioContactID.
    ''' </summary>
    Public ReadOnly Property PupilID_ZendevioContactID_Label As String
        Get
            Dim Label = ""
            If (Me.UserGetLabelDsc("PupilID_ZendevioContactID", Label) = False) Then
                Label = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return Label
        End Get
    End Property

#End Region

End Class
