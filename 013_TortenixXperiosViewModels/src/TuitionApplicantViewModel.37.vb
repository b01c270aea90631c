Option Strict On
Imports System.Data.Common
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models


Partial Public Class TuitionApplicantViewModel

#Region "TeacherApp Components"
#Region "Teacher Properties"

    ''' <summary>
    ''' Unlike the other teacher fields, Notspecified shows this one in every view mode and never
    ''' checks its value.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_FETeacher_Visible As Boolean
        Get
            'Populate the switch here to make the condition statement instant in .xhtml
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_FETeacher")
                ' Hide wins over both the value and the view mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                ' Show returns True without looking at the value, so an override can display an
                ' empty field in EditMode even though Notspecified would hide it there.
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    'Put your conditions here
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

            End Select
            ' This is reached only when UserCodeCheckVisibility returns a value other than Hide,
            ' Show or Notspecified, and such a value hides the field.
            Return False         'Fail-safe, though should never be hit
        End Get
    End Property

    <VSEditor("tblTeacher", "SafeguardingTraining")>
    Public ReadOnly Property TeacherID_SafeguardingTraining As Date?
        Get
            ' Design mode gets a fixed, non-Nothing sample date so the view has something to
            ' render. Otherwise the null-conditional gives Nothing when TeacherID_TeacherLK is
            ' Nothing, and the formatted and visibility properties treat that as an empty date.
            Return If(Bootstrapper.IsDesignMode, CDate("01-Jan-2000"), Me.TeacherID_TeacherLK?.SafeguardingTraining)
        End Get
    End Property
    ''' <summary>
    ''' Only the date fields have a formatted form. The text fields are bound as they stand.
    ''' </summary>
    Public ReadOnly Property TeacherID_SafeguardingTraining_Formatted As String
        Get
            'Run any user overrides
            Dim strNewValue As String = ""
            ' When the override call returns False, a missing date returns strNewValue, which
            ' starts as "". A present date is formatted dd-MMM-yy under the current UI culture, so
            ' the month name follows the UI language and the year keeps two digits. For example,
            ' the design-mode sample shows as 01-Jan-00 under an English UI culture.
            If Me.UserGetFormattedValue(NameOf(TeacherID_SafeguardingTraining), strNewValue) Then Return strNewValue
            'No override, so Run Default
            Return If(Me.TeacherID_SafeguardingTraining Is Nothing, strNewValue, String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TeacherID_SafeguardingTraining))  'Return Formatted Object here
        End Get
    End Property
    Public ReadOnly Property TeacherID_SafeguardingTraining_Label As String
        Get
            'Run any user overrides
            Dim strNewValue As String = ""
            ' Label, formatted value and visibility overrides all use NameOf the base property,
            ' here "TeacherID_SafeguardingTraining", as their key. Renaming the base property
            ' changes the key for every aspect of the field.
            If Me.UserGetLabelDsc(NameOf(TeacherID_SafeguardingTraining), strNewValue) Then Return strNewValue
            'No override, so Run Default
            Return XperiosLanguage.GetLanguageString("SafeguardingTraining", "Safeguarding Training")
        End Get
    End Property
    Public ReadOnly Property TeacherID_SafeguardingTraining_Visible As Boolean
        Get
            'Populate the switch here to make the condition statement instant in .xhtml
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_SafeguardingTraining))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    'Put your conditions here
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Check for Visibility on Property Name or Value
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditMode
                            ' In EditMode an empty date is hidden. Every other view mode shows the
                            ' field even when it is empty.
                            Return If(Me.TeacherID_SafeguardingTraining Is Nothing, False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False         'Fail-safe, though should never be hit
        End Get
    End Property

    <VSEditor("tblTeacher", "LastObservation")>
    Public ReadOnly Property TeacherID_LastObservation As Date?
        Get
            ' Same design-mode rule as SafeguardingTraining: a fixed sample date, otherwise
            ' Nothing when no teacher is linked.
            Return If(Bootstrapper.IsDesignMode, CDate("01-Jan-2000"), Me.TeacherID_TeacherLK?.LastObservation)
        End Get
    End Property
    Public ReadOnly Property TeacherID_LastObservation_Formatted As String
        Get
            'Run any user overrides
            Dim strNewValue As String = ""
            ' Same fallback as SafeguardingTraining: "" for a missing date, otherwise dd-MMM-yy
            ' under the UI culture.
            If Me.UserGetFormattedValue(NameOf(TeacherID_LastObservation), strNewValue) Then Return strNewValue
            'No override, so Run Default
            Return If(Me.TeacherID_LastObservation Is Nothing, strNewValue, String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TeacherID_LastObservation))  'Return Formatted Object here
        End Get
    End Property
    Public ReadOnly Property TeacherID_LastObservation_Label As String
        Get
            'Run any user overrides
            Dim strNewValue As String = ""
            If Me.UserGetLabelDsc(NameOf(TeacherID_LastObservation), strNewValue) Then Return strNewValue
            'No override, so Run Default
            Return XperiosLanguage.GetLanguageString("LastObservation", "Last Observation")
        End Get
    End Property
    Public ReadOnly Property TeacherID_LastObservation_Visible As Boolean
        Get
            'Populate the switch here to make the condition statement instant in .xhtml
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_LastObservation))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    'Put your conditions here
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Check for Visibility on Property Name or Value
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditMode
                            ' A missing last observation date is hidden only in EditMode.
                            Return If(Me.TeacherID_LastObservation Is Nothing, False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False         'Fail-safe, though should never be hit
        End Get
    End Property

    <VSEditor("tblTeacher", "NINumber", MaxLength:=20)>
    Public ReadOnly Property TeacherID_NINumber As String
        Get
            ' The design-mode placeholder is non-empty, so the field passes the EditMode blank
            ' check at design time.
            Return If(Bootstrapper.IsDesignMode, "(NINumber Value)", Me.TeacherID_TeacherLK?.NINumber)
        End Get
    End Property
    Public ReadOnly Property TeacherID_NINumber_Label As String
        Get
            'Run any user overrides
            Dim strNewValue As String = ""
            ' The override key is "TeacherID_NINumber". Without an override, the language key and
            ' the default text are both "NINumber".
            If Me.UserGetLabelDsc(NameOf(TeacherID_NINumber), strNewValue) Then Return strNewValue
            'No override, so Run Default
            Return XperiosLanguage.GetLanguageString("NINumber", "NINumber")
        End Get
    End Property
    Public ReadOnly Property TeacherID_NINumber_Visible As Boolean
        Get
            'Populate the switch here to make the condition statement instant in .xhtml
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_NINumber))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    'Put your conditions here
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Check for Visibility on Property Name or Value
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditMode
                            ' In VB, comparing a String with "" is also True when the string is
                            ' Nothing. So in EditMode this hides the field both when no teacher is
                            ' linked and when the value is blank, while a value of only spaces
                            ' still shows.
                            Return If(Me.TeacherID_NINumber = "", False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False         'Fail-safe, though should never be hit
        End Get
    End Property

    <VSEditor("tblTeacher", "JobRole")>
    Public ReadOnly Property TeacherID_JobRole As Guid?
        Get
            ' Design mode returns a non-Nothing Guid so the field passes the EditMode Is Nothing
            ' check at design time. Outside design mode the value is Nothing when no teacher is
            ' linked.
            Return If(Bootstrapper.IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), Me.TeacherID_TeacherLK?.JobRole)
        End Get
    End Property
    Public ReadOnly Property TeacherID_JobRole_Label As String
        Get
            'Run any user overrides
            Dim strNewValue As String = ""
            If Me.UserGetLabelDsc(NameOf(TeacherID_JobRole), strNewValue) Then Return strNewValue
            'No override, so Run Default
            Return XperiosLanguage.GetLanguageString("JobRole", "Job Role")
        End Get
    End Property
    Public ReadOnly Property TeacherID_JobRole_Visible As Boolean
        Get
            'Populate the switch here to make the condition statement instant in .xhtml
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_JobRole))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    'Put your conditions here
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Check for Visibility on Property Name or Value
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditMode
                            ' JobRole is a Guid?, not text, so the EditMode check tests for
                            ' Nothing rather than comparing with "".
                            Return If(Me.TeacherID_JobRole Is Nothing, False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False         'Fail-safe, though should never be hit
        End Get
    End Property

    ''' <summary>
    ''' LastObservation1 is read from its own member of the linked teacher, separate from
    ''' LastObservation, and follows the same format and visibility rules.
    ''' </summary>
    <VSEditor("tblTeacher", "LastObservation1")>
    Public ReadOnly Property TeacherID_LastObservation1 As Date?
        Get
            ' Design mode returns the same fixed sample date as the other date fields.
            Return If(Bootstrapper.IsDesignMode, CDate("01-Jan-2000"), Me.TeacherID_TeacherLK?.LastObservation1)
        End Get
    End Property
    Public ReadOnly Property TeacherID_LastObservation1_Formatted As String
        Get
            'Run any user overrides
            Dim strNewValue As String = ""
            ' A missing date gives "". A present date is formatted dd-MMM-yy, so dates a century
            ' apart look alike.
            If Me.UserGetFormattedValue(NameOf(TeacherID_LastObservation1), strNewValue) Then Return strNewValue
            'No override, so Run Default
            Return If(Me.TeacherID_LastObservation1 Is Nothing, strNewValue, String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TeacherID_LastObservation1))  'Return Formatted Object here
        End Get
    End Property
    Public ReadOnly Property TeacherID_LastObservation1_Label As String
        Get
            'Run any user overrides
            Dim strNewValue As String = ""
            If Me.UserGetLabelDsc(NameOf(TeacherID_LastObservation1), strNewValue) Then Return strNewValue
            'No override, so Run Default
            Return XperiosLanguage.GetLanguageString("LastObservation1", "Last Observation 1")
        End Get
    End Property
    Public ReadOnly Property TeacherID_LastObservation1_Visible As Boolean
        Get
            'Populate the switch here to make the condition statement instant in .xhtml
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_LastObservation1))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    'Put your conditions here
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Check for Visibility on Property Name or Value
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditMode
                            ' A missing date is hidden in EditMode and shown in every other view
                            ' mode.
                            Return If(Me.TeacherID_LastObservation1 Is Nothing, False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False         'Fail-safe, though should never be hit
        End Get
    End Property

    <VSEditor("tblTeacher", "SafeguardingNotes", MaxLength:=255)>
    Public ReadOnly Property TeacherID_SafeguardingNotes As String
        Get
            ' The placeholder is non-empty so the notes field shows in EditMode at design time.
            Return If(Bootstrapper.IsDesignMode, "(SafeguardingNotes Value)", Me.TeacherID_TeacherLK?.SafeguardingNotes)
        End Get
    End Property
    Public ReadOnly Property TeacherID_SafeguardingNotes_Label As String
        Get
            'Run any user overrides
            Dim strNewValue As String = ""
            If Me.UserGetLabelDsc(NameOf(TeacherID_SafeguardingNotes), strNewValue) Then Return strNewValue
            'No override, so Run Default
            Return XperiosLanguage.GetLanguageString("SafeguardingNotes", "Safeguarding Notes")
        End Get
    End Property
    Public ReadOnly Property TeacherID_SafeguardingNotes_Visible As Boolean
        Get
            'Populate the switch here to make the condition statement instant in .xhtml
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_SafeguardingNotes))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    'Put your conditions here
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Check for Visibility on Property Name or Value
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditMode
                            ' Nothing and "" both hide the notes in EditMode.
                            Return If(Me.TeacherID_SafeguardingNotes = "", False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False         'Fail-safe, though should never be hit
        End Get
    End Property

    <VSEditor("tblTeacher", "ObservationNotes", MaxLength:=1000)>
    Public ReadOnly Property TeacherID_ObservationNotes As String
        Get
            ' Design mode returns a non-empty placeholder, otherwise Nothing when no teacher is
            ' linked.
            Return If(Bootstrapper.IsDesignMode, "(ObservationNotes Value)", Me.TeacherID_TeacherLK?.ObservationNotes)
        End Get
    End Property
    Public ReadOnly Property TeacherID_ObservationNotes_Label As String
        Get
            'Run any user overrides
            Dim strNewValue As String = ""
            If Me.UserGetLabelDsc(NameOf(TeacherID_ObservationNotes), strNewValue) Then Return strNewValue
            'No override, so Run Default
            Return XperiosLanguage.GetLanguageString("ObservationNotes", "Observation Notes")
        End Get
    End Property
    Public ReadOnly Property TeacherID_ObservationNotes_Visible As Boolean
        Get
            'Populate the switch here to make the condition statement instant in .xhtml
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_ObservationNotes))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    'Put your conditions here
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Check for Visibility on Property Name or Value
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditMode
                            ' Nothing and "" both hide the observation notes in EditMode, and
                            ' other view modes always show them.
                            Return If(Me.TeacherID_ObservationNotes = "", False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False         'Fail-safe, though should never be hit
        End Get
    End Property

    <VSEditor("tblTeacher", "PLIExpires")>
    Public ReadOnly Property TeacherID_PLIExpires As Date?
        Get
            ' Design mode returns a fixed sample date, otherwise Nothing when no teacher is
            ' linked.
            Return If(Bootstrapper.IsDesignMode, CDate("01-Jan-2000"), Me.TeacherID_TeacherLK?.PLIExpires)
        End Get
    End Property
    Public ReadOnly Property TeacherID_PLIExpires_Formatted As String
        Get
            'Run any user overrides
            Dim strNewValue As String = ""
            ' An override returning True wins. Otherwise a missing expiry date gives "" and a
            ' present one gives dd-MMM-yy under the UI culture.
            If Me.UserGetFormattedValue(NameOf(TeacherID_PLIExpires), strNewValue) Then Return strNewValue
            'No override, so Run Default
            Return If(Me.TeacherID_PLIExpires Is Nothing, strNewValue, String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TeacherID_PLIExpires))  'Return Formatted Object here
        End Get
    End Property
    Public ReadOnly Property TeacherID_PLIExpires_Label As String
        Get
            'Run any user overrides
            Dim strNewValue As String = ""
            If Me.UserGetLabelDsc(NameOf(TeacherID_PLIExpires), strNewValue) Then Return strNewValue
            'No override, so Run Default
            Return XperiosLanguage.GetLanguageString("PLIExpires", "PLIExpires")
        End Get
    End Property
    Public ReadOnly Property TeacherID_PLIExpires_Visible As Boolean
        Get
            'Populate the switch here to make the condition statement instant in .xhtml
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_PLIExpires))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    'Put your conditions here
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Check for Visibility on Property Name or Value
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditMode
                            ' A missing expiry date is hidden only in EditMode, so other view
                            ' modes show an empty PLIExpires field.
                            Return If(Me.TeacherID_PLIExpires Is Nothing, False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False         'Fail-safe, though should never be hit
        End Get
    End Property

    <VSEditor("tblTeacher", "PLINotes", MaxLength:=255)>
    Public ReadOnly Property TeacherID_PLINotes As String
        Get
            ' The placeholder is non-empty, and the value is Nothing when no teacher is linked.
            Return If(Bootstrapper.IsDesignMode, "(PLINotes Value)", Me.TeacherID_TeacherLK?.PLINotes)
        End Get
    End Property
    Public ReadOnly Property TeacherID_PLINotes_Label As String
        Get
            'Run any user overrides
            Dim strNewValue As String = ""
            If Me.UserGetLabelDsc(NameOf(TeacherID_PLINotes), strNewValue) Then Return strNewValue
            'No override, so Run Default
            Return XperiosLanguage.GetLanguageString("PLINotes", "PLINotes")
        End Get
    End Property
    Public ReadOnly Property TeacherID_PLINotes_Visible As Boolean
        Get
            'Populate the switch here to make the condition statement instant in .xhtml
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_PLINotes))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    'Put your conditions here
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Check for Visibility on Property Name or Value
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditMode
                            ' Nothing and "" both hide PLINotes in EditMode.
                            Return If(Me.TeacherID_PLINotes = "", False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False         'Fail-safe, though should never be hit
        End Get
    End Property

    <VSEditor("tblTeacher", "EmergencyContactName", MaxLength:=100)>
    Public ReadOnly Property TeacherID_EmergencyContactName As String
        Get
            ' Design mode returns a non-empty placeholder so the contact name field passes the
            ' blank check.
            Return If(Bootstrapper.IsDesignMode, "(EmergencyContactName Value)", Me.TeacherID_TeacherLK?.EmergencyContactName)
        End Get
    End Property
    Public ReadOnly Property TeacherID_EmergencyContactName_Label As String
        Get
            'Run any user overrides
            Dim strNewValue As String = ""
            If Me.UserGetLabelDsc(NameOf(TeacherID_EmergencyContactName), strNewValue) Then Return strNewValue
            'No override, so Run Default
            Return XperiosLanguage.GetLanguageString("EmergencyContactName", "Emergency Contact Name")
        End Get
    End Property
    Public ReadOnly Property TeacherID_EmergencyContactName_Visible As Boolean
        Get
            'Populate the switch here to make the condition statement instant in .xhtml
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_EmergencyContactName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    'Put your conditions here
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Check for Visibility on Property Name or Value
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditMode
                            ' Nothing and "" both hide the emergency contact name in EditMode.
                            Return If(Me.TeacherID_EmergencyContactName = "", False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False         'Fail-safe, though should never be hit
        End Get
    End Property

    <VSEditor("tblTeacher", "EmergencyContactTelNo", MaxLength:=20)>
    Public ReadOnly Property TeacherID_EmergencyContactTelNo As String
        Get
            ' Design mode returns a non-empty placeholder, otherwise Nothing when no teacher is
            ' linked.
            Return If(Bootstrapper.IsDesignMode, "(EmergencyContactTelNo Value)", Me.TeacherID_TeacherLK?.EmergencyContactTelNo)
        End Get
    End Property
    Public ReadOnly Property TeacherID_EmergencyContactTelNo_Label As String
        Get
            'Run any user overrides
            Dim strNewValue As String = ""
            If Me.UserGetLabelDsc(NameOf(TeacherID_EmergencyContactTelNo), strNewValue) Then Return strNewValue
            'No override, so Run Default
            Return XperiosLanguage.GetLanguageString("EmergencyContactTelNo", "Emergency Contact Tel No")
        End Get
    End Property
    Public ReadOnly Property TeacherID_EmergencyContactTelNo_Visible As Boolean
        Get
            'Populate the switch here to make the condition statement instant in .xhtml
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_EmergencyContactTelNo))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    'Put your conditions here
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Check for Visibility on Property Name or Value
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditMode
                            ' Nothing and "" both hide the emergency contact number in EditMode.
                            Return If(Me.TeacherID_EmergencyContactTelNo = "", False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False         'Fail-safe, though should never be hit
        End Get
    End Property

    <VSEditor("tblTeacher", "EmergencyContactEmail", MaxLength:=100)>
    Public ReadOnly Property TeacherID_EmergencyContactEmail As String
        Get
            ' Design mode returns a non-empty placeholder, otherwise Nothing when no teacher is
            ' linked.
            Return If(Bootstrapper.IsDesignMode, "(EmergencyContactEmail Value)", Me.TeacherID_TeacherLK?.EmergencyContactEmail)
        End Get
    End Property
    Public ReadOnly Property TeacherID_EmergencyContactEmail_Label As String
        Get
            'Run any user overrides
            Dim strNewValue As String = ""
            If Me.UserGetLabelDsc(NameOf(TeacherID_EmergencyContactEmail), strNewValue) Then Return strNewValue
            'No override, so Run Default
            Return XperiosLanguage.GetLanguageString("EmergencyContactEmail", "Emergency Contact Email")
        End Get
    End Property
    Public ReadOnly Property TeacherID_EmergencyContactEmail_Visible As Boolean
        Get
            'Populate the switch here to make the condition statement instant in .xhtml
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_EmergencyContactEmail))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    'Put your conditions here
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Check for Visibility on Property Name or Value
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditMode
                            ' Nothing and "" both hide the emergency contact email in EditMode.
                            Return If(Me.TeacherID_EmergencyContactEmail = "", False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False         'Fail-safe, though should never be hit
        End Get
    End Property

#End Region
#Region "Archive Box"
    Public ReadOnly Property TeacherID_Archive_Label As String
        Get
            'Run any user overrides
            Dim strNewValue As String = ""
            ' The override key here is the string "TeacherID_Archive", shared with the visibility
            ' check below.
            If Me.UserGetLabelDsc(NameOf(TeacherID_Archive), strNewValue) Then Return strNewValue
            'No override, so Run Default
            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property
    ''' <summary>
    ''' The archive box has no value to test, so both view-mode branches return True. With
    ''' Notspecified it always shows, and only a Hide override hides it.
    ''' </summary>
    Public ReadOnly Property TeacherID_Archive_Visible As Boolean
        Get
            'Populate the switch here to make the condition statement instant in .xhtml
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_Archive))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    'Put your conditions here
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Check for Visibility on Property Name or Value
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditMode
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False         'Fail-safe, though should never be hit
        End Get
    End Property
