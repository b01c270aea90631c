' Exposes fields of the pupil record reached through PupilID_PupilLK as read-only values, labels,
' visibility flags and, for dates, display text for bound editors. Each value property returns a
' fixed placeholder in design mode and otherwise reads the matching member through a
' null-conditional access, so a missing lookup yields Nothing or False rather than an exception.
' Each label first lets UserGetLabelDsc supply text and falls back to a language-string lookup
' with an English default. Each visibility flag maps the UserCodeCheckVisibility result. Under
' Hidden_IfNotList, most fields are hidden in display mode when their value is empty, and Boolean
' fields stay shown.
Imports System.Runtime.CompilerServices
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Imports Zendevio.ViewModels

Partial Public Class ApplicationLineViewModel

    ''' <summary>
    ''' BeenInCare_Yes editor
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_Yes_Visible As Boolean
        Get
            ' Visibility comes entirely from UserCodeCheckVisibility, keyed by the editor name.
            ' Invisible and any unlisted result give False, and MustBeVisible gives True.
            ' Hidden_IfNotList also gives True here, with no check on the value or the view mode.
            Select Case UserCodeCheckVisibility("PupilID_BeenInCare_Yes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.MustBeVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden_IfNotList
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' TimeInCare editor
    ''' </summary>
    <VSEditor("tblPupil", "TimeInCare", MaxLength:=50)>
    Public ReadOnly Property PupilID_TimeInCare As String
        Get
            ' Design mode gets a readable placeholder so the editor shows text at design time. At
            ' run time the null-conditional read returns Nothing when PupilID_PupilLK is Nothing.
            If Bootstrapper.IsDesignMode Then Return "(TimeInCare Value)"
            Return PupilID_PupilLK?.TimeInCare
        End Get
    End Property

    ''' <summary>
    ''' Label text for the TimeInCare editor, resolved fresh on every read.
    ''' </summary>
    Public ReadOnly Property PupilID_TimeInCare_Label As String
        Get
            Dim labeldsc = ""
            ' UserGetLabelDsc fills labeldsc by reference and returns True when it has supplied a
            ' label. Only a False result leads to the language lookup below, so a label it
            ' supplies, even an empty one, wins.
            If Not UserGetLabelDsc("PupilID_TimeInCare", labeldsc) Then
                ' The first argument is the language key and the second is the English text used
                ' by the lookup's fallback.
                labeldsc = XperiosLanguage.GetLanguageString("TimeInCare", "Time In Care")
            End If
            Return labeldsc
        End Get
    End Property

    ''' <summary>
    ''' TimeInCare editor
    ''' </summary>
    Public ReadOnly Property PupilID_TimeInCare_Visible As Boolean
        Get
            ' The value check under Hidden_IfNotList reads PupilID_TimeInCare, so in design mode
            ' it sees the placeholder text and never hides.
            Select Case UserCodeCheckVisibility("PupilID_TimeInCare")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.MustBeVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden_IfNotList
                    ' Visual Basic's string equality treats Nothing as equal to "", so the editor
                    ' hides for either a blank value or a missing lookup, but only in display view
                    ' mode. In any other view mode it stays visible so the value can still be
                    ' entered.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewModeDisplay AndAlso PupilID_TimeInCare = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' YoungCarer editor
    ''' </summary>
    <VSEditor("tblPupil", "YoungCarer")>
    Public ReadOnly Property PupilID_YoungCarer As Boolean
        Get
            ' Design mode shows the check box as unticked.
            If Bootstrapper.IsDesignMode Then Return False
            ' The null-conditional read produces a Boolean? that is Nothing when the lookup is
            ' missing, and If(..., False) turns that into False. A missing pupil therefore looks
            ' the same as an explicit False.
            Return If(PupilID_PupilLK?.YoungCarer, False)
        End Get
    End Property

    Public ReadOnly Property PupilID_YoungCarer_Label As String
        Get
            Dim labeldsc = ""
            If Not UserGetLabelDsc("PupilID_YoungCarer", labeldsc) Then
                labeldsc = XperiosLanguage.GetLanguageString("YoungCarer", "Young Carer")
            End If
            Return labeldsc
        End Get
    End Property

    ''' <summary>
    ''' YoungCarer editor
    ''' </summary>
    Public ReadOnly Property PupilID_YoungCarer_Visible As Boolean
        Get
            ' A Boolean value has no empty state, so Hidden_IfNotList keeps this editor visible in
            ' every view mode, unlike the string and nullable fields that hide when blank in
            ' display mode.
            Select Case UserCodeCheckVisibility("PupilID_YoungCarer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.MustBeVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden_IfNotList
                    Dim x = Me.ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Contact1ID editor
    ''' </summary>
    <VSEditor("tblPupil", "Contact1ID")>
    Public ReadOnly Property PupilID_Contact1ID As Guid?
        Get
            ' Design mode returns a fixed Guid placeholder. At run time the value is Nothing
            ' either when no Contact1ID is stored or when PupilID_PupilLK is Nothing.
            If Bootstrapper.IsDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")
            Return PupilID_PupilLK?.Contact1ID
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the language key Contact1ID with the default text shown below when no user
    ''' label is supplied.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact1ID_Label As String
        Get
            Dim labeldsc = ""
            If Not UserGetLabelDsc("PupilID_Contact1ID", labeldsc) Then
                labeldsc = XperiosLanguage.GetLanguageString("Contact1ID", "Contact 1ID")
            End If
            Return labeldsc
        End Get
    End Property

    ''' <summary>
    ''' Contact1ID editor
    ''' </summary>
    Public ReadOnly Property PupilID_Contact1ID_Visible As Boolean
        Get
            ' Same mapping as the other editors. Only Hidden_IfNotList depends on the value and
            ' the view mode.
            Select Case UserCodeCheckVisibility("PupilID_Contact1ID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.MustBeVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden_IfNotList
                    ' For a Guid? the emptiness test is Is Nothing. In display mode the editor is
                    ' hidden when no contact is linked or the lookup is missing. Design mode
                    ' always has a value, so it is never hidden there.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewModeDisplay AndAlso PupilID_Contact1ID Is Nothing Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Contact2ID editor
    ''' </summary>
    <VSEditor("tblPupil", "Contact2ID")>
    Public ReadOnly Property PupilID_Contact2ID As Guid?
        Get
            ' Mirrors Contact1ID for the second contact slot, with the same placeholder and null
            ' handling.
            If Bootstrapper.IsDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")
            Return PupilID_PupilLK?.Contact2ID
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact2ID_Label As String
        Get
            Dim labeldsc = ""
            If Not UserGetLabelDsc("PupilID_Contact2ID", labeldsc) Then
                labeldsc = XperiosLanguage.GetLanguageString("Contact2ID", "Contact 2ID")
            End If
            Return labeldsc
        End Get
    End Property

    ''' <summary>
    ''' Contact2ID editor
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2ID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Contact2ID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.MustBeVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden_IfNotList
                    ' Hidden in display mode when no second contact is set, and shown in every
                    ' other view mode.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewModeDisplay AndAlso PupilID_Contact2ID Is Nothing Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Contact1RelationshipType editor
    ''' </summary>
    <VSEditor("tblPupil", "Contact1RelationshipType")>
    Public ReadOnly Property PupilID_Contact1RelationshipType As Guid?
        Get
            ' Relationship types are held as Guid? values, so Nothing stands for "not set" as well
            ' as "pupil not loaded".
            If Bootstrapper.IsDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")
            Return PupilID_PupilLK?.Contact1RelationshipType
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact1RelationshipType_Label As String
        Get
            Dim labeldsc = ""
            If Not UserGetLabelDsc("PupilID_Contact1RelationshipType", labeldsc) Then
                labeldsc = XperiosLanguage.GetLanguageString("Contact1RelationshipType", "Contact 1Relationship Type")
            End If
            Return labeldsc
        End Get
    End Property

    ''' <summary>
    ''' Contact1RelationshipType editor
    ''' </summary>
    Public ReadOnly Property PupilID_Contact1RelationshipType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Contact1RelationshipType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.MustBeVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden_IfNotList
                    ' Hidden in display mode only when no relationship type is recorded for the
                    ' first contact.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewModeDisplay AndAlso PupilID_Contact1RelationshipType Is Nothing Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Contact2RelationshipType editor
    ''' </summary>
    <VSEditor("tblPupil", "Contact2RelationshipType")>
    Public ReadOnly Property PupilID_Contact2RelationshipType As Guid?
        Get
            ' Same pattern for the second contact's relationship type.
            If Bootstrapper.IsDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")
            Return PupilID_PupilLK?.Contact2RelationshipType
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact2RelationshipType_Label As String
        Get
            Dim labeldsc = ""
            If Not UserGetLabelDsc("PupilID_Contact2RelationshipType", labeldsc) Then
                labeldsc = XperiosLanguage.GetLanguageString("Contact2RelationshipType", "Contact 2Relationship Type")
            End If
            Return labeldsc
        End Get
    End Property

    ''' <summary>
    ''' Contact2RelationshipType editor
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2RelationshipType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Contact2RelationshipType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.MustBeVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden_IfNotList
                    ' Uses the same Is Nothing rule as the first contact's relationship type.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewModeDisplay AndAlso PupilID_Contact2RelationshipType Is Nothing Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' EducationEstablishment editor
    ''' </summary>
    <VSEditor("tblPupil", "EducationEstablishment", MaxLength:=250)>
    Public ReadOnly Property PupilID_EducationEstablishment As String
        Get
            ' The VSEditor attribute declares a MaxLength of 250 for this text. This getter does
            ' not enforce that limit.
            If Bootstrapper.IsDesignMode Then Return "(EducationEstablishment Value)"
            Return PupilID_PupilLK?.EducationEstablishment
        End Get
    End Property

    Public ReadOnly Property PupilID_EducationEstablishment_Label As String
        Get
            Dim labeldsc = ""
            If Not UserGetLabelDsc("PupilID_EducationEstablishment", labeldsc) Then
                labeldsc = XperiosLanguage.GetLanguageString("EducationEstablishment", "Education Establishment")
            End If
            Return labeldsc
        End Get
    End Property

    ''' <summary>
    ''' EducationEstablishment editor
    ''' </summary>
    Public ReadOnly Property PupilID_EducationEstablishment_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_EducationEstablishment")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.MustBeVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden_IfNotList
                    ' A blank or missing establishment hides the editor in display mode, because
                    ' Nothing compares equal to "".
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewModeDisplay AndAlso PupilID_EducationEstablishment = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' ContactShareInfoQuestionDate editor
    ''' </summary>
    <VSEditor("tblPupil", "ContactShareInfoQuestionDate")>
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate As Date?
        Get
            ' The string literal is converted implicitly to the Date? return type, so design mode
            ' shows a fixed sample date instead of an empty editor.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            Return PupilID_PupilLK?.ContactShareInfoQuestionDate
        End Get
    End Property

    ''' <summary>
    ''' Display text for the date, used where the raw Date? value would be unsuitable for showing to
    ''' the user.
    ''' </summary>
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Formatted As String
        Get
            Dim formatted = ""
            ' UserGetFormattedValue gets the first chance to produce the text by reference.
            ' Built-in formatting runs only when it returns False.
            If Not UserGetFormattedValue("PupilID_ContactShareInfoQuestionDate", formatted) Then
                ' The pattern gives a two-digit day, the month abbreviation of the current UI
                ' culture and a two-digit year, for example 07-<month>-<yy>. When the date is
                ' Nothing, the text stays "".
                If PupilID_ContactShareInfoQuestionDate IsNot Nothing Then formatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ContactShareInfoQuestionDate)
            End If
            Return formatted
        End Get
    End Property

    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Label As String
        Get
            Dim labeldsc = ""
            ' Label fallback key ContactShareInfoQuestionDate, used only when no user label is
            ' returned.
            If Not UserGetLabelDsc("PupilID_ContactShareInfoQuestionDate", labeldsc) Then
                labeldsc = XperiosLanguage.GetLanguageString("ContactShareInfoQuestionDate", "Contact Share Info Question Date")
            End If
            Return labeldsc
        End Get
    End Property

    ''' <summary>
    ''' ContactShareInfoQuestionDate editor
    ''' </summary>
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ContactShareInfoQuestionDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.MustBeVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden_IfNotList
                    ' Hidden in display mode only when no question date is recorded. The formatted
                    ' text is not consulted here.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewModeDisplay AndAlso PupilID_ContactShareInfoQuestionDate Is Nothing Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Contact1ShareInfoAllowed editor
    ''' </summary>
    <VSEditor("tblPupil", "Contact1ShareInfoAllowed")>
    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed As Boolean
        Get
            ' Nothing converted to Boolean is False, so design mode shows an unticked box.
            If Bootstrapper.IsDesignMode Then Return Nothing
            ' A missing lookup or a False value both give False, so the editor cannot tell "not
            ' loaded" from "not allowed".
            Return If(PupilID_PupilLK?.Contact1ShareInfoAllowed, False)
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed_Label As String
        Get
            Dim labeldsc = ""
            If Not UserGetLabelDsc("PupilID_Contact1ShareInfoAllowed", labeldsc) Then
                ' The default English text is passed as given when no translation or user label
                ' exists.
                labeldsc = XperiosLanguage.GetLanguageString("Contact1ShareInfoAllowed", "Contact 1Share Info Allowed")
            End If
            Return labeldsc
        End Get
    End Property

    ''' <summary>
    ''' Contact1ShareInfoAllowed editor
    ''' </summary>
    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed_Visible As Boolean
        Get
            ' Hidden_IfNotList leaves this Boolean editor visible regardless of view mode.
            Select Case UserCodeCheckVisibility("PupilID_Contact1ShareInfoAllowed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.MustBeVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden_IfNotList
                    Dim x = Me.ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Contact2ShareInfoAllowed editor
    ''' </summary>
    <VSEditor("tblPupil", "Contact2ShareInfoAllowed")>
    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed As Boolean
        Get
            ' Same design-time behaviour as Contact1ShareInfoAllowed: Nothing becomes False.
            If Bootstrapper.IsDesignMode Then Return Nothing
            ' Coalesces a missing lookup to False, exactly like the first contact's flag.
            Return If(PupilID_PupilLK?.Contact2ShareInfoAllowed, False)
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed_Label As String
        Get
            Dim labeldsc = ""
            If Not UserGetLabelDsc("PupilID_Contact2ShareInfoAllowed", labeldsc) Then
                labeldsc = XperiosLanguage.GetLanguageString("Contact2ShareInfoAllowed", "Contact 2Share Info Allowed")
            End If
            Return labeldsc
        End Get
    End Property

    ''' <summary>
    ''' Contact2ShareInfoAllowed editor
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed_Visible As Boolean
        Get
            ' Visibility follows the same rule as the first contact's share flag.
            Select Case UserCodeCheckVisibility("PupilID_Contact2ShareInfoAllowed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.MustBeVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden_IfNotList
                    Dim x = Me.ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' NationalityCode editor
    ''' </summary>
    <VSEditor("tblPupil", "NationalityCode", MaxLength:=3)>
    Public ReadOnly Property PupilID_NationalityCode As String
        Get
            ' The VSEditor attribute limits the code to three characters in the editor. The
            ' design-time placeholder is longer than that and is only for display.
            If Bootstrapper.IsDesignMode Then Return "(NationalityCode Value)"
            Return PupilID_PupilLK?.NationalityCode
        End Get
    End Property

    Public ReadOnly Property PupilID_NationalityCode_Label As String
        Get
            Dim labeldsc = ""
            If Not UserGetLabelDsc("PupilID_NationalityCode", labeldsc) Then
                labeldsc = XperiosLanguage.GetLanguageString("NationalityCode", "Nationality Code")
            End If
            Return labeldsc
        End Get
    End Property

    ''' <summary>
    ''' NationalityCode editor
    ''' </summary>
    Public ReadOnly Property PupilID_NationalityCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_NationalityCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.MustBeVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden_IfNotList
                    ' An empty or missing nationality code hides the editor in display mode
                    ' through the Nothing-equals-"" comparison.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewModeDisplay AndAlso PupilID_NationalityCode = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' EthnicGroup editor
    ''' </summary>
    <VSEditor("tblPupil", "EthnicGroup")>
    Public ReadOnly Property PupilID_EthnicGroup As Guid?
        Get
            ' The ethnic group is stored as a Guid?, so the placeholder and null handling match
            ' the other Guid fields.
            If Bootstrapper.IsDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")
            Return PupilID_PupilLK?.EthnicGroup
        End Get
    End Property

    Public ReadOnly Property PupilID_EthnicGroup_Label As String
        Get
            Dim labeldsc = ""
            If Not UserGetLabelDsc("PupilID_EthnicGroup", labeldsc) Then
                labeldsc = XperiosLanguage.GetLanguageString("EthnicGroup", "Ethnic Group")
            End If
            Return labeldsc
        End Get
    End Property

    ''' <summary>
    ''' EthnicGroup editor
    ''' </summary>
    Public ReadOnly Property PupilID_EthnicGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_EthnicGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.MustBeVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden_IfNotList
                    ' Hidden in display mode when no ethnic group is recorded.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewModeDisplay AndAlso PupilID_EthnicGroup Is Nothing Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' DOB editor
    ''' </summary>
    <VSEditor("tblPupil", "DOB")>
    Public ReadOnly Property PupilID_DOB As Date?
        Get
            ' As with the question date, a string literal is implicitly converted to the Date?
            ' result for design mode.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            Return PupilID_PupilLK?.DOB
        End Get
    End Property

    ''' <summary>
    ''' Formatted DOB text, empty when there is no date and no user-supplied formatting.
    ''' </summary>
    Public ReadOnly Property PupilID_DOB_Formatted As String
        Get
            Dim formatted = ""
            ' A True result from UserGetFormattedValue means its text is used as is, even when the
            ' DOB is Nothing.
            If Not UserGetFormattedValue("PupilID_DOB", formatted) Then
                ' Formatting uses CurrentUICulture from the calling thread, so month abbreviations
                ' follow that thread's UI language.
                If PupilID_DOB IsNot Nothing Then formatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_DOB)
            End If
            Return formatted
        End Get
    End Property

    Public ReadOnly Property PupilID_DOB_Label As String
        Get
            Dim labeldsc = ""
            If Not UserGetLabelDsc("PupilID_DOB", labeldsc) Then
                ' The key and the default text are both DOB, so the label reads the same when no
                ' translation exists.
                labeldsc = XperiosLanguage.GetLanguageString("DOB", "DOB")
            End If
            Return labeldsc
        End Get
    End Property

    ''' <summary>
    ''' DOB editor
    ''' </summary>
    Public ReadOnly Property PupilID_DOB_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_DOB")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.MustBeVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden_IfNotList
                    ' Hidden in display mode when the date of birth is missing. In edit modes the
                    ' editor stays shown so a date can be entered.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewModeDisplay AndAlso PupilID_DOB Is Nothing Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Gender editor
    ''' </summary>
    <VSEditor("tblPupil", "Gender")>
    Public ReadOnly Property PupilID_Gender As Guid?
        Get
            ' Gender is a Guid? reference, handled like the other lookup-style Guid fields.
            If Bootstrapper.IsDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")
            Return PupilID_PupilLK?.Gender
        End Get
    End Property

    Public ReadOnly Property PupilID_Gender_Label As String
        Get
            Dim labeldsc = ""
            If Not UserGetLabelDsc("PupilID_Gender", labeldsc) Then
                labeldsc = XperiosLanguage.GetLanguageString("Gender", "Gender")
            End If
            Return labeldsc
        End Get
    End Property

    ''' <summary>
    ''' Gender editor
    ''' </summary>
    Public ReadOnly Property PupilID_Gender_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Gender")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.MustBeVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden_IfNotList
                    ' Hidden in display mode only when no gender reference is set.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewModeDisplay AndAlso PupilID_Gender Is Nothing Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' FirstName editor
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property PupilID_FirstName As String
        Get
            ' The attribute names tblContact, yet the value is read from the same PupilID_PupilLK
            ' object as the tblPupil fields. Design mode returns placeholder text.
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            Return PupilID_PupilLK?.FirstName
        End Get
    End Property

    Public ReadOnly Property PupilID_FirstName_Label As String
        Get
            Dim labeldsc = ""
            If Not UserGetLabelDsc("PupilID_FirstName", labeldsc) Then
                labeldsc = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return labeldsc
        End Get
    End Property

    ''' <summary>
    ''' FirstName editor
    ''' </summary>
    Public ReadOnly Property PupilID_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.MustBeVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden_IfNotList
                    ' A blank first name hides the editor in display mode, and a missing lookup
                    ' counts as blank.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewModeDisplay AndAlso PupilID_FirstName = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' AddressLine1 editor
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property PupilID_AddressLine1 As String
        Get
            ' Reads the first address line from the pupil lookup, returning Nothing when the
            ' lookup is absent.
            If Bootstrapper.IsDesignMode Then Return "(AddressLine1 Value)"
            Return PupilID_PupilLK?.AddressLine1
        End Get
    End Property

    Public ReadOnly Property PupilID_AddressLine1_Label As String
        Get
            Dim labeldsc = ""
            If Not UserGetLabelDsc("PupilID_AddressLine1", labeldsc) Then
                labeldsc = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            Return labeldsc
        End Get
    End Property

    ''' <summary>
    ''' AddressLine1 editor
    ''' </summary>
    Public ReadOnly Property PupilID_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.MustBeVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden_IfNotList
                    ' Display mode hides the editor for an empty or missing first address line.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewModeDisplay AndAlso PupilID_AddressLine1 = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' AddressLine2 editor
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property PupilID_AddressLine2 As String
        Get
            ' Same read and placeholder pattern as AddressLine1, for the second line.
            If Bootstrapper.IsDesignMode Then Return "(AddressLine2 Value)"
            Return PupilID_PupilLK?.AddressLine2
        End Get
    End Property

    ''' <summary>
    ''' Label for the second address line, with user override first and language lookup second.
    ''' </summary>
    Public ReadOnly Property PupilID_AddressLine2_Label As String
        Get
            Dim labeldsc = ""
            ' UserGetLabelDsc must return False for the default language string to be used.
            If Not UserGetLabelDsc("PupilID_AddressLine2", labeldsc) Then
                labeldsc = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If
            Return labeldsc
        End Get
    End Property

End Class
