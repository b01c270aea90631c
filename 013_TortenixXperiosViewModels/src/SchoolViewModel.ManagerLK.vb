' Exposes read-only display properties for the manager record reached through Manager_TeacherLK.
' Each data field has a value getter, a label and usually a visibility flag, and date fields also
' get a formatted string. Value getters read from Manager_TeacherLK with the null-conditional
' operator, so an absent record yields Nothing instead of an exception, and in design mode they
' return fixed values without reading it. Label, formatted and visibility getters first consult
' the user-code hooks (UserGetLabelDsc, UserGetFormattedValue, UserCodeCheckVisibility), each
' keyed by the property name without its suffix, and use built-in behaviour only when the hook
' gives no answer. The built-in visibility rules read ViewMode and the field's current value, so
' their results follow state held elsewhere in the class; nothing in these properties sets any
' state or caches a result.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core

Partial Public Class SchoolViewModel
    Implements IContactTypeViewModel, IActivityClientViewModel

#Region " EWCRegistrationCategory "

    ''' Code type start: field
    Public ReadOnly Property Manager_EWCRegistrationCategory_PrincipalsAndSeniorLeadersInFE_Visible As Boolean
        Get
            ' The hook is keyed by the property name minus the _Visible suffix. Hide maps to
            ' False, and both Show and Notspecified map to True. Any CheckVisibilityEnum value
            ' outside those three falls to Case Else and hides the item. These category entries
            ' have no backing value, so unlike the data fields below, Notspecified shows them in
            ' every ViewMode and never looks at ViewMode at all.
            Select Case UserCodeCheckVisibility("Manager_EWCRegistrationCategory_PrincipalsAndSeniorLeadersInFE")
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

    Public ReadOnly Property Manager_EWCRegistrationCategory_IndependantSchoolTeacher_Visible As Boolean
        Get
            ' The key string is passed exactly as written here, spelling included, so a user rule
            ' must use this same text to reach this category.
            Select Case UserCodeCheckVisibility("Manager_EWCRegistrationCategory_IndependantSchoolTeacher")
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

    Public ReadOnly Property Manager_EWCRegistrationCategory_FELearningSupportWorker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_EWCRegistrationCategory_FELearningSupportWorker")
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

    Public ReadOnly Property Manager_EWCRegistrationCategory_SchoolLearningSupportWorker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_EWCRegistrationCategory_SchoolLearningSupportWorker")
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

    Public ReadOnly Property Manager_EWCRegistrationCategory_AdultLearningPractitioners_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_EWCRegistrationCategory_AdultLearningPractitioners")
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

    Public ReadOnly Property Manager_EWCRegistrationCategory_IndependentSpecialPost16InstitutionTeacher_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_EWCRegistrationCategory_IndependentSpecialPost16InstitutionTeacher")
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

    Public ReadOnly Property Manager_EWCRegistrationCategory_YouthSupportWorker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_EWCRegistrationCategory_YouthSupportWorker")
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

    Public ReadOnly Property Manager_EWCRegistrationCategory_IndependentSchoolLearningSupportWorker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_EWCRegistrationCategory_IndependentSchoolLearningSupportWorker")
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

    Public ReadOnly Property Manager_EWCRegistrationCategory_WorkBasedLearningPractitioner_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_EWCRegistrationCategory_WorkBasedLearningPractitioner")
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
    ''' Every category property in this region has the same shape. Adding another category means a
    ''' new property with its own key string and this same four-way Select.
    ''' </summary>
    Public ReadOnly Property Manager_EWCRegistrationCategory_FETeacher_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_EWCRegistrationCategory_FETeacher")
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

#End Region


