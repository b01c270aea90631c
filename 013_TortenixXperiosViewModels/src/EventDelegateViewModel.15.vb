' Exposes read-only pupil fields on the event delegate view model. Each field is read through the
' PupilID_PupilLK lookup object and comes as a set of value, label, sometimes formatted text, and
' visibility properties. Value properties return fixed samples when Bootstrapper.IsDesignMode is
' set; otherwise they read the lookup with ?., so an unloaded pupil gives Nothing, or False for
' Booleans. Label and formatted properties let user code supply text through UserGetLabelDsc or
' UserGetFormattedValue, and fall back to a language lookup or a built-in format only when that
' call returns False. Visibility properties take an explicit Hide or Show from
' UserCodeCheckVisibility; when nothing is specified, an empty value hides the field in Input view
' mode and any other mode shows it.
Imports Tortenix.Xperios.Client, Tortenix.Xperios.Core, Tortenix.Xperios.DataProxy, Tortenix.Xperios.Models
Imports System.Text, Tortenix.Xperios.Client.Document
Imports System.Text.RegularExpressions, System.Web

Partial Public Class EventDelegateViewModel

#Region "Data Inputs Header Section Level"
#Region "PupilID_SchoolYearOffset_Visible"
    ''' <summary>
    ''' PupilID_SchoolYearOffset is compared with 0 as its empty value. With no override in Input
    ''' mode, an offset of 0 hides the field and an offset of 1 or -1 shows it; outside Input mode
    ''' any offset shows.
    ''' </summary>
    Public ReadOnly Property PupilID_SchoolYearOffset_Visible As Boolean
        Get
            ' The key passed to UserCodeCheckVisibility is a string literal equal to the property
            ' name without _Visible. Renaming the property does not rename the key, and every
            ' field below follows the same pattern.
            Select Case Me.UserCodeCheckVisibility("PupilID_SchoolYearOffset")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only Input mode can hide a field by default. Every other view mode falls
                    ' through to the Return True after the inner If.
                    If Me.ViewMode = XperiosViewModelEnums.ViewModeEnum.Input Then
                        If PupilID_SchoolYearOffset = 0 Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    'Just in case, we check for every condition.
                    Return False
            End Select
        End Get
    End Property
#End Region
#End Region

#Region "Background History Section"

    ''' <summary>
    ''' The attribute binds this to the BeenInCare column of tblPupil with MaxLength 1. That length
    ''' matches the one-letter codes N, P and Y that PupilID_BeenInCare_Formatted decodes.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblPupil", "BeenInCare", MaxLength:=1)>
    Public ReadOnly Property PupilID_BeenInCare As String
        Get
            ' Design mode returns a fixed sample code without touching the lookup, so a designer
            ' can render the field with no pupil loaded. The sample decodes to No in the formatted
            ' property.
            If Bootstrapper.IsDesignMode Then
                Return "N"
            Else
                ' Gives Nothing when no pupil lookup is loaded. The formatted property turns that
                ' into empty text, and the visibility property treats it as empty.
                Return Me.PupilID_PupilLK?.BeenInCare
            End If
        End Get
    End Property

    ''' <summary>
    ''' Turns the stored one-letter code into display text, unless user code has already supplied
    ''' the text.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_Formatted As String
        Get
            Dim tmpVal As String = ""
            ' User code gets the first say. When UserGetFormattedValue returns True, the text left
            ' in tmpVal is returned as is and the code mapping below is skipped.
            If UserGetFormattedValue("PupilID_BeenInCare", tmpVal) = False Then
                ' A missing value returns empty text at once. Any code other than the three
                ' listed, including a blank one, also ends as empty text through Case Else.
                If PupilID_BeenInCare Is Nothing Then Return ""
                Dim enumerator As String = PupilID_BeenInCare
                ' Trace: a stored Y gives Yes, P gives Prefer not to say, and N gives No. An
                ' unlisted code such as X gives an empty string, so the raw code is never shown.
                Select Case enumerator
                    Case "N"
                        Return "No"
                    Case "P"
                        Return "Prefer not to say"
                    Case "Y"
                        Return "Yes"
                    Case Else
                        Return ""
                End Select
            Else
                Return tmpVal
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_BeenInCare_Label As String
        Get
            Dim tmpVal As String = ""
            ' The label comes from UserGetLabelDsc when it returns True. Otherwise XperiosLanguage
            ' is asked with the column name as key and the spaced English wording as second
            ' argument.
            If UserGetLabelDsc("PupilID_BeenInCare", tmpVal) = False Then
                Return XperiosLanguage.GetLanguageString("BeenInCare", "Been In Care")
            Else
                Return tmpVal
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_BeenInCare_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_BeenInCare")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = XperiosViewModelEnums.ViewModeEnum.Input Then
                        ' VB string equality treats Nothing as equal to an empty string. So in
                        ' Input mode both an unloaded pupil and a blank stored code hide the
                        ' field, and any one-letter code shows it.
                        If Me.PupilID_BeenInCare = "" Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    'Just in case, we check for every condition.
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The No answer option has its own visibility key, separate from the field. With no override
    ''' it shows in every view mode, whatever the current value is.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_No_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_BeenInCare_No")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    'Just in case, we check for every condition.
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the No option. The key literal keeps the spelling PerferNotToSay used in the
    ''' property name, so the two match.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_PerferNotToSay_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_BeenInCare_PerferNotToSay")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    'Just in case, we check for every condition.
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The third option of the set. None of the three option flags reads the others or
    ''' PupilID_BeenInCare_Visible, so each answer can be hidden on its own.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_Yes_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_BeenInCare_Yes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    'Just in case, we check for every condition.
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A text column with MaxLength 50. No formatted property exists for it, so screens show the
    ''' stored text as it is.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblPupil", "TimeInCare", MaxLength:=50)>
    Public ReadOnly Property PupilID_TimeInCare As String
        Get
            ' The design-mode sample wraps the column name in parentheses, which makes placeholder
            ' text easy to tell apart from real data in a designer.
            If Bootstrapper.IsDesignMode Then
                Return "(TimeInCare Value)"
            Else
                Return Me.PupilID_PupilLK?.TimeInCare
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_TimeInCare_Label As String
        Get
            Dim tmpVal As String = ""
            If UserGetLabelDsc("PupilID_TimeInCare", tmpVal) = False Then
                Return XperiosLanguage.GetLanguageString("TimeInCare", "Time In Care")
            Else
                Return tmpVal
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_TimeInCare_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_TimeInCare")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = XperiosViewModelEnums.ViewModeEnum.Input Then
                        ' Same Nothing-or-empty test as the other text fields. Input mode hides
                        ' Time In Care until the pupil record has text for it.
                        If Me.PupilID_TimeInCare = "" Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    'Just in case, we check for every condition.
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A Boolean with no nullable form, so an unloaded pupil and a stored False look the same to
    ''' every caller.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblPupil", "YoungCarer")>
    Public ReadOnly Property PupilID_YoungCarer As Boolean
        Get
            ' Design mode gives False, which is also what an unloaded pupil gives. The designer
            ' therefore shows the unset state.
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' With no pupil loaded, ?. yields Nothing, which this Boolean property returns as
                ' False.
                Return If(Me.PupilID_PupilLK?.YoungCarer, False)
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_YoungCarer_Label As String
        Get
            Dim tmpVal As String = ""
            If UserGetLabelDsc("PupilID_YoungCarer", tmpVal) = False Then
                Return XperiosLanguage.GetLanguageString("YoungCarer", "Young Carer")
            Else
                Return tmpVal
            End If
        End Get
    End Property

    ''' <summary>
    ''' There is no emptiness test here. A Boolean has no empty state, so with no override the field
    ''' shows in Input mode and in every other mode.
    ''' </summary>
    Public ReadOnly Property PupilID_YoungCarer_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_YoungCarer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = XperiosViewModelEnums.ViewModeEnum.Input Then
                        Return True
                    End If
                    Return True
                Case Else
                    'Just in case, we check for every condition.
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A nullable Guid, so a missing contact can be told apart from a present one.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblPupil", "Contact1ID")>
    Public ReadOnly Property PupilID_Contact1ID As System.Nullable(Of System.Guid)
        Get
            ' Design mode returns a parsed Guid that has a value rather than Nothing. An
            ' Input-mode visibility check in the designer therefore finds a value and shows the
            ' field.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' ?. yields Nothing when no pupil is loaded, and the nullable return type carries
                ' that Nothing through to callers.
                Return Me.PupilID_PupilLK?.Contact1ID
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact1ID_Label As String
        Get
            Dim tmpVal As String = ""
            If UserGetLabelDsc("PupilID_Contact1ID", tmpVal) = False Then
                Return XperiosLanguage.GetLanguageString("Contact1ID", "Contact 1 ID")
            Else
                Return tmpVal
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact1ID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Contact1ID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = XperiosViewModelEnums.ViewModeEnum.Input Then
                        ' For nullable values Is Nothing is the emptiness test, where text fields
                        ' compare with an empty string. Any Guid that has a value counts as
                        ' filled, whatever the value is.
                        If Me.PupilID_Contact1ID Is Nothing Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    'Just in case, we check for every condition.
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Mirrors Contact1ID for the second contact. Column name, label key and visibility key differ
    ''' only in the digit, so a change to one contact's fields usually needs the same change to the
    ''' other.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblPupil", "Contact2ID")>
    Public ReadOnly Property PupilID_Contact2ID As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.PupilID_PupilLK?.Contact2ID
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact2ID_Label As String
        Get
            Dim tmpVal As String = ""
            If UserGetLabelDsc("PupilID_Contact2ID", tmpVal) = False Then
                Return XperiosLanguage.GetLanguageString("Contact2ID", "Contact 2 ID")
            Else
                Return tmpVal
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact2ID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Contact2ID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = XperiosViewModelEnums.ViewModeEnum.Input Then
                        ' Input mode hides the second contact until the pupil record holds a Guid
                        ' for it. The first contact's visibility is decided on its own.
                        If Me.PupilID_Contact2ID Is Nothing Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    'Just in case, we check for every condition.
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A relationship type stored as a nullable Guid. No formatted property resolves it to a name,
    ''' so binding code works with the Guid itself.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblPupil", "Contact1RelationshipType")>
    Public ReadOnly Property PupilID_Contact1RelationshipType As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.PupilID_PupilLK?.Contact1RelationshipType
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact1RelationshipType_Label As String
        Get
            Dim tmpVal As String = ""
            If UserGetLabelDsc("PupilID_Contact1RelationshipType", tmpVal) = False Then
                Return XperiosLanguage.GetLanguageString("Contact1RelationshipType", "Contact 1 Relationship Type")
            Else
                Return tmpVal
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact1RelationshipType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Contact1RelationshipType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = XperiosViewModelEnums.ViewModeEnum.Input Then
                        ' Hidden in Input mode while no relationship type is recorded. This is
                        ' checked apart from Contact1ID, so a contact can show while its
                        ' relationship type is hidden.
                        If Me.PupilID_Contact1RelationshipType Is Nothing Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    'Just in case, we check for every condition.
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Second-contact counterpart of Contact1RelationshipType, with the same design-mode sample and
    ''' the same nullable handling.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblPupil", "Contact2RelationshipType")>
    Public ReadOnly Property PupilID_Contact2RelationshipType As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.PupilID_PupilLK?.Contact2RelationshipType
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact2RelationshipType_Label As String
        Get
            Dim tmpVal As String = ""
            If UserGetLabelDsc("PupilID_Contact2RelationshipType", tmpVal) = False Then
                Return XperiosLanguage.GetLanguageString("Contact2RelationshipType", "Contact 2 Relationship Type")
            Else
                Return tmpVal
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact2RelationshipType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Contact2RelationshipType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = XperiosViewModelEnums.ViewModeEnum.Input Then
                        If Me.PupilID_Contact2RelationshipType Is Nothing Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    'Just in case, we check for every condition.
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A free-text column with MaxLength 250, read as stored with no formatting.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblPupil", "EducationEstablishment", MaxLength:=250)>
    Public ReadOnly Property PupilID_EducationEstablishment As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(EducationEstablishment Value)"
            Else
                Return Me.PupilID_PupilLK?.EducationEstablishment
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_EducationEstablishment_Label As String
        Get
            Dim tmpVal As String = ""
            If UserGetLabelDsc("PupilID_EducationEstablishment", tmpVal) = False Then
                Return XperiosLanguage.GetLanguageString("EducationEstablishment", "Education Establishment")
            Else
                Return tmpVal
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_EducationEstablishment_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_EducationEstablishment")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = XperiosViewModelEnums.ViewModeEnum.Input Then
                        ' Nothing and empty text both hide the field in Input mode, through VB's
                        ' string equality.
                        If Me.PupilID_EducationEstablishment = "" Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    'Just in case, we check for every condition.
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A nullable DateTime, so Nothing means no question date is recorded.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblPupil", "ContactShareInfoQuestionDate")>
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate As System.Nullable(Of System.DateTime)
        Get
            If Bootstrapper.IsDesignMode Then
                ' CDate parses the sample text under the current culture's rules, giving a fixed
                ' date value for designers.
                Return CDate("01-Jan-2000")
            Else
                Return Me.PupilID_PupilLK?.ContactShareInfoQuestionDate
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Formatted As String
        Get
            Dim tmpVal As String = ""
            ' When UserGetFormattedValue returns True its text is used and the built-in date
            ' format is skipped. A user-code format therefore overrides the pattern below
            ' completely.
            If UserGetFormattedValue("PupilID_ContactShareInfoQuestionDate", tmpVal) = False Then
                ' A missing date becomes empty text rather than a formatted default.
                If Me.PupilID_ContactShareInfoQuestionDate Is Nothing Then
                    Return ""
                Else
                    ' The dd-MMM-yy pattern gives a two-digit day, the culture's abbreviated month
                    ' name and a two-digit year, joined by literal hyphens. The century is
                    ' dropped, and month text follows CurrentUICulture, the user's UI language,
                    ' rather than CurrentCulture.
                    Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PupilID_ContactShareInfoQuestionDate)
                End If
            Else
                Return tmpVal
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Label As String
        Get
            Dim tmpVal As String = ""
            If UserGetLabelDsc("PupilID_ContactShareInfoQuestionDate", tmpVal) = False Then
                Return XperiosLanguage.GetLanguageString("ContactShareInfoQuestionDate", "Contact Share Info Question Date")
            Else
                Return tmpVal
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_ContactShareInfoQuestionDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = XperiosViewModelEnums.ViewModeEnum.Input Then
                        ' Input mode hides the date while it is Nothing. Any recorded date shows,
                        ' including the design-mode sample.
                        If Me.PupilID_ContactShareInfoQuestionDate Is Nothing Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    'Just in case, we check for every condition.
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean permission flag for the first contact. An unloaded pupil reads as not allowed.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblPupil", "Contact1ShareInfoAllowed")>
    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' With no pupil loaded, ?. yields Nothing, which this Boolean property returns as
                ' False.
                Return If(Me.PupilID_PupilLK?.Contact1ShareInfoAllowed, False)
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed_Label As String
        Get
            Dim tmpVal As String = ""
            If UserGetLabelDsc("PupilID_Contact1ShareInfoAllowed", tmpVal) = False Then
                Return XperiosLanguage.GetLanguageString("Contact1ShareInfoAllowed", "Contact 1 Share Info Allowed")
            Else
                Return tmpVal
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Contact1ShareInfoAllowed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Like the other Boolean fields, Not specified shows the flag in Input mode
                    ' and in every other mode. There is no empty state to hide on.
                    If Me.ViewMode = XperiosViewModelEnums.ViewModeEnum.Input Then
                        Return True
                    End If
                    Return True
                Case Else
                    'Just in case, we check for every condition.
                    Return False
            End Select
        End Get
    End Property

    <Tortenix.Xperios.Core.VSEditor("tblPupil", "Contact2ShareInfoAllowed")>
    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' The two-argument If returns the lookup's value when there is one, and False when
                ' the lookup is missing and ?. gives Nothing.
                Return If(Me.PupilID_PupilLK?.Contact2ShareInfoAllowed, False)
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed_Label As String
        Get
            Dim tmpVal As String = ""
            If UserGetLabelDsc("PupilID_Contact2ShareInfoAllowed", tmpVal) = False Then
                Return XperiosLanguage.GetLanguageString("Contact2ShareInfoAllowed", "Contact 2 Share Info Allowed")
            Else
                Return tmpVal
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Contact2ShareInfoAllowed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Same always-show default as Contact1ShareInfoAllowed; only an explicit Hide
                    ' from user code removes it.
                    If Me.ViewMode = XperiosViewModelEnums.ViewModeEnum.Input Then
                        Return True
                    End If
                    Return True
                Case Else
                    'Just in case, we check for every condition.
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 3 fits a short code. No property here maps the code to a nationality name, so the
    ''' raw code is what binds.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblPupil", "NationalityCode", MaxLength:=3)>
    Public ReadOnly Property PupilID_NationalityCode As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(NationalityCode Value)"
            Else
                Return Me.PupilID_PupilLK?.NationalityCode
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_NationalityCode_Label As String
        Get
            Dim tmpVal As String = ""
            If UserGetLabelDsc("PupilID_NationalityCode", tmpVal) = False Then
                Return XperiosLanguage.GetLanguageString("NationalityCode", "Nationality Code")
            Else
                Return tmpVal
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_NationalityCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_NationalityCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = XperiosViewModelEnums.ViewModeEnum.Input Then
                        ' An empty or missing code hides the field in Input mode. A
                        ' three-character code shows it.
                        If Me.PupilID_NationalityCode = "" Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    'Just in case, we check for every condition.
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Child (Pupil) Details"

    ''' <summary>
    ''' The first property of the child details group. Ethnic group is held as a nullable Guid and
    ''' follows the same Nothing checks as the contact fields.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblPupil", "EthnicGroup")>
    Public ReadOnly Property PupilID_EthnicGroup As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.PupilID_PupilLK?.EthnicGroup
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_EthnicGroup_Label As String
        Get
            Dim tmpVal As String = ""
            If UserGetLabelDsc("PupilID_EthnicGroup", tmpVal) = False Then
                Return XperiosLanguage.GetLanguageString("EthnicGroup", "Ethnic Group")
            Else
                Return tmpVal
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_EthnicGroup_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_EthnicGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = XperiosViewModelEnums.ViewModeEnum.Input Then
                        ' Hidden in Input mode while no ethnic group Guid is recorded.
                        If Me.PupilID_EthnicGroup Is Nothing Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    'Just in case, we check for every condition.
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Date of birth as a nullable DateTime. Its formatted and visibility properties follow the
    ''' same pattern as the question date.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblPupil", "DOB")>
    Public ReadOnly Property PupilID_DOB As System.Nullable(Of System.DateTime)
        Get
            If Bootstrapper.IsDesignMode Then
                ' Uses the same CDate sample as the question date, so both date fields show the
                ' same value in a designer.
                Return CDate("01-Jan-2000")
            Else
                Return Me.PupilID_PupilLK?.DOB
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_DOB_Formatted As String
        Get
            Dim tmpVal As String = ""
            ' User code can replace the date text entirely. Only when UserGetFormattedValue
            ' returns False is the built-in pattern used.
            If UserGetFormattedValue("PupilID_DOB", tmpVal) = False Then
                If Me.PupilID_DOB Is Nothing Then
                    Return ""
                Else
                    ' Uses the same dd-MMM-yy pattern as the question date, so the two dates
                    ' display alike. Each pattern is its own literal, so changing one leaves the
                    ' other as it is.
                    Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PupilID_DOB)
                End If
            Else
                Return tmpVal
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_DOB_Label As String
        Get
            Dim tmpVal As String = ""
            If UserGetLabelDsc("PupilID_DOB", tmpVal) = False Then
                ' The language key and its second argument are both the abbreviation DOB, so the
                ' default label is not spelled out.
                Return XperiosLanguage.GetLanguageString("DOB", "DOB")
            Else
                Return tmpVal
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_DOB_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_DOB")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = XperiosViewModelEnums.ViewModeEnum.Input Then
                        ' A missing birth date hides the field in Input mode. Outside Input mode
                        ' it shows with empty formatted text.
                        If Me.PupilID_DOB Is Nothing Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    'Just in case, we check for every condition.
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Gender is held as a nullable Guid, with the same design-mode sample and Nothing handling as
    ''' the other Guid fields.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblPupil", "Gender")>
    Public ReadOnly Property PupilID_Gender As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.PupilID_PupilLK?.Gender
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Gender_Label As String
        Get
            Dim tmpVal As String = ""
            If UserGetLabelDsc("PupilID_Gender", tmpVal) = False Then
                Return XperiosLanguage.GetLanguageString("Gender", "Gender")
            Else
                Return tmpVal
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Gender_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Gender")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = XperiosViewModelEnums.ViewModeEnum.Input Then
                        ' Input mode hides Gender while the pupil record has no Guid for it.
                        If Me.PupilID_Gender Is Nothing Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    'Just in case, we check for every condition.
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute names tblContact rather than tblPupil, yet the value is still read from the
    ''' pupil lookup object. That lookup therefore also exposes contact columns.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property PupilID_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            Else
                Return Me.PupilID_PupilLK?.FirstName
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_FirstName_Label As String
        Get
            Dim tmpVal As String = ""
            If UserGetLabelDsc("PupilID_FirstName", tmpVal) = False Then
                Return XperiosLanguage.GetLanguageString("FirstName", "First Name")
            Else
                Return tmpVal
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_FirstName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = XperiosViewModelEnums.ViewModeEnum.Input Then
                        ' Nothing and empty text both count as empty here, so Input mode hides a
                        ' pupil with no first name stored.
                        If Me.PupilID_FirstName = "" Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    'Just in case, we check for every condition.
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Also bound to tblContact and read through the pupil lookup, with MaxLength 50.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property PupilID_AddressLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine1 Value)"
            Else
                Return Me.PupilID_PupilLK?.AddressLine1
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_AddressLine1_Label As String
        Get
            Dim tmpVal As String = ""
            If UserGetLabelDsc("PupilID_AddressLine1", tmpVal) = False Then
                Return XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            Else
                Return tmpVal
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_AddressLine1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = XperiosViewModelEnums.ViewModeEnum.Input Then
                        ' Input mode hides the first address line when it is empty or when no
                        ' pupil is loaded.
                        If Me.PupilID_AddressLine1 = "" Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    'Just in case, we check for every condition.
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The second address line, read through the same lookup with the same MaxLength 50 as
    ''' AddressLine1.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property PupilID_AddressLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine2 Value)"
            Else
                Return Me.PupilID_PupilLK?.AddressLine2
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_AddressLine2_Label As String
        Get
            Dim tmpVal As String = ""
            If UserGetLabelDsc("PupilID_AddressLine2", tmpVal) = False Then
                Return XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            Else
                Return tmpVal
            End If
        End Get
    End Property


#End Region

End Class
