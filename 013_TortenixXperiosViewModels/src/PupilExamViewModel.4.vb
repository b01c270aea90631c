' Exposes fields of the pupil record reached through PupilID_PupilLK as read-only, display-ready
' properties: contact links, relationship types, sharing consent, nationality, ethnic group, date
' of birth, gender, name, address and contact details. Each field has up to four parts. A value
' getter reads the field through PupilID_PupilLK, or returns a fixed value in design mode. A
' _Label getter asks UserGetLabelDsc first and falls back to XperiosLanguage. A _Visible getter
' asks UserCodeCheckVisibility first and falls back to rules based on ViewMode. Date fields also
' get a _Formatted getter that asks UserGetFormattedValue before applying a culture-aware short
' date pattern. No state is stored here: every getter recomputes from PupilID_PupilLK, ViewMode
' and the hooks each time it is read.
Option Explicit On
Imports System.ComponentModel
Imports System.Threading
Imports Tortenix.Xperios.Core

Partial Public Class PupilExamViewModel


    ''' <summary>
    ''' Decides whether the Contact1ID editor is shown. The user-code hook wins when it answers Hide
    ''' or Show. When it answers Notspecified, browse mode shows the field only if a value exists,
    ''' and every other mode always shows it so the value can be entered. Any other enum value hides
    ''' the field.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact1ID_Visible As Boolean
        Get
            ' The hook is keyed by the full property name "PupilID_Contact1ID", so an override
            ' written for this field must use that exact string.
            Dim userCodeResponse = UserCodeCheckVisibility("PupilID_Contact1ID")
            Select Case userCodeResponse
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In browse mode a missing link is hidden rather than shown blank. For
                    ' example, a pupil with no Contact1ID gives Nothing here and returns False,
                    ' while a pupil with any Guid returns True.
                    If ViewMode = ViewModes.BrowseMode Then
                        If PupilID_Contact1ID Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                ' Reached only for a hook result other than the three handled cases, which hides
                ' the field.
                Case Else : Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' ViewModel credentials used to access item.PupilID_Contact2ID.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2ID")> _
    Public ReadOnly Property PupilID_Contact2ID As Guid?
        Get
            ' In design mode a fixed Guid is returned so the designer can bind without a loaded
            ' record. Because that value is never Nothing, the browse-mode visibility check treats
            ' the field as filled in the designer.
            If Bootstrapper.IsDesignMode = True Then
                Return New Guid("00000000-0000-0000-0000-000000000000")
            Else
                ' The null-conditional yields Nothing when PupilID_PupilLK is Nothing, so an
                ' unloaded record gives a Nothing Guid? instead of throwing.
                Return PupilID_PupilLK?.Contact2ID
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the label for PupilID_Contact2ID.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2ID_Label As String
        Get
            ' strLabel starts empty so that, when UserGetLabelDsc returns True, whatever text that
            ' call left in strLabel is returned unchanged.
            Dim strLabel As String = ""
            ' A False result means no custom label was supplied. The text then comes from
            ' XperiosLanguage, using the bare column name as the key and a readable form as the
            ' second argument.
            If UserGetLabelDsc("PupilID_Contact2ID", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("Contact2ID", "Contact 2 ID")
            End If
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Same decision as PupilID_Contact1ID_Visible, applied to the Contact2ID link and keyed by
    ''' "PupilID_Contact2ID".
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2ID_Visible As Boolean
        Get
            Dim userCodeResponse = UserCodeCheckVisibility("PupilID_Contact2ID")
            Select Case userCodeResponse
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.BrowseMode Then
                        ' Reads the PupilID_Contact2ID getter again, so in browse mode the result
                        ' depends on PupilID_PupilLK being loaded as well as on the field itself.
                        If PupilID_Contact2ID Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else : Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' ViewModel credentials used to access item.PupilID_Contact1RelationshipType.
    ''' </summary>
    <VSEditor("tblPupil", "Contact1RelationshipType")> _
    Public ReadOnly Property PupilID_Contact1RelationshipType As Guid?
        Get
            ' Design mode returns the same fixed Guid used by the other Guid fields in this class.
            If Bootstrapper.IsDesignMode = True Then
                Return New Guid("00000000-0000-0000-0000-000000000000")
            Else
                ' Gives Nothing both when the record is not loaded and when the relationship type
                ' is unset, and the visibility rule cannot tell these apart.
                Return PupilID_PupilLK?.Contact1RelationshipType
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the label for PupilID_Contact1RelationshipType.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact1RelationshipType_Label As String
        Get
            Dim strLabel As String = ""
            ' The label key is "Contact1RelationshipType" without the PupilID_ prefix, while the
            ' override lookup above uses the prefixed property name.
            If UserGetLabelDsc("PupilID_Contact1RelationshipType", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("Contact1RelationshipType", "Contact 1 Relationship Type")
            End If
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Hook first, then ViewMode. In browse mode the field is hidden while
    ''' PupilID_Contact1RelationshipType is Nothing, and every other mode shows it.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact1RelationshipType_Visible As Boolean
        Get
            Dim userCodeResponse = UserCodeCheckVisibility("PupilID_Contact1RelationshipType")
            Select Case userCodeResponse
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.BrowseMode Then
                        ' A Guid? compared with Is Nothing is True only when it has no value, so
                        ' any assigned Guid counts as present.
                        If PupilID_Contact1RelationshipType Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else : Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' ViewModel credentials used to access item.PupilID_Contact2RelationshipType.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2RelationshipType")> _
    Public ReadOnly Property PupilID_Contact2RelationshipType As Guid?
        Get
            ' Design-time value for the Contact 2 relationship type.
            If Bootstrapper.IsDesignMode = True Then
                Return New Guid("00000000-0000-0000-0000-000000000000")
            Else
                ' Reads through PupilID_PupilLK like every value getter in this class, so a change
                ' of that lookup changes what all of them return on the next read.
                Return PupilID_PupilLK?.Contact2RelationshipType
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the label for PupilID_Contact2RelationshipType.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2RelationshipType_Label As String
        Get
            Dim strLabel As String = ""
            ' The fallback label text is "Contact 2 Relationship Type" when no user label is
            ' supplied.
            If UserGetLabelDsc("PupilID_Contact2RelationshipType", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("Contact2RelationshipType", "Contact 2 Relationship Type")
            End If
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Browse mode shows this field only when a Contact 2 relationship type is set, and all other
    ''' modes always show it.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2RelationshipType_Visible As Boolean
        Get
            Dim userCodeResponse = UserCodeCheckVisibility("PupilID_Contact2RelationshipType")
            Select Case userCodeResponse
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.BrowseMode Then
                        If PupilID_Contact2RelationshipType Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else : Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' ViewModel credentials used to access item.PupilID_EducationEstablishment.
    ''' </summary>
    <VSEditor("tblPupil", "EducationEstablishment", MaxLength:=250)> _
    Public ReadOnly Property PupilID_EducationEstablishment As String
        Get
            ' Design mode returns a literal string that fits the editor, which allows up to 250
            ' characters for this column.
            If Bootstrapper.IsDesignMode = True Then
                Return "(EducationEstablishment Value)"
            Else
                ' Returns Nothing, not an empty string, when PupilID_PupilLK is Nothing.
                Return PupilID_PupilLK?.EducationEstablishment
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the label for PupilID_EducationEstablishment.
    ''' </summary>
    Public ReadOnly Property PupilID_EducationEstablishment_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("PupilID_EducationEstablishment", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("EducationEstablishment", "Education Establishment")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property PupilID_EducationEstablishment_Visible As Boolean
        Get
            ' String fields use the same hook-then-ViewMode decision, but test emptiness with = ""
            ' instead of Is Nothing.
            Dim userCodeResponse = UserCodeCheckVisibility("PupilID_EducationEstablishment")
            Select Case userCodeResponse
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.BrowseMode Then
                        ' VB string equality treats Nothing as equal to "", so this one test hides
                        ' the field in browse mode for both an unloaded record and an empty
                        ' establishment name. For example, Nothing gives True here and the getter
                        ' returns False.
                        If PupilID_EducationEstablishment = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else : Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' ViewModel credentials used to access item.PupilID_ContactShareInfoQuestionDate.
    ''' </summary>
    <VSEditor("tblPupil", "ContactShareInfoQuestionDate")> _
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate As Date?
        Get
            ' The literal "01-Jan-2000" is converted implicitly to Date? by VB's string-to-date
            ' conversion, so the result depends on the current culture being able to parse that
            ' form.
            If Bootstrapper.IsDesignMode = True Then
                Return "01-Jan-2000"
            Else
                ' Nothing when the record is not loaded or the question date was never recorded.
                Return PupilID_PupilLK?.ContactShareInfoQuestionDate
            End If
        End Get
    End Property

    ''' <summary>
    ''' Produces the text shown for the question date. A user formatter takes priority, and
    ''' otherwise a short day-month-year form is built, with an empty string when there is no date.
    ''' </summary>
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Formatted As String
        Get
            Dim formatted As String = ""
            ' UserGetFormattedValue returning True means formatted already holds the display text,
            ' so the built-in pattern is skipped.
            If UserGetFormattedValue("PupilID_ContactShareInfoQuestionDate", formatted) = False Then
                If PupilID_ContactShareInfoQuestionDate IsNot Nothing Then
                    ' Month names come from the UI culture. For example, 5 March 2021 under an
                    ' English UI culture becomes "05-Mar-21", with a two-digit year. The boxed
                    ' Date? carries its underlying Date, so the format specifier applies to it.
                    formatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ContactShareInfoQuestionDate)
                End If
            End If
            ' Stays "" when there is neither a user format nor a date.
            Return formatted
        End Get
    End Property

    ''' <summary>
    ''' Returns the label for PupilID_ContactShareInfoQuestionDate.
    ''' </summary>
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Label As String
        Get
            Dim strLabel As String = ""
            ' The override lookup uses the property name, and the fallback key
            ' "ContactShareInfoQuestionDate" has no prefix.
            If UserGetLabelDsc("PupilID_ContactShareInfoQuestionDate", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("ContactShareInfoQuestionDate", "Contact Share Info Question Date")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Visible As Boolean
        Get
            Dim userCodeResponse = UserCodeCheckVisibility("PupilID_ContactShareInfoQuestionDate")
            Select Case userCodeResponse
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.BrowseMode Then
                        ' In browse mode a pupil with no recorded question date hides the field.
                        ' Other modes show it so a date can be entered.
                        If PupilID_ContactShareInfoQuestionDate Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else : Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' ViewModel credentials used to access item.PupilID_Contact1ShareInfoAllowed.
    ''' </summary>
    <VSEditor("tblPupil", "Contact1ShareInfoAllowed")> _
    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed As Boolean
        Get
            ' In design mode this Boolean field reads as False.
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                ' If coalesces the null-conditional result, so an unloaded PupilID_PupilLK reads
                ' as False. A caller therefore cannot tell "not allowed" from "no record".
                Return If(PupilID_PupilLK?.Contact1ShareInfoAllowed, False)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the label for PupilID_Contact1ShareInfoAllowed.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("PupilID_Contact1ShareInfoAllowed", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("Contact1ShareInfoAllowed", "Contact 1 Share Info Allowed")
            End If
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Unlike the nullable fields, this Boolean has no empty state, so the ViewMode branch never
    ''' hides it.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed_Visible As Boolean
        Get
            Dim userCodeResponse = UserCodeCheckVisibility("PupilID_Contact1ShareInfoAllowed")
            Select Case userCodeResponse
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Every listed ViewMode and Case Else returns True. When the hook answers
                    ' Notspecified the field is always visible, and only a Hide answer or an
                    ' unknown hook result hides it.
                    Select Case ViewMode
                        Case ViewModes.BrowseMode : Return True
                        Case ViewModes.NewMode : Return True
                        Case ViewModes.DeleteMode : Return True
                        Case ViewModes.InsertMode : Return True
                        Case ViewModes.UpdateMode : Return True
                        Case Else : Return True
                    End Select

                Case Else : Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' ViewModel credentials used to access item.PupilID_Contact2ShareInfoAllowed.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2ShareInfoAllowed")> _
    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                ' As for Contact 1, a missing PupilID_PupilLK reads as False.
                Return If(PupilID_PupilLK?.Contact2ShareInfoAllowed, False)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the label for PupilID_Contact2ShareInfoAllowed.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("PupilID_Contact2ShareInfoAllowed", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("Contact2ShareInfoAllowed", "Contact 2 Share Info Allowed")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed_Visible As Boolean
        Get
            Dim userCodeResponse = UserCodeCheckVisibility("PupilID_Contact2ShareInfoAllowed")
            Select Case userCodeResponse
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Same always-visible rule as Contact1ShareInfoAllowed when the hook gives no
                    ' answer.
                    Select Case ViewMode
                        Case ViewModes.BrowseMode : Return True
                        Case ViewModes.NewMode : Return True
                        Case ViewModes.DeleteMode : Return True
                        Case ViewModes.InsertMode : Return True
                        Case ViewModes.UpdateMode : Return True
                        Case Else : Return True
                    End Select

                Case Else : Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' ViewModel credentials used to access item.PupilID_NationalityCode.
    ''' </summary>
    <VSEditor("tblPupil", "NationalityCode", MaxLength:=3)> _
    Public ReadOnly Property PupilID_NationalityCode As String
        Get
            ' The design-time text is longer than the 3-character MaxLength declared for this
            ' column, so a designer preview can show more than an edited value may hold.
            If Bootstrapper.IsDesignMode = True Then
                Return "(NationalityCode Value)"
            Else
                ' Nothing when no pupil record is loaded.
                Return PupilID_PupilLK?.NationalityCode
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the label for PupilID_NationalityCode.
    ''' </summary>
    Public ReadOnly Property PupilID_NationalityCode_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("PupilID_NationalityCode", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("NationalityCode", "Nationality Code")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property PupilID_NationalityCode_Visible As Boolean
        Get
            Dim userCodeResponse = UserCodeCheckVisibility("PupilID_NationalityCode")
            Select Case userCodeResponse
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.BrowseMode Then
                        ' Nothing or an empty code both hide the field in browse mode, by the same
                        ' VB string-equality rule as PupilID_EducationEstablishment_Visible.
                        If PupilID_NationalityCode = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else : Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' ViewModel credentials used to access item.PupilID_EthnicGroup.
    ''' </summary>
    <VSEditor("tblPupil", "EthnicGroup")> _
    Public ReadOnly Property PupilID_EthnicGroup As Guid?
        Get
            ' Fixed design-time Guid, as for the other Guid-valued fields.
            If Bootstrapper.IsDesignMode = True Then
                Return New Guid("00000000-0000-0000-0000-000000000000")
            Else
                ' Reads the ethnic group Guid through PupilID_PupilLK, giving Nothing when either
                ' the record or the value is absent.
                Return PupilID_PupilLK?.EthnicGroup
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the label for PupilID_EthnicGroup.
    ''' </summary>
    Public ReadOnly Property PupilID_EthnicGroup_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("PupilID_EthnicGroup", strLabel) = False Then
                ' Fallback label text is "Ethnic Group" when UserGetLabelDsc returns False.
                strLabel = XperiosLanguage.GetLanguageString("EthnicGroup", "Ethnic Group")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property PupilID_EthnicGroup_Visible As Boolean
        Get
            Dim userCodeResponse = UserCodeCheckVisibility("PupilID_EthnicGroup")
            Select Case userCodeResponse
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.BrowseMode Then
                        ' In browse mode an unset ethnic group hides the field. Other modes show
                        ' it for entry.
                        If PupilID_EthnicGroup Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else : Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' ViewModel credentials used to access item.PupilID_DOB.
    ''' </summary>
    <VSEditor("tblPupil", "DOB")> _
    Public ReadOnly Property PupilID_DOB As Date?
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' Converted implicitly from the string literal to Date?, as for the question date
                ' in design mode.
                Return "01-Jan-2000"
            Else
                ' Date of birth as Date?, Nothing when absent or when the record is not loaded.
                Return PupilID_PupilLK?.DOB
            End If
        End Get
    End Property

    ''' <summary>
    ''' Uses the same rule as PupilID_ContactShareInfoQuestionDate_Formatted, keyed by "PupilID_DOB"
    ''' for the user formatter.
    ''' </summary>
    Public ReadOnly Property PupilID_DOB_Formatted As String
        Get
            Dim formatted As String = ""
            If UserGetFormattedValue("PupilID_DOB", formatted) = False Then
                If PupilID_DOB IsNot Nothing Then
                    ' With an English UI culture a birth date of 23 November 2014 renders as
                    ' "23-Nov-14". The two-digit year means dates a century apart produce the same
                    ' text.
                    formatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_DOB)
                End If
            End If
            Return formatted
        End Get
    End Property

    ''' <summary>
    ''' Returns the label for PupilID_DOB.
    ''' </summary>
    Public ReadOnly Property PupilID_DOB_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("PupilID_DOB", strLabel) = False Then
                ' Key and fallback text are both "DOB", so without a translation the label reads
                ' "DOB".
                strLabel = XperiosLanguage.GetLanguageString("DOB", "DOB")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property PupilID_DOB_Visible As Boolean
        Get
            Dim userCodeResponse = UserCodeCheckVisibility("PupilID_DOB")
            Select Case userCodeResponse
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.BrowseMode Then
                        ' Browse mode hides a missing date of birth.
                        If PupilID_DOB Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else : Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' ViewModel credentials used to access item.PupilID_Gender.
    ''' </summary>
    <VSEditor("tblPupil", "Gender")> _
    Public ReadOnly Property PupilID_Gender As Guid?
        Get
            ' Fixed design-time Guid for gender.
            If Bootstrapper.IsDesignMode = True Then
                Return New Guid("00000000-0000-0000-0000-000000000000")
            Else
                ' Gender is held as a Guid? reference, not as text.
                Return PupilID_PupilLK?.Gender
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the label for PupilID_Gender.
    ''' </summary>
    Public ReadOnly Property PupilID_Gender_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("PupilID_Gender", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("Gender", "Gender")
            End If
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Hook first. In browse mode the field shows only if a gender Guid is set, and in every other
    ''' mode it always shows.
    ''' </summary>
    Public ReadOnly Property PupilID_Gender_Visible As Boolean
        Get
            Dim userCodeResponse = UserCodeCheckVisibility("PupilID_Gender")
            Select Case userCodeResponse
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.BrowseMode Then
                        If PupilID_Gender Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else : Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' ViewModel credentials used to access item.PupilID_FirstName.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)> _
    Public ReadOnly Property PupilID_FirstName As String
        Get
            ' The attribute names tblContact as the source table, yet the value is read through
            ' PupilID_PupilLK like the tblPupil fields, so that object carries both sets of
            ' columns.
            If Bootstrapper.IsDesignMode = True Then
                Return "(FirstName Value)"
            Else
                ' Nothing when the record is not loaded, and the visibility check treats that as
                ' empty.
                Return PupilID_PupilLK?.FirstName
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the label for PupilID_FirstName.
    ''' </summary>
    Public ReadOnly Property PupilID_FirstName_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("PupilID_FirstName", strLabel) = False Then
                ' Fallback label text is "First Name".
                strLabel = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property PupilID_FirstName_Visible As Boolean
        Get
            Dim userCodeResponse = UserCodeCheckVisibility("PupilID_FirstName")
            Select Case userCodeResponse
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.BrowseMode Then
                        ' Nothing and "" both count as empty here. A first name made only of
                        ' spaces is not "", so it counts as present and stays visible in browse
                        ' mode.
                        If PupilID_FirstName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else : Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' ViewModel credentials used to access item.PupilID_AddressLine1.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)> _
    Public ReadOnly Property PupilID_AddressLine1 As String
        Get
            ' Design-time text for the first address line, limited to 50 characters by the
            ' attribute when edited.
            If Bootstrapper.IsDesignMode = True Then
                Return "(AddressLine1 Value)"
            Else
                ' Address fields all read straight from PupilID_PupilLK, with no trimming or
                ' joining.
                Return PupilID_PupilLK?.AddressLine1
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the label for PupilID_AddressLine1.
    ''' </summary>
    Public ReadOnly Property PupilID_AddressLine1_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("PupilID_AddressLine1", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property PupilID_AddressLine1_Visible As Boolean
        Get
            Dim userCodeResponse = UserCodeCheckVisibility("PupilID_AddressLine1")
            Select Case userCodeResponse
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.BrowseMode Then
                        ' In browse mode an empty or missing first address line is hidden.
                        If PupilID_AddressLine1 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else : Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' ViewModel credentials used to access item.PupilID_AddressLine2.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)> _
    Public ReadOnly Property PupilID_AddressLine2 As String
        Get
            ' Design-time text for the second address line.
            If Bootstrapper.IsDesignMode = True Then
                Return "(AddressLine2 Value)"
            Else
                Return PupilID_PupilLK?.AddressLine2
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the label for PupilID_AddressLine2.
    ''' </summary>
    Public ReadOnly Property PupilID_AddressLine2_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("PupilID_AddressLine2", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property PupilID_AddressLine2_Visible As Boolean
        Get
            Dim userCodeResponse = UserCodeCheckVisibility("PupilID_AddressLine2")
            Select Case userCodeResponse
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.BrowseMode Then
                        ' An empty AddressLine2 hides only this line in browse mode. Each address
                        ' line decides its own visibility independently.
                        If PupilID_AddressLine2 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else : Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' ViewModel credentials used to access item.PupilID_Town.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)> _
    Public ReadOnly Property PupilID_Town As String
        Get
            ' Design-time text for the town.
            If Bootstrapper.IsDesignMode = True Then
                Return "(Town Value)"
            Else
                Return PupilID_PupilLK?.Town
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the label for PupilID_Town.
    ''' </summary>
    Public ReadOnly Property PupilID_Town_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("PupilID_Town", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("Town", "Town")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property PupilID_Town_Visible As Boolean
        Get
            Dim userCodeResponse = UserCodeCheckVisibility("PupilID_Town")
            Select Case userCodeResponse
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.BrowseMode Then
                        ' In browse mode the town is hidden when Nothing or "". Other modes show
                        ' it.
                        If PupilID_Town = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else : Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' ViewModel credentials used to access item.PupilID_County.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)> _
    Public ReadOnly Property PupilID_County As String
        Get
            ' Design-time text for the county.
            If Bootstrapper.IsDesignMode = True Then
                Return "(County Value)"
            Else
                Return PupilID_PupilLK?.County
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the label for PupilID_County.
    ''' </summary>
    Public ReadOnly Property PupilID_County_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("PupilID_County", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("County", "County")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property PupilID_County_Visible As Boolean
        Get
            Dim userCodeResponse = UserCodeCheckVisibility("PupilID_County")
            Select Case userCodeResponse
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.BrowseMode Then
                        ' In browse mode a missing county hides the field, in the same way as the
                        ' other address parts.
                        If PupilID_County = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else : Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' ViewModel credentials used to access item.PupilID_PostCode.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)> _
    Public ReadOnly Property PupilID_PostCode As String
        Get
            ' Design-time text for the post code. Edited values are limited to 10 characters by
            ' the attribute.
            If Bootstrapper.IsDesignMode = True Then
                Return "(PostCode Value)"
            Else
                Return PupilID_PupilLK?.PostCode
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the label for PupilID_PostCode.
    ''' </summary>
    Public ReadOnly Property PupilID_PostCode_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("PupilID_PostCode", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property PupilID_PostCode_Visible As Boolean
        Get
            Dim userCodeResponse = UserCodeCheckVisibility("PupilID_PostCode")
            Select Case userCodeResponse
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.BrowseMode Then
                        ' An absent post code hides the field in browse mode. In insert, update,
                        ' new and delete modes it is always shown unless the hook says Hide.
                        If PupilID_PostCode = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else : Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' ViewModel credentials used to access item.PupilID_CountryCode.
    ''' </summary>
    <VSEditor("tblContact", "CountryCode", MaxLength:=3)> _
    Public ReadOnly Property PupilID_CountryCode As String
        Get
            ' Design-time text for the country code, whose edited values are limited to 3
            ' characters.
            If Bootstrapper.IsDesignMode = True Then
                Return "(CountryCode Value)"
            Else
                Return PupilID_PupilLK?.CountryCode
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the label for PupilID_CountryCode.
    ''' </summary>
    Public ReadOnly Property PupilID_CountryCode_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("PupilID_CountryCode", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("CountryCode", "Country Code")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property PupilID_CountryCode_Visible As Boolean
        Get
            Dim userCodeResponse = UserCodeCheckVisibility("PupilID_CountryCode")
            Select Case userCodeResponse
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.BrowseMode Then
                        ' In browse mode the field is hidden when the country code is Nothing or
                        ' "".
                        If PupilID_CountryCode = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else : Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' ViewModel credentials used to access item.PupilID_Email.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)> _
    Public ReadOnly Property PupilID_Email As String
        Get
            ' Design-time text for the email address, whose edited values are limited to 100
            ' characters.
            If Bootstrapper.IsDesignMode = True Then
                Return "(Email Value)"
            Else
                ' No format check happens here. The stored email string is returned exactly as
                ' PupilID_PupilLK holds it.
                Return PupilID_PupilLK?.Email
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the label for PupilID_Email.
    ''' </summary>
    Public ReadOnly Property PupilID_Email_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("PupilID_Email", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property PupilID_Email_Visible As Boolean
        Get
            Dim userCodeResponse = UserCodeCheckVisibility("PupilID_Email")
            Select Case userCodeResponse
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.BrowseMode Then
                        ' An empty email hides the field in browse mode, and any non-empty text
                        ' shows it.
                        If PupilID_Email = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else : Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' ViewModel credentials used to access item.PupilID_Mobile1.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)> _
    Public ReadOnly Property PupilID_Mobile1 As String
        Get
            ' Design-time text for the first mobile number, whose edited values are limited to 20
            ' characters.
            If Bootstrapper.IsDesignMode = True Then
                Return "(Mobile1 Value)"
            Else
                ' Returns the stored mobile number as text, or Nothing when no pupil record is
                ' loaded.
                Return PupilID_PupilLK?.Mobile1
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the label for PupilID_Mobile1.
    ''' </summary>
    Public ReadOnly Property PupilID_Mobile1_Label As String
        Get
            Dim strLabel As String = ""
            ' Override lookup is keyed by "PupilID_Mobile1". If it returns False, the label comes
            ' from the "Mobile1" key with "Mobile 1" as the second argument.
            If UserGetLabelDsc("PupilID_Mobile1", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return strLabel
        End Get
    End Property

End Class
