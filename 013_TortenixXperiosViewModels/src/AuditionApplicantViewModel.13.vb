' Exposes read-only, display-ready fields of the pupil record linked to an audition applicant,
' each read through PupilID_PupilLK, so a view can bind to a value, a label and usually a
' visibility flag per field. Every value getter returns a fixed placeholder while
' Bootstrapper.IsDesignMode is set. Otherwise it follows PupilID_PupilLK with null propagation, so
' a missing lookup yields Nothing or False instead of an exception. Label getters give the
' UserGetLabelDsc hook the first chance and fall back to XperiosLanguage. Visibility getters ask
' UserCodeCheckVisibility first and apply their own rule, based on ViewMode and the value getter,
' only when that hook reports Notspecified.
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Partial Public Class AuditionApplicantViewModel


#Region "Property Overrides"


#End Region


#Region "Properties - PupilID Fields"

#Region "PupilID_TimeInCare"
    ''' <summary>
    ''' The attribute arguments name table tblPupil, column TimeInCare and a MaxLength of 50 as
    ''' metadata for the editor; the getter below only reads the value and applies no length rule
    ''' itself.
    ''' </summary>
    <VSEditor("tblPupil", "TimeInCare", MaxLength:=50)>
    Public ReadOnly Property PupilID_TimeInCare As String
        Get
            ' Design mode is checked before the lookup is touched, so a designer surface gets
            ' readable placeholder text without any loaded pupil.
            If Bootstrapper.IsDesignMode Then
                Return "(TimeInCare Value)"
            End If

            ' ?. returns Nothing when PupilID_PupilLK is Nothing, so with no linked pupil the
            ' property yields Nothing instead of throwing; comparisons with "" still treat it as
            ' empty because VB string comparison treats Nothing and "" as equal.
            Return PupilID_PupilLK?.TimeInCare
        End Get

    End Property

    ''' <summary>
    ''' Label text for the view, resolved again on every read with no caching, so a different answer
    ''' from the hook or a change of language is seen on the next read.
    ''' </summary>
    Public ReadOnly Property PupilID_TimeInCare_Label As String
        Get
            ' Starts as "" so that, if the hook returns True without assigning text, the label is
            ' an empty string rather than Nothing.
            Dim strLabel = ""
            ' The user hook wins when it returns True: strLabel is then returned as it stands
            ' after the call, and only a False result leads to the language lookup below.
            If UserGetLabelDsc("PupilID_TimeInCare", strLabel) = False Then
                ' The language lookup is keyed by the bare column name TimeInCare with a plain
                ' English text alongside, while the hook above was asked with the prefixed name
                ' PupilID_TimeInCare.
                strLabel = XperiosLanguage.GetLanguageString("TimeInCare", "Time In Care")
            End If
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Decides whether the view shows this field; because it reads PupilID_TimeInCare, it shares
    ''' that getter's design-mode and null behaviour.
    ''' </summary>
    Public ReadOnly Property PupilID_TimeInCare_Visible As Boolean
        Get
            ' Order of decision: an explicit Hide or Show from the user hook is final,
            ' Notspecified falls through to the built-in rule, and any other result hides the
            ' field.
            Select Case UserCodeCheckVisibility("PupilID_TimeInCare")

                ' Hide from the user hook overrides everything, even a filled value.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                ' Show forces the field visible, even in insert mode with an empty value.
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                ' Notspecified hands the decision to the built-in rule that follows.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' The built-in rule narrows visibility only while inserting; every other view
                    ' mode leaves the field shown.
                    Select Case ViewMode
                        Case ViewModeEnum.EditMode_Insert
                            ' In insert mode an empty value hides the field. Example: when
                            ' inserting with no linked pupil, PupilID_PupilLK is Nothing, so
                            ' PupilID_TimeInCare is Nothing and Nothing = "" is True in VB, and
                            ' the getter returns False; once a pupil with TimeInCare "2 years" is
                            ' linked, the test fails and the getter returns True.
                            If PupilID_TimeInCare = "" Then
                                Return False
                            End If
                    End Select

                    ' Reached in insert mode with a non-empty value and in every other view mode.
                    Return True

                ' Covers any enum value other than the three handled above and defaults to hidden.
                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region


#Region "PupilID_YoungCarer"
    ''' <summary>
    ''' A Boolean column: unlike the string and Guid fields it has no empty state, so the getter
    ''' below maps a missing lookup to False.
    ''' </summary>
    <VSEditor("tblPupil", "YoungCarer")>
    Public ReadOnly Property PupilID_YoungCarer As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            ' ?. yields a nullable Boolean, and If(..., False) collapses Nothing from a missing
            ' pupil to False, so the property cannot tell that case apart from a stored False.
            Return If(PupilID_PupilLK?.YoungCarer, False)
        End Get

    End Property

    Public ReadOnly Property PupilID_YoungCarer_Label As String
        Get
            Dim strLabel = ""
            If UserGetLabelDsc("PupilID_YoungCarer", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("YoungCarer", "Young Carer")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property PupilID_YoungCarer_Visible As Boolean
        Get
            ' Same hook-first order as the other Visible getters.
            Select Case UserCodeCheckVisibility("PupilID_YoungCarer")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' This ViewMode Select has no cases, so for Notspecified the field is shown in
                    ' every view mode, including insert, whatever the Boolean value.
                    Select Case ViewMode
                    End Select

                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region


#Region "PupilID_Contact1ID"
    ''' <summary>
    ''' A Guid? column; the visibility rule below tests it against Nothing rather than "".
    ''' </summary>
    <VSEditor("tblPupil", "Contact1ID")>
    Public ReadOnly Property PupilID_Contact1ID As Guid?
        Get
            ' In design mode a fixed parsed Guid is returned, so the designer has a non-null value
            ' and the insert-mode rule below keeps the field shown.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Nothing when no pupil is linked, which the insert rule below reads as empty.
            Return PupilID_PupilLK?.Contact1ID
        End Get

    End Property

    Public ReadOnly Property PupilID_Contact1ID_Label As String
        Get
            Dim strLabel = ""
            If UserGetLabelDsc("PupilID_Contact1ID", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("Contact1ID", "Contact 1 ID")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact1ID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Contact1ID")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case ViewModeEnum.EditMode_Insert
                            ' For a Guid? the empty test is Is Nothing; during an insert with no
                            ' linked pupil this is True and the field is hidden, while any
                            ' assigned Guid keeps it shown.
                            If PupilID_Contact1ID Is Nothing Then
                                Return False
                            End If
                    End Select

                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region


#Region "PupilID_Contact2ID"
    ''' <summary>
    ''' Mirrors Contact1ID for the second contact slot, read from Contact2ID on the same lookup.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2ID")>
    Public ReadOnly Property PupilID_Contact2ID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Return PupilID_PupilLK?.Contact2ID
        End Get

    End Property

    Public ReadOnly Property PupilID_Contact2ID_Label As String
        Get
            Dim strLabel = ""
            If UserGetLabelDsc("PupilID_Contact2ID", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("Contact2ID", "Contact 2 ID")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact2ID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Contact2ID")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case ViewModeEnum.EditMode_Insert
                            ' Same insert rule as Contact1ID; each contact field is tested on its
                            ' own, so one slot can be shown while the other is hidden.
                            If PupilID_Contact2ID Is Nothing Then
                                Return False
                            End If
                    End Select

                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region


#Region "PupilID_Contact1RelationshipType"
    ''' <summary>
    ''' The relationship type for contact 1 is exposed as the raw Guid? key; this getter does not
    ''' look up any name for it.
    ''' </summary>
    <VSEditor("tblPupil", "Contact1RelationshipType")>
    Public ReadOnly Property PupilID_Contact1RelationshipType As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Return PupilID_PupilLK?.Contact1RelationshipType
        End Get

    End Property

    Public ReadOnly Property PupilID_Contact1RelationshipType_Label As String
        Get
            Dim strLabel = ""
            If UserGetLabelDsc("PupilID_Contact1RelationshipType", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("Contact1RelationshipType", "Contact 1 Relationship Type")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact1RelationshipType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Contact1RelationshipType")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case ViewModeEnum.EditMode_Insert
                            ' Tested separately from PupilID_Contact1ID, so during insert the
                            ' relationship field and the contact field can differ in visibility.
                            If PupilID_Contact1RelationshipType Is Nothing Then
                                Return False
                            End If
                    End Select

                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region


#Region "PupilID_Contact2RelationshipType"
    ''' <summary>
    ''' Second-contact counterpart of Contact1RelationshipType, with the same design-mode value and
    ''' null handling.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2RelationshipType")>
    Public ReadOnly Property PupilID_Contact2RelationshipType As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Return PupilID_PupilLK?.Contact2RelationshipType
        End Get

    End Property

    Public ReadOnly Property PupilID_Contact2RelationshipType_Label As String
        Get
            Dim strLabel = ""
            If UserGetLabelDsc("PupilID_Contact2RelationshipType", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("Contact2RelationshipType", "Contact 2 Relationship Type")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact2RelationshipType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Contact2RelationshipType")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case ViewModeEnum.EditMode_Insert
                            If PupilID_Contact2RelationshipType Is Nothing Then
                                Return False
                            End If
                    End Select

                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region


#Region "PupilID_EducationEstablishment"
    ''' <summary>
    ''' The longest text column in this class, with MaxLength 250 in the attribute.
    ''' </summary>
    <VSEditor("tblPupil", "EducationEstablishment", MaxLength:=250)>
    Public ReadOnly Property PupilID_EducationEstablishment As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(EducationEstablishment Value)"
            End If

            ' Nothing when no pupil is linked, which the insert rule below treats as empty.
            Return PupilID_PupilLK?.EducationEstablishment
        End Get

    End Property

    Public ReadOnly Property PupilID_EducationEstablishment_Label As String
        Get
            Dim strLabel = ""
            If UserGetLabelDsc("PupilID_EducationEstablishment", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("EducationEstablishment", "Education Establishment")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property PupilID_EducationEstablishment_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_EducationEstablishment")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case ViewModeEnum.EditMode_Insert
                            ' An empty string and Nothing both hide the field during insert; a
                            ' value made only of spaces is not equal to "" and keeps it shown.
                            If PupilID_EducationEstablishment = "" Then
                                Return False
                            End If
                    End Select

                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region


#Region "PupilID_ContactShareInfoQuestionDate"
    ''' <summary>
    ''' A nullable date; besides the value, label and visibility properties this field also has a
    ''' _Formatted property for display.
    ''' </summary>
    <VSEditor("tblPupil", "ContactShareInfoQuestionDate")>
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' CDate turns the literal text into a Date, giving the designer a fixed sample
                ' date in place of real data.
                Return CDate("01-Jan-2000")
            End If

            Return PupilID_PupilLK?.ContactShareInfoQuestionDate
        End Get

    End Property

    ''' <summary>
    ''' Display text for the date: the user hook may supply it, otherwise the date is formatted
    ''' day-month-year, or left empty when there is no date.
    ''' </summary>
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Formatted As String
        Get
            Dim strFormatted = ""
            ' The hook is asked first with the prefixed name; a True result returns strFormatted
            ' as it stands after the call, so the built-in format applies only when the hook
            ' returns False.
            If UserGetFormattedValue("PupilID_ContactShareInfoQuestionDate", strFormatted) = False Then

                ' When the date property is Nothing, for example with no linked pupil, the result
                ' stays "" rather than a formatted placeholder.
                If Not PupilID_ContactShareInfoQuestionDate Is Nothing Then
                    ' The pattern dd-MMM-yy takes the month abbreviation from CurrentUICulture, so
                    ' the same date can print differently per language; for example, 7 March 2021
                    ' becomes "07-Mar-21" under an English UI culture. The value is read through
                    ' the property again here, repeating the design-mode check and the lookup.
                    strFormatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ContactShareInfoQuestionDate)
                End If

            End If
            Return strFormatted
        End Get
    End Property

    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Label As String
        Get
            Dim strLabel = ""
            If UserGetLabelDsc("PupilID_ContactShareInfoQuestionDate", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("ContactShareInfoQuestionDate", "Contact Share Info Question Date")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ContactShareInfoQuestionDate")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case ViewModeEnum.EditMode_Insert
                            ' A missing date hides the field on insert; the _Formatted text is not
                            ' consulted, so a format supplied by the hook has no effect on
                            ' visibility.
                            If PupilID_ContactShareInfoQuestionDate Is Nothing Then
                                Return False
                            End If
                    End Select

                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region


#Region "PupilID_Contact1ShareInfoAllowed"
    ''' <summary>
    ''' A Boolean like YoungCarer, so a missing lookup reads as False.
    ''' </summary>
    <VSEditor("tblPupil", "Contact1ShareInfoAllowed")>
    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            ' The same null-coalescing as YoungCarer: no linked pupil and a stored False give the
            ' same result.
            Return If(PupilID_PupilLK?.Contact1ShareInfoAllowed, False)
        End Get

    End Property

    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed_Label As String
        Get
            Dim strLabel = ""
            If UserGetLabelDsc("PupilID_Contact1ShareInfoAllowed", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("Contact1ShareInfoAllowed", "Contact 1 Share Info Allowed")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Contact1ShareInfoAllowed")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' The empty ViewMode Select means Notspecified shows the field in all modes,
                    ' since a Boolean has no empty state to test.
                    Select Case ViewMode
                    End Select

                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region


#Region "PupilID_Contact2ShareInfoAllowed"
    ''' <summary>
    ''' Counterpart for the second contact, sharing the mode-independent visibility of the other
    ''' Boolean fields.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2ShareInfoAllowed")>
    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            Return If(PupilID_PupilLK?.Contact2ShareInfoAllowed, False)
        End Get

    End Property

    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed_Label As String
        Get
            Dim strLabel = ""
            If UserGetLabelDsc("PupilID_Contact2ShareInfoAllowed", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("Contact2ShareInfoAllowed", "Contact 2 Share Info Allowed")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Contact2ShareInfoAllowed")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                    End Select

                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region


#Region "PupilID_NationalityCode"
    ''' <summary>
    ''' The attribute gives MaxLength 3 for this code column; the getter returns the stored text as
    ''' is, with no lookup to a readable name.
    ''' </summary>
    <VSEditor("tblPupil", "NationalityCode", MaxLength:=3)>
    Public ReadOnly Property PupilID_NationalityCode As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(NationalityCode Value)"
            End If

            Return PupilID_PupilLK?.NationalityCode
        End Get

    End Property

    Public ReadOnly Property PupilID_NationalityCode_Label As String
        Get
            Dim strLabel = ""
            If UserGetLabelDsc("PupilID_NationalityCode", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("NationalityCode", "Nationality Code")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property PupilID_NationalityCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_NationalityCode")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case ViewModeEnum.EditMode_Insert
                            ' The same insert rule as the other strings: Nothing or "" hides the
                            ' field while inserting.
                            If PupilID_NationalityCode = "" Then
                                Return False
                            End If
                    End Select

                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region


#Region "PupilID_EthnicGroup"
    ''' <summary>
    ''' Another Guid? key, handled like Gender and the relationship types.
    ''' </summary>
    <VSEditor("tblPupil", "EthnicGroup")>
    Public ReadOnly Property PupilID_EthnicGroup As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Return PupilID_PupilLK?.EthnicGroup
        End Get

    End Property

    Public ReadOnly Property PupilID_EthnicGroup_Label As String
        Get
            Dim strLabel = ""
            If UserGetLabelDsc("PupilID_EthnicGroup", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("EthnicGroup", "Ethnic Group")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property PupilID_EthnicGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_EthnicGroup")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case ViewModeEnum.EditMode_Insert
                            If PupilID_EthnicGroup Is Nothing Then
                                Return False
                            End If
                    End Select

                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region


#Region "PupilID_DOB"
    ''' <summary>
    ''' Date of birth, built like ContactShareInfoQuestionDate, including a _Formatted property with
    ''' the same pattern.
    ''' </summary>
    <VSEditor("tblPupil", "DOB")>
    Public ReadOnly Property PupilID_DOB As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If

            Return PupilID_PupilLK?.DOB
        End Get

    End Property

    Public ReadOnly Property PupilID_DOB_Formatted As String
        Get
            Dim strFormatted = ""
            If UserGetFormattedValue("PupilID_DOB", strFormatted) = False Then

                If Not PupilID_DOB Is Nothing Then
                    ' The same culture-dependent pattern; for a birth date of 15 September 2010
                    ' the built-in text is "15-Sep-10" under an English UI culture, and the
                    ' two-digit year makes 15 September 1910 print the same.
                    strFormatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_DOB)
                End If

            End If
            Return strFormatted
        End Get
    End Property

    Public ReadOnly Property PupilID_DOB_Label As String
        Get
            Dim strLabel = ""
            If UserGetLabelDsc("PupilID_DOB", strLabel) = False Then
                ' Key and fallback text are both "DOB", so without a hook answer or translation
                ' the label shows the abbreviation itself.
                strLabel = XperiosLanguage.GetLanguageString("DOB", "DOB")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property PupilID_DOB_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_DOB")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case ViewModeEnum.EditMode_Insert
                            ' Hidden on insert until a birth date is available through the lookup.
                            If PupilID_DOB Is Nothing Then
                                Return False
                            End If
                    End Select

                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region


#Region "PupilID_Gender"
    ''' <summary>
    ''' Gender is stored as a Guid? key rather than as text.
    ''' </summary>
    <VSEditor("tblPupil", "Gender")>
    Public ReadOnly Property PupilID_Gender As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Return PupilID_PupilLK?.Gender
        End Get

    End Property

    Public ReadOnly Property PupilID_Gender_Label As String
        Get
            Dim strLabel = ""
            If UserGetLabelDsc("PupilID_Gender", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("Gender", "Gender")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property PupilID_Gender_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Gender")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case ViewModeEnum.EditMode_Insert
                            If PupilID_Gender Is Nothing Then
                                Return False
                            End If
                    End Select

                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region


#Region "PupilID_FirstName"
    ''' <summary>
    ''' From here the attribute names tblContact instead of tblPupil, yet the values are still read
    ''' from the same PupilID_PupilLK object, so that lookup carries contact columns alongside pupil
    ''' ones.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property PupilID_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            End If

            Return PupilID_PupilLK?.FirstName
        End Get

    End Property

    Public ReadOnly Property PupilID_FirstName_Label As String
        Get
            Dim strLabel = ""
            If UserGetLabelDsc("PupilID_FirstName", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property PupilID_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_FirstName")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case ViewModeEnum.EditMode_Insert
                            ' An empty first name hides the field only while inserting; in every
                            ' other mode it is shown even when blank.
                            If PupilID_FirstName = "" Then
                                Return False
                            End If
                    End Select

                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region


#Region "PupilID_AddressLine1"
    ''' <summary>
    ''' Each address field carries MaxLength 50 in the attribute and follows the same read, label
    ''' and insert-hide pattern.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property PupilID_AddressLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine1 Value)"
            End If

            Return PupilID_PupilLK?.AddressLine1
        End Get

    End Property

    Public ReadOnly Property PupilID_AddressLine1_Label As String
        Get
            Dim strLabel = ""
            If UserGetLabelDsc("PupilID_AddressLine1", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            Return strLabel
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

                    Select Case ViewMode
                        Case ViewModeEnum.EditMode_Insert
                            If PupilID_AddressLine1 = "" Then
                                Return False
                            End If
                    End Select

                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region


#Region "PupilID_AddressLine2"
    ''' <summary>
    ''' The second address line is hidden in insert mode on its own when empty, independent of
    ''' AddressLine1.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property PupilID_AddressLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine2 Value)"
            End If

            Return PupilID_PupilLK?.AddressLine2
        End Get

    End Property

    Public ReadOnly Property PupilID_AddressLine2_Label As String
        Get
            Dim strLabel = ""
            If UserGetLabelDsc("PupilID_AddressLine2", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If
            Return strLabel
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

                    Select Case ViewMode
                        Case ViewModeEnum.EditMode_Insert
                            If PupilID_AddressLine2 = "" Then
                                Return False
                            End If
                    End Select

                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region


#Region "PupilID_Town"
    ''' <summary>
    ''' Town follows the same pattern as the address lines.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property PupilID_Town As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Town Value)"
            End If

            Return PupilID_PupilLK?.Town
        End Get

    End Property

    Public ReadOnly Property PupilID_Town_Label As String
        Get
            Dim strLabel = ""
            If UserGetLabelDsc("PupilID_Town", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("Town", "Town")
            End If
            Return strLabel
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

                    Select Case ViewMode
                        Case ViewModeEnum.EditMode_Insert
                            If PupilID_Town = "" Then
                                Return False
                            End If
                    End Select

                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region


#Region "PupilID_County"
    ''' <summary>
    ''' County follows the same pattern, with MaxLength 50.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property PupilID_County As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(County Value)"
            End If

            Return PupilID_PupilLK?.County
        End Get

    End Property

    Public ReadOnly Property PupilID_County_Label As String
        Get
            Dim strLabel = ""
            If UserGetLabelDsc("PupilID_County", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("County", "County")
            End If
            Return strLabel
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

                    Select Case ViewMode
                        Case ViewModeEnum.EditMode_Insert
                            If PupilID_County = "" Then
                                Return False
                            End If
                    End Select

                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region


#Region "PupilID_PostCode"
    ''' <summary>
    ''' MaxLength 10 in the attribute; this region exposes the value and its label.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property PupilID_PostCode As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(PostCode Value)"
            End If

            ' Nothing when no pupil is linked, as with the other text fields.
            Return PupilID_PupilLK?.PostCode
        End Get

    End Property

    Public ReadOnly Property PupilID_PostCode_Label As String
        Get
            Dim strLabel = ""
            ' Uses key PostCode with text "Post Code", after the hook has had the first chance.
            If UserGetLabelDsc("PupilID_PostCode", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If
            Return strLabel
        End Get
    End Property

#End Region

#End Region

End Class