#End Region

#Region "Contact Table Components "
#Region "FirstName"
    ''' <summary>
    ''' Although this attribute names tblContact, Title and the name, email and mobile fields below
    ''' are read through TeacherID_TeacherLK like the teacher fields. They are all Nothing together
    ''' when no teacher is linked.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property TeacherID_Title As String
        Get
            Return If(Bootstrapper.IsDesignMode, "(Title Value)", Me.TeacherID_TeacherLK?.Title)
        End Get
    End Property
    Public ReadOnly Property TeacherID_Title_Label As String
        Get
            'Run any user overrides
            Dim strNewValue As String = ""
            If Me.UserGetLabelDsc(NameOf(TeacherID_Title), strNewValue) Then Return strNewValue
            'No override, so Run Default
            Return XperiosLanguage.GetLanguageString("Title", "Title")
        End Get
    End Property
    Public ReadOnly Property TeacherID_Title_Visible As Boolean
        Get
            'Populate the switch here to make the condition statement instant in .xhtml
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_Title))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    'Put your conditions here
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Check for Visibility on Property Name or Value
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditMode
                            ' Nothing and "" both hide the title in EditMode, as for the other
                            ' text fields.
                            Return If(Me.TeacherID_Title = "", False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False         'Fail-safe, though should never be hit
        End Get
    End Property
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property TeacherID_FirstName As String
        Get
            ' Design mode returns a non-empty placeholder, otherwise Nothing when no teacher is
            ' linked.
            Return If(Bootstrapper.IsDesignMode, "(FirstName Value)", Me.TeacherID_TeacherLK?.FirstName)
        End Get
    End Property
    Public ReadOnly Property TeacherID_FirstName_Label As String
        Get
            'Run any user overrides
            Dim strNewValue As String = ""
            If Me.UserGetLabelDsc(NameOf(TeacherID_FirstName), strNewValue) Then Return strNewValue
            'No override, so Run Default
            Return XperiosLanguage.GetLanguageString("FirstName", "First Name")
        End Get
    End Property
    Public ReadOnly Property TeacherID_FirstName_Visible As Boolean
        Get
            'Populate the switch here to make the condition statement instant in .xhtml
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_FirstName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    'Put your conditions here
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Check for Visibility on Property Name or Value
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditMode
                            ' Nothing and "" both hide the first name in EditMode.
                            Return If(Me.TeacherID_FirstName = "", False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False         'Fail-safe, though should never be hit
        End Get
    End Property
#End Region
#Region "LastName"
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property TeacherID_LastName As String
        Get
            ' Design mode returns a non-empty placeholder, otherwise Nothing when no teacher is
            ' linked.
            Return If(Bootstrapper.IsDesignMode, "(LastName Value)", Me.TeacherID_TeacherLK?.LastName)
        End Get
    End Property
    Public ReadOnly Property TeacherID_LastName_Label As String
        Get
            'Run any user overrides
            Dim strNewValue As String = ""
            If Me.UserGetLabelDsc(NameOf(TeacherID_LastName), strNewValue) Then Return strNewValue
            'No override, so Run Default
            Return XperiosLanguage.GetLanguageString("LastName", "Last Name")
        End Get
    End Property
    Public ReadOnly Property TeacherID_LastName_Visible As Boolean
        Get
            'Populate the switch here to make the condition statement instant in .xhtml
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_LastName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    'Put your conditions here
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Check for Visibility on Property Name or Value
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditMode
                            ' Nothing and "" both hide the last name in EditMode.
                            Return If(Me.TeacherID_LastName = "", False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False         'Fail-safe, though should never be hit
        End Get
    End Property
#End Region
#Region "Email"
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property TeacherID_Email As String
        Get
            ' Design mode returns a non-empty placeholder, otherwise Nothing when no teacher is
            ' linked.
            Return If(Bootstrapper.IsDesignMode, "(Email Value)", Me.TeacherID_TeacherLK?.Email)
        End Get
    End Property
    Public ReadOnly Property TeacherID_Email_Label As String
        Get
            'Run any user overrides
            Dim strNewValue As String = ""
            If Me.UserGetLabelDsc(NameOf(TeacherID_Email), strNewValue) Then Return strNewValue
            'No override, so Run Default
            Return XperiosLanguage.GetLanguageString("Email", "Email")
        End Get
    End Property
    Public ReadOnly Property TeacherID_Email_Visible As Boolean
        Get
            'Populate the switch here to make the condition statement instant in .xhtml
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_Email))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    'Put your conditions here
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Check for Visibility on Property Name or Value
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditMode
                            ' Nothing and "" both hide the email in EditMode.
                            Return If(Me.TeacherID_Email = "", False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False         'Fail-safe, though should never be hit
        End Get
    End Property
#End Region
#Region "WorkEmail"
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property TeacherID_WorkEmail As String
        Get
            ' Design mode returns a non-empty placeholder, otherwise Nothing when no teacher is
            ' linked.
            Return If(Bootstrapper.IsDesignMode, "(WorkEmail Value)", Me.TeacherID_TeacherLK?.WorkEmail)
        End Get
    End Property
    Public ReadOnly Property TeacherID_WorkEmail_Label As String
        Get
            'Run any user overrides
            Dim strNewValue As String = ""
            If Me.UserGetLabelDsc(NameOf(TeacherID_WorkEmail), strNewValue) Then Return strNewValue
            'No override, so Run Default
            Return XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
        End Get
    End Property
    Public ReadOnly Property TeacherID_WorkEmail_Visible As Boolean
        Get
            'Populate the switch here to make the condition statement instant in .xhtml
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_WorkEmail))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    'Put your conditions here
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Check for Visibility on Property Name or Value
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditMode
                            ' Nothing and "" both hide the work email in EditMode.
                            Return If(Me.TeacherID_WorkEmail = "", False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False         'Fail-safe, though should never be hit
        End Get
    End Property
#End Region
#Region "Mobile1"
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property TeacherID_Mobile1 As String
        Get
            ' Design mode returns a non-empty placeholder, otherwise Nothing when no teacher is
            ' linked.
            Return If(Bootstrapper.IsDesignMode, "(Mobile1 Value)", Me.TeacherID_TeacherLK?.Mobile1)
        End Get
    End Property
    Public ReadOnly Property TeacherID_Mobile1_Label As String
        Get
            'Run any user overrides
            Dim strNewValue As String = ""
            If Me.UserGetLabelDsc(NameOf(TeacherID_Mobile1), strNewValue) Then Return strNewValue
            'No override, so Run Default
            Return XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
        End Get
    End Property
    Public ReadOnly Property TeacherID_Mobile1_Visible As Boolean
        Get
            'Populate the switch here to make the condition statement instant in .xhtml
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_Mobile1))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    'Put your conditions here
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Check for Visibility on Property Name or Value
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditMode
                            ' Nothing and "" both hide Mobile1 in EditMode, and other view modes
                            ' always show it.
                            Return If(Me.TeacherID_Mobile1 = "", False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False         'Fail-safe, though should never be hit
        End Get
    End Property
#End Region
#End Region
#End Region

End Class