#Region " SafeguardingTraining "

    ''' Code type start: field
    <VSEditor("tblTeacher", "SafeguardingTraining")> _
    Public ReadOnly Property Manager_SafeguardingTraining As Date?
        Get
            ' In design mode the getter returns a fixed date and never reads Manager_TeacherLK, so
            ' it works even when no record is loaded.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' The ?. operator yields Nothing when Manager_TeacherLK is Nothing, which leaves this
            ' Date? without a value. The _Formatted and _Visible getters therefore test HasValue
            ' instead of assuming a date.
            Return Manager_TeacherLK?.SafeguardingTraining
        End Get
    End Property

    Public ReadOnly Property Manager_SafeguardingTraining_Formatted As String
        Get
            Dim Value As String = ""
            ' UserGetFormattedValue gets the first say. When it returns True, Value is returned as
            ' it stands after that call and the built-in format below is skipped.
            If UserGetFormattedValue("Manager_SafeguardingTraining", Value) = False Then
                ' The built-in format is a two-digit day, the abbreviated month name and a
                ' two-digit year, joined by hyphens. The culture passed is CurrentUICulture, not
                ' CurrentCulture, so the month text follows the display language. With no date,
                ' Value stays an empty string.
                If Manager_SafeguardingTraining.HasValue = True Then Value = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Manager_SafeguardingTraining)
            End If
            Return Value
        End Get
    End Property

    Public ReadOnly Property Manager_SafeguardingTraining_Label As String
        Get
            Dim Value As String = ""
            ' Labels resolve the same way: the user-code label first, otherwise a language string
            ' keyed by the column name, with the English caption passed as the second argument.
            If UserGetLabelDsc("Manager_SafeguardingTraining", Value) = False Then
                Value = XperiosLanguage.GetLanguageString("SafeguardingTraining", "Safeguarding Training")
            End If
            Return Value
        End Get
    End Property

    Public ReadOnly Property Manager_SafeguardingTraining_Visible As Boolean
        Get
            ' With no user rule, visibility turns on ViewMode. In View mode the field shows only
            ' when a date is present, so an unset field drops out of a read-only form. Every other
            ' mode shows it whether or not a date is set.
            Select Case UserCodeCheckVisibility("Manager_SafeguardingTraining")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            If Manager_SafeguardingTraining.HasValue = False Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    ' An unrecognised CheckVisibilityEnum value hides the field, the same default
                    ' the category properties use.
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " LastObservation "

    ''' Code type start: field
    <VSEditor("tblTeacher", "LastObservation")> _
    Public ReadOnly Property Manager_LastObservation As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' Nothing is cached. Each get reads Manager_TeacherLK again, so a different record is
            ' reflected on the next read of any Manager_ property.
            Return Manager_TeacherLK?.LastObservation
        End Get
    End Property

    Public ReadOnly Property Manager_LastObservation_Formatted As String
        Get
            Dim Value As String = ""
            If UserGetFormattedValue("Manager_LastObservation", Value) = False Then
                ' Manager_LastObservation is read twice here, once for HasValue and once as the
                ' format argument, and both reads go back to Manager_TeacherLK.
                If Manager_LastObservation.HasValue = True Then Value = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Manager_LastObservation)
            End If
            Return Value
        End Get
    End Property

    Public ReadOnly Property Manager_LastObservation_Label As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("Manager_LastObservation", Value) = False Then
                ' The English caption differs from the key only by a space. The key is what user
                ' code and language tables match on.
                Value = XperiosLanguage.GetLanguageString("LastObservation", "Last Observation")
            End If
            Return Value
        End Get
    End Property

    Public ReadOnly Property Manager_LastObservation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_LastObservation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Example: in View mode with no observation date the result is False. The same
                    ' empty record in Edit, Create or any other mode gives True.
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            If Manager_LastObservation.HasValue = False Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " NINumber "

    ''' Code type start: field
    <VSEditor("tblTeacher", "NINumber", MaxLength:=20)> _
    Public ReadOnly Property Manager_NINumber As String
        Get
            ' The design-mode value is a fixed text, so a form shows a non-empty string without
            ' any record.
            If Bootstrapper.IsDesignMode Then Return "(NINumber Value)"
            ' The string is passed through untouched, with no trimming. The MaxLength of 20 is
            ' declared on the attribute above and is not checked in this getter.
            Return Manager_TeacherLK?.NINumber
        End Get
    End Property

    ''' <summary>
    ''' String fields have no _Formatted companion. The value itself is what gets displayed.
    ''' </summary>
    Public ReadOnly Property Manager_NINumber_Label As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("Manager_NINumber", Value) = False Then
                Value = XperiosLanguage.GetLanguageString("NINumber", "NINumber")
            End If
            Return Value
        End Get
    End Property

    Public ReadOnly Property Manager_NINumber_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_NINumber")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' VB's = treats Nothing as equal to an empty string, so this test
                            ' hides the field in View mode both for a blank number and for a
                            ' missing record. A value of only spaces is not equal to an empty
                            ' string and stays visible.
                            If Manager_NINumber = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " JobRole "

    ''' Code type start: field
    <VSEditor("tblTeacher", "JobRole")> _
    Public ReadOnly Property Manager_JobRole As Guid?
        Get
            ' Design mode returns a fixed Guid and reads no record.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The Guid? is exposed as is, with no _Formatted property, so consumers receive the
            ' identifier and not display text.
            Return Manager_TeacherLK?.JobRole
        End Get
    End Property

    Public ReadOnly Property Manager_JobRole_Label As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("Manager_JobRole", Value) = False Then
                Value = XperiosLanguage.GetLanguageString("JobRole", "Job Role")
            End If
            Return Value
        End Get
    End Property

    Public ReadOnly Property Manager_JobRole_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_JobRole")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' Only whether a Guid is set decides visibility in View mode. Which
                            ' Guid it is plays no part.
                            If Manager_JobRole.HasValue = False Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " LastObservation1 "

    ''' Code type start: field
    <VSEditor("tblTeacher", "LastObservation1")> _
    Public ReadOnly Property Manager_LastObservation1 As Date?
        Get
            ' Design mode returns the same fixed date as the other date fields.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' This reads LastObservation1 on Manager_TeacherLK. It is a separate member from
            ' LastObservation, and neither getter falls back to the other.
            Return Manager_TeacherLK?.LastObservation1
        End Get
    End Property

    Public ReadOnly Property Manager_LastObservation1_Formatted As String
        Get
            Dim Value As String = ""
            If UserGetFormattedValue("Manager_LastObservation1", Value) = False Then
                ' Uses the same hook-first, then dd-MMM-yy path as
                ' Manager_LastObservation_Formatted, keyed by its own name. A user rule for one
                ' date therefore does not affect the other.
                If Manager_LastObservation1.HasValue = True Then Value = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Manager_LastObservation1)
            End If
            Return Value
        End Get
    End Property

    Public ReadOnly Property Manager_LastObservation1_Label As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("Manager_LastObservation1", Value) = False Then
                ' The key includes the digit, so this label can be overridden apart from
                ' Manager_LastObservation's. The English caption puts a space before the 1.
                Value = XperiosLanguage.GetLanguageString("LastObservation1", "Last Observation 1")
            End If
            Return Value
        End Get
    End Property

    Public ReadOnly Property Manager_LastObservation1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_LastObservation1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' Example: in View mode with LastObservation1 unset but
                            ' LastObservation set, this returns False while
                            ' Manager_LastObservation_Visible returns True.
                            If Manager_LastObservation1.HasValue = False Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " SafeguardingNotes "

    ''' Code type start: field
    <VSEditor("tblTeacher", "SafeguardingNotes", MaxLength:=255)> _
    Public ReadOnly Property Manager_SafeguardingNotes As String
        Get
            ' Design mode returns fixed text instead of reading the record.
            If Bootstrapper.IsDesignMode Then Return "(SafeguardingNotes Value)"
            ' The attribute declares a MaxLength of 255 for this notes column. The getter itself
            ' returns whatever string Manager_TeacherLK holds, or Nothing when there is no record.
            Return Manager_TeacherLK?.SafeguardingNotes
        End Get
    End Property

    Public ReadOnly Property Manager_SafeguardingNotes_Label As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("Manager_SafeguardingNotes", Value) = False Then
                Value = XperiosLanguage.GetLanguageString("SafeguardingNotes", "Safeguarding Notes")
            End If
            Return Value
        End Get
    End Property

    Public ReadOnly Property Manager_SafeguardingNotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_SafeguardingNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' Nothing and an empty string both hide the notes in View mode, by
                            ' VB's string = rule. Any other text, even whitespace, keeps them
                            ' visible.
                            If Manager_SafeguardingNotes = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " ObservationNotes "

    ''' Code type start: field
    <VSEditor("tblTeacher", "ObservationNotes", MaxLength:=1000)> _
    Public ReadOnly Property Manager_ObservationNotes As String
        Get
            ' Design mode returns fixed text.
            If Bootstrapper.IsDesignMode Then Return "(ObservationNotes Value)"
            ' This is the largest declared column in the region, with a MaxLength of 1000. As with
            ' the other string fields, no length check happens in this getter.
            Return Manager_TeacherLK?.ObservationNotes
        End Get
    End Property

    Public ReadOnly Property Manager_ObservationNotes_Label As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("Manager_ObservationNotes", Value) = False Then
                Value = XperiosLanguage.GetLanguageString("ObservationNotes", "Observation Notes")
            End If
            Return Value
        End Get
    End Property

    Public ReadOnly Property Manager_ObservationNotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_ObservationNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' In View mode the observation notes are hidden when Nothing or empty.
                            ' Create, Edit and any other mode show them regardless of content.
                            If Manager_ObservationNotes = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " PLIExpires "

    ''' Code type start: field
    <VSEditor("tblTeacher", "PLIExpires")> _
    Public ReadOnly Property Manager_PLIExpires As Date?
        Get
            ' Design mode returns the shared fixed date.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' A missing Manager_TeacherLK gives a Date? with no value, which the two getters below
            ' treat the same as an unset expiry.
            Return Manager_TeacherLK?.PLIExpires
        End Get
    End Property

    Public ReadOnly Property Manager_PLIExpires_Formatted As String
        Get
            Dim Value As String = ""
            If UserGetFormattedValue("Manager_PLIExpires", Value) = False Then
                ' The user formatter runs first. Otherwise the same hyphenated day, month and
                ' two-digit year pattern applies, and an unset date gives an empty string.
                If Manager_PLIExpires.HasValue = True Then Value = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Manager_PLIExpires)
            End If
            Return Value
        End Get
    End Property

    Public ReadOnly Property Manager_PLIExpires_Label As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("Manager_PLIExpires", Value) = False Then
                ' The key and the English caption are identical here, unlike the spaced captions
                ' of most other fields.
                Value = XperiosLanguage.GetLanguageString("PLIExpires", "PLIExpires")
            End If
            Return Value
        End Get
    End Property

    Public ReadOnly Property Manager_PLIExpires_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_PLIExpires")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' Example: in View mode with no expiry date this returns False. With
                            ' any date set it returns True, whether that date is past or future,
                            ' because only HasValue is tested.
                            If Manager_PLIExpires.HasValue = False Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " PLINotes "

    ''' Code type start: field
    <VSEditor("tblTeacher", "PLINotes", MaxLength:=255)> _
    Public ReadOnly Property Manager_PLINotes As String
        Get
            ' Design mode returns fixed text.
            If Bootstrapper.IsDesignMode Then Return "(PLINotes Value)"
            ' The attribute declares a MaxLength of 255. The getter returns the stored string or
            ' Nothing.
            Return Manager_TeacherLK?.PLINotes
        End Get
    End Property

    Public ReadOnly Property Manager_PLINotes_Label As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("Manager_PLINotes", Value) = False Then
                ' Like PLIExpires, the key is also used as the English caption.
                Value = XperiosLanguage.GetLanguageString("PLINotes", "PLINotes")
            End If
            Return Value
        End Get
    End Property

    Public ReadOnly Property Manager_PLINotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_PLINotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' Nothing and an empty string both count as blank here, so the notes
                            ' are hidden in View mode for a missing record as well as for an empty
                            ' value.
                            If Manager_PLINotes = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " EmergencyContactName "

    ''' Code type start: field
    <VSEditor("tblTeacher", "EmergencyContactName", MaxLength:=100)> _
    Public ReadOnly Property Manager_EmergencyContactName As String
        Get
            ' Design mode returns fixed text.
            If Bootstrapper.IsDesignMode Then Return "(EmergencyContactName Value)"
            ' The attribute declares a MaxLength of 100. The value is read fresh from
            ' Manager_TeacherLK on every get.
            Return Manager_TeacherLK?.EmergencyContactName
        End Get
    End Property

    Public ReadOnly Property Manager_EmergencyContactName_Label As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("Manager_EmergencyContactName", Value) = False Then
                Value = XperiosLanguage.GetLanguageString("EmergencyContactName", "Emergency Contact Name")
            End If
            Return Value
        End Get
    End Property

    Public ReadOnly Property Manager_EmergencyContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_EmergencyContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' In View mode the name is hidden when Nothing or empty. The telephone
                            ' and email fields below follow the same rule independently, so any
                            ' one of the three can show while the others are hidden.
                            If Manager_EmergencyContactName = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " EmergencyContactTelNo "

    ''' Code type start: field
    <VSEditor("tblTeacher", "EmergencyContactTelNo", MaxLength:=20)> _
    Public ReadOnly Property Manager_EmergencyContactTelNo As String
        Get
            ' Design mode returns fixed text.
            If Bootstrapper.IsDesignMode Then Return "(EmergencyContactTelNo Value)"
            ' The telephone number is held as a string with a declared MaxLength of 20, so it
            ' keeps its characters as stored, such as leading zeros or spaces.
            Return Manager_TeacherLK?.EmergencyContactTelNo
        End Get
    End Property

    Public ReadOnly Property Manager_EmergencyContactTelNo_Label As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("Manager_EmergencyContactTelNo", Value) = False Then
                Value = XperiosLanguage.GetLanguageString("EmergencyContactTelNo", "Emergency Contact Tel No")
            End If
            Return Value
        End Get
    End Property

    Public ReadOnly Property Manager_EmergencyContactTelNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_EmergencyContactTelNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' The number is compared as text. Only Nothing or an empty string
                            ' hides it in View mode, and a value such as a single space stays
                            ' visible.
                            If Manager_EmergencyContactTelNo = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " EmergencyContactEmail "

    ''' Code type start: field
    <VSEditor("tblTeacher", "EmergencyContactEmail", MaxLength:=100)> _
    Public ReadOnly Property Manager_EmergencyContactEmail As String
        Get
            ' Design mode returns fixed text.
            If Bootstrapper.IsDesignMode Then Return "(EmergencyContactEmail Value)"
            ' The attribute declares a MaxLength of 100. No format check is made on the address
            ' here.
            Return Manager_TeacherLK?.EmergencyContactEmail
        End Get
    End Property

    Public ReadOnly Property Manager_EmergencyContactEmail_Label As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("Manager_EmergencyContactEmail", Value) = False Then
                Value = XperiosLanguage.GetLanguageString("EmergencyContactEmail", "Emergency Contact Email")
            End If
            Return Value
        End Get
    End Property

    Public ReadOnly Property Manager_EmergencyContactEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_EmergencyContactEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' The same blank test as the other contact fields: Nothing or an empty
                            ' string hides the email in View mode.
                            If Manager_EmergencyContactEmail = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " Archive "

    ''' Code type start: field
    Public ReadOnly Property Manager_Archive_Label As String
        Get
            ' Only a label and a visibility flag are exposed for Archive. Its state is not read by
            ' these properties.
            Dim Value As String = ""
            If UserGetLabelDsc("Manager_Archive", Value) = False Then
                Value = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return Value
        End Get
    End Property

    Public ReadOnly Property Manager_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no user rule, Archive is shown in every ViewMode. Create and Edit
                    ' return True, and so does every other mode, because there is no value to
                    ' test.
                    Select Case ViewMode
                        Case ViewModeEnum.Create, ViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    ' An unrecognised CheckVisibilityEnum value still hides Archive, as it does
                    ' for every field here.
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " Title "

    ''' Code type start: field
    <VSEditor("tblContact", "Title", MaxLength:=10)> _
    Public ReadOnly Property Manager_Title As String
        Get
            ' Design mode returns fixed text.
            If Bootstrapper.IsDesignMode Then Return "(Title Value)"
            ' The attribute names tblContact rather than tblTeacher, but the value is still read
            ' from Manager_TeacherLK like every other field here.
            Return Manager_TeacherLK?.Title
        End Get
    End Property

    Public ReadOnly Property Manager_Title_Label As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("Manager_Title", Value) = False Then
                Value = XperiosLanguage.GetLanguageString("Title", "Title")
            End If
            Return Value
        End Get
    End Property

    Public ReadOnly Property Manager_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' The declared MaxLength for Title is 10. In View mode a title that is
                            ' Nothing or empty is hidden, while any non-empty text is shown.
                            If Manager_Title = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " FirstName "

    ''' Code type start: field
    <VSEditor("tblContact", "FirstName", MaxLength:=30)> _
    Public ReadOnly Property Manager_FirstName As String
        Get
            ' Design mode returns fixed text.
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            ' The attribute names tblContact with a MaxLength of 30, and the value comes from
            ' Manager_TeacherLK.
            Return Manager_TeacherLK?.FirstName
        End Get
    End Property

    Public ReadOnly Property Manager_FirstName_Label As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("Manager_FirstName", Value) = False Then
                Value = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return Value
        End Get
    End Property

    Public ReadOnly Property Manager_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' Example: in View mode with FirstName as Nothing, the = "" test is
                            ' True and the field is hidden. In Edit mode the same record shows it.
                            If Manager_FirstName = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " LastName "

    ''' Code type start: field
    <VSEditor("tblContact", "LastName", MaxLength:=30)> _
    Public ReadOnly Property Manager_LastName As String
        Get
            ' Design mode returns fixed text.
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            ' The attribute declares a MaxLength of 30, matching FirstName. The value comes from
            ' Manager_TeacherLK, or is Nothing with no record.
            Return Manager_TeacherLK?.LastName
        End Get
    End Property

    Public ReadOnly Property Manager_LastName_Label As String
        Get
            Dim Value As String = ""
            ' Only a value and a label are exposed for LastName. The label follows the usual
            ' order: the user-code label first, then the language string.
            If UserGetLabelDsc("Manager_LastName", Value) = False Then
                Value = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return Value
        End Get
    End Property

#End Region

End Class
