' Exposes the manager's teacher and contact record, read through Manager_TeacherLK, as read-only
' bindable properties, and each field comes as a set of sibling properties: the raw value, a
' display label, a visibility flag and, for dates, a formatted string. Each label, format or
' visibility getter first asks a user-customisation hook (UserGetLabelDsc, UserGetFormattedValue
' or UserCodeCheckVisibility) keyed by the field's base name, and only when that hook declines
' does it fall back to built-in behaviour. The fallbacks are a localised language string, a short
' culture-aware date pattern, and a rule that hides empty fields in view mode but shows them in
' other modes. Value getters return placeholder data in design mode and read Manager_TeacherLK
' afresh on every call, so nothing is cached and all siblings follow whatever record is currently
' loaded.
Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports HtmlAgilityPack
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.XIOConstants
Imports Tortenix.Xperios.Core.XIOFileUtils
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.DataProxy.DataMethodArgs
Imports Tortenix.Xperios.Client

Partial Public Class CentreViewModel
    Implements IContactTypeViewModel, IActivityClientViewModel

    ''' <summary>
    ''' Display text for the last observation date: a user formatter wins if it reports success,
    ''' otherwise the nullable date is rendered, otherwise the result is whatever userVal holds
    ''' after the hook call.
    ''' </summary>
    Public ReadOnly Property Manager_LastObservation_Formatted As String
        Get
            Dim userVal As String = ""
            ' The key string must match the base property name exactly, because it is the only
            ' link between this getter and any formatting override registered under that name.
            If UserGetFormattedValue("Manager_LastObservation", userVal) Then Return userVal
            ' The pattern yields a two-digit day, the month abbreviation of the current UI culture
            ' and a two-digit year, so the month text changes with the user's language while the
            ' layout stays fixed.
            If Manager_LastObservation.HasValue Then Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Manager_LastObservation)
            ' Reached only when no override applied and the date has no value, which includes the
            ' case where no manager record is loaded.
            Return userVal
        End Get
    End Property
    ''' <summary>
    ''' Label text resolves in two stages: a user-defined description for this field if one exists,
    ''' else the language table entry for the key, with the English text as the default when the key
    ''' is not translated.
    ''' </summary>
    Public ReadOnly Property Manager_LastObservation_Label As String
        Get
            Dim userVal As String = ""
            ' A successful override returns immediately, so a customised caption always beats the
            ' translated one.
            If UserGetLabelDsc("Manager_LastObservation", userVal) Then Return userVal
            Return XperiosLanguage.GetLanguageString("LastObservation", "Last Observation")
        End Get
    End Property
    ''' <summary>
    ''' Decides whether the field is shown; the user rule takes priority and the built-in rule only
    ''' runs when that rule returns Notspecified.
    ''' </summary>
    Public ReadOnly Property Manager_LastObservation_Visible As Boolean
        Get
            ' The field's base name is the lookup key, so a rule written against this name
            ' controls the value, label and formatted properties together on screen.
            Select Case UserCodeCheckVisibility("Manager_LastObservation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' With no explicit rule, read-only view mode hides empty data so the form does not
                ' show blank fields.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = DetailContext.ViewMode Then
                        ' A date with no value, including one missing because Manager_TeacherLK is
                        ' Nothing, makes the field invisible in view mode.
                        If Not Manager_LastObservation.HasValue Then Return False
                        Return True
                    Else
                        Return True
                    End If
                ' Any enum value beyond the three handled ones hides the field rather than
                ' exposing it by default.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The attribute's arguments name tblTeacher, column NINumber and a MaxLength of 20 for this
    ''' field.
    ''' </summary>
    <VSEditor("tblTeacher", "NINumber", MaxLength:=20)>
    Public ReadOnly Property Manager_NINumber As String
        Get
            ' In the designer there is no loaded record, so a fixed sample string is returned to
            ' give bound controls visible content.
            If Bootstrapper.IsDesignMode Then Return "(NINumber Value)"
            ' The null-conditional read returns Nothing instead of throwing when no manager record
            ' is attached.
            Return Manager_TeacherLK?.NINumber
        End Get
    End Property
    ''' <summary>
    ''' Falls back to the untranslated key text itself when the language table has no entry.
    ''' </summary>
    Public ReadOnly Property Manager_NINumber_Label As String
        Get
            Dim userVal As String = ""
            If UserGetLabelDsc("Manager_NINumber", userVal) Then Return userVal
            Return XperiosLanguage.GetLanguageString("NINumber", "NINumber")
        End Get
    End Property
    ''' <summary>
    ''' Same override-then-mode rule as the other fields, but emptiness is tested on a string
    ''' instead of on HasValue.
    ''' </summary>
    Public ReadOnly Property Manager_NINumber_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_NINumber")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = DetailContext.ViewMode Then
                        ' In Visual Basic, comparing Nothing with "" using = is True, so a missing
                        ' record and an empty number both hide the field in view mode.
                        If Manager_NINumber = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Job role is held as a nullable Guid, so an unset role is carried as a missing value and not
    ''' as some reserved identifier.
    ''' </summary>
    <VSEditor("tblTeacher", "JobRole")>
    Public ReadOnly Property Manager_JobRole As Guid?
        Get
            ' A fixed Guid keeps design-time bindings supplied without touching the data layer.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' When Manager_TeacherLK is Nothing, the null-conditional gives a Guid? with no value,
            ' which the visibility check below treats as empty.
            Return Manager_TeacherLK?.JobRole
        End Get
    End Property
    Public ReadOnly Property Manager_JobRole_Label As String
        Get
            Dim userVal As String = ""
            If UserGetLabelDsc("Manager_JobRole", userVal) Then Return userVal
            Return XperiosLanguage.GetLanguageString("JobRole", "Job Role")
        End Get
    End Property
    ''' <summary>
    ''' Only HasValue is tested here, so any stored Guid counts as present regardless of what role
    ''' it refers to.
    ''' </summary>
    Public ReadOnly Property Manager_JobRole_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_JobRole")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = DetailContext.ViewMode Then
                        If Not Manager_JobRole.HasValue Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' A second nullable observation date from the same teacher record, with its own formatter,
    ''' label and visibility.
    ''' </summary>
    <VSEditor("tblTeacher", "LastObservation1")>
    Public ReadOnly Property Manager_LastObservation1 As Date?
        Get
            ' The sample date gives the formatted and visibility properties a value to work with
            ' at design time; CDate parses the literal using current culture settings.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return Manager_TeacherLK?.LastObservation1
        End Get
    End Property
    ''' <summary>
    ''' Follows the same order as the first observation date, but is keyed separately so the two
    ''' dates can be customised independently.
    ''' </summary>
    Public ReadOnly Property Manager_LastObservation1_Formatted As String
        Get
            Dim userVal As String = ""
            If UserGetFormattedValue("Manager_LastObservation1", userVal) Then Return userVal
            ' For example, a stored date whose year ends in 07 shows 07 as its last two
            ' characters, because only two year digits are emitted.
            If Manager_LastObservation1.HasValue Then Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Manager_LastObservation1)
            Return userVal
        End Get
    End Property
    Public ReadOnly Property Manager_LastObservation1_Label As String
        Get
            Dim userVal As String = ""
            If UserGetLabelDsc("Manager_LastObservation1", userVal) Then Return userVal
            Return XperiosLanguage.GetLanguageString("LastObservation1", "Last Observation 1")
        End Get
    End Property
    ''' <summary>
    ''' In view mode an unset second observation hides only this field; the first observation date
    ''' is judged on its own value.
    ''' </summary>
    Public ReadOnly Property Manager_LastObservation1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_LastObservation1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = DetailContext.ViewMode Then
                        If Not Manager_LastObservation1.HasValue Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Free-text notes capped by the attribute at 255 characters.
    ''' </summary>
    <VSEditor("tblTeacher", "SafeguardingNotes", MaxLength:=255)>
    Public ReadOnly Property Manager_SafeguardingNotes As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SafeguardingNotes Value)"
            Return Manager_TeacherLK?.SafeguardingNotes
        End Get
    End Property
    Public ReadOnly Property Manager_SafeguardingNotes_Label As String
        Get
            Dim userVal As String = ""
            If UserGetLabelDsc("Manager_SafeguardingNotes", userVal) Then Return userVal
            Return XperiosLanguage.GetLanguageString("SafeguardingNotes", "Safeguarding Notes")
        End Get
    End Property
    ''' <summary>
    ''' A blank or Nothing note is hidden when viewing, but stays visible for entry in other modes
    ''' unless a user rule says Hide.
    ''' </summary>
    Public ReadOnly Property Manager_SafeguardingNotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_SafeguardingNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = DetailContext.ViewMode Then
                        If Manager_SafeguardingNotes = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Longer notes field, with the attribute allowing up to 1000 characters, read straight from
    ''' the teacher record.
    ''' </summary>
    <VSEditor("tblTeacher", "ObservationNotes", MaxLength:=1000)>
    Public ReadOnly Property Manager_ObservationNotes As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ObservationNotes Value)"
            Return Manager_TeacherLK?.ObservationNotes
        End Get
    End Property
    Public ReadOnly Property Manager_ObservationNotes_Label As String
        Get
            Dim userVal As String = ""
            If UserGetLabelDsc("Manager_ObservationNotes", userVal) Then Return userVal
            Return XperiosLanguage.GetLanguageString("ObservationNotes", "Observation Notes")
        End Get
    End Property
    ''' <summary>
    ''' Uses the string equality test, so whitespace-only notes still count as present and stay
    ''' visible in view mode.
    ''' </summary>
    Public ReadOnly Property Manager_ObservationNotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_ObservationNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = DetailContext.ViewMode Then
                        If Manager_ObservationNotes = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' An expiry date read from the teacher record, nullable so that an unknown expiry stays empty
    ''' instead of using a default date.
    ''' </summary>
    <VSEditor("tblTeacher", "PLIExpires")>
    Public ReadOnly Property Manager_PLIExpires As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return Manager_TeacherLK?.PLIExpires
        End Get
    End Property
    ''' <summary>
    ''' Renders the expiry with the same short pattern as the observation dates, after giving any
    ''' user formatter the first chance.
    ''' </summary>
    Public ReadOnly Property Manager_PLIExpires_Formatted As String
        Get
            Dim userVal As String = ""
            If UserGetFormattedValue("Manager_PLIExpires", userVal) Then Return userVal
            ' Nothing in the formatting checks the date against the current date; it is shown as
            ' stored.
            If Manager_PLIExpires.HasValue Then Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Manager_PLIExpires)
            Return userVal
        End Get
    End Property
    Public ReadOnly Property Manager_PLIExpires_Label As String
        Get
            Dim userVal As String = ""
            If UserGetLabelDsc("Manager_PLIExpires", userVal) Then Return userVal
            Return XperiosLanguage.GetLanguageString("PLIExpires", "PLIExpires")
        End Get
    End Property
    ''' <summary>
    ''' An unset expiry disappears in view mode but remains editable elsewhere, matching the other
    ''' nullable dates.
    ''' </summary>
    Public ReadOnly Property Manager_PLIExpires_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_PLIExpires")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = DetailContext.ViewMode Then
                        If Not Manager_PLIExpires.HasValue Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Notes accompanying the expiry date, capped at 255 characters by the attribute.
    ''' </summary>
    <VSEditor("tblTeacher", "PLINotes", MaxLength:=255)>
    Public ReadOnly Property Manager_PLINotes As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PLINotes Value)"
            Return Manager_TeacherLK?.PLINotes
        End Get
    End Property
    Public ReadOnly Property Manager_PLINotes_Label As String
        Get
            Dim userVal As String = ""
            If UserGetLabelDsc("Manager_PLINotes", userVal) Then Return userVal
            Return XperiosLanguage.GetLanguageString("PLINotes", "PLINotes")
        End Get
    End Property
    ''' <summary>
    ''' Visibility depends only on this notes field and not on whether an expiry date is present.
    ''' </summary>
    Public ReadOnly Property Manager_PLINotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_PLINotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = DetailContext.ViewMode Then
                        If Manager_PLINotes = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The attribute caps the name at 100 characters; the value is passed through without trimming.
    ''' </summary>
    <VSEditor("tblTeacher", "EmergencyContactName", MaxLength:=100)>
    Public ReadOnly Property Manager_EmergencyContactName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(EmergencyContactName Value)"
            Return Manager_TeacherLK?.EmergencyContactName
        End Get
    End Property
    Public ReadOnly Property Manager_EmergencyContactName_Label As String
        Get
            Dim userVal As String = ""
            If UserGetLabelDsc("Manager_EmergencyContactName", userVal) Then Return userVal
            Return XperiosLanguage.GetLanguageString("EmergencyContactName", "Emergency Contact Name")
        End Get
    End Property
    ''' <summary>
    ''' An empty name hides the field in view mode even if the telephone or email of the same
    ''' contact is filled.
    ''' </summary>
    Public ReadOnly Property Manager_EmergencyContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_EmergencyContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = DetailContext.ViewMode Then
                        If Manager_EmergencyContactName = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The telephone number is a string of at most 20 characters, so formatting symbols and leading
    ''' zeros are kept as entered.
    ''' </summary>
    <VSEditor("tblTeacher", "EmergencyContactTelNo", MaxLength:=20)>
    Public ReadOnly Property Manager_EmergencyContactTelNo As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(EmergencyContactTelNo Value)"
            Return Manager_TeacherLK?.EmergencyContactTelNo
        End Get
    End Property
    Public ReadOnly Property Manager_EmergencyContactTelNo_Label As String
        Get
            Dim userVal As String = ""
            If UserGetLabelDsc("Manager_EmergencyContactTelNo", userVal) Then Return userVal
            Return XperiosLanguage.GetLanguageString("EmergencyContactTelNo", "Emergency Contact Tel No")
        End Get
    End Property
    ''' <summary>
    ''' Emptiness is a plain string comparison, so no digit validation takes part in deciding
    ''' visibility.
    ''' </summary>
    Public ReadOnly Property Manager_EmergencyContactTelNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_EmergencyContactTelNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = DetailContext.ViewMode Then
                        If Manager_EmergencyContactTelNo = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Held separately from the manager's own Email and WorkEmail fields further down.
    ''' </summary>
    <VSEditor("tblTeacher", "EmergencyContactEmail", MaxLength:=100)>
    Public ReadOnly Property Manager_EmergencyContactEmail As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(EmergencyContactEmail Value)"
            Return Manager_TeacherLK?.EmergencyContactEmail
        End Get
    End Property
    Public ReadOnly Property Manager_EmergencyContactEmail_Label As String
        Get
            Dim userVal As String = ""
            If UserGetLabelDsc("Manager_EmergencyContactEmail", userVal) Then Return userVal
            Return XperiosLanguage.GetLanguageString("EmergencyContactEmail", "Emergency Contact Email")
        End Get
    End Property
    ''' <summary>
    ''' Visible in view mode whenever the email string is non-empty, with no check on its format.
    ''' </summary>
    Public ReadOnly Property Manager_EmergencyContactEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_EmergencyContactEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = DetailContext.ViewMode Then
                        If Manager_EmergencyContactEmail = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Label for an archive field that, in this class section, has only a label and a visibility
    ''' flag alongside it.
    ''' </summary>
    Public ReadOnly Property Manager_Archive_Label As String
        Get
            Dim userVal As String = ""
            If UserGetLabelDsc("Manager_Archive", userVal) Then Return userVal
            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property
    ''' <summary>
    ''' Shows the archive field by default in every mode; it is hidden only by an explicit Hide or
    ''' by an unrecognised enum value.
    ''' </summary>
    Public ReadOnly Property Manager_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so ViewMode has no effect here, unlike the other
                    ' fields, which hide empty values.
                    If Me.ViewMode = DetailContext.ViewMode Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The attribute names tblContact here, yet the value is still read from Manager_TeacherLK, so
    ''' contact and teacher fields share one source record.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property Manager_Title As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Title Value)"
            Return Manager_TeacherLK?.Title
        End Get
    End Property
    Public ReadOnly Property Manager_Title_Label As String
        Get
            Dim userVal As String = ""
            If UserGetLabelDsc("Manager_Title", userVal) Then Return userVal
            Return XperiosLanguage.GetLanguageString("Title", "Title")
        End Get
    End Property
    ''' <summary>
    ''' A blank title is hidden when viewing, which is common because a title is often left unset.
    ''' </summary>
    Public ReadOnly Property Manager_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = DetailContext.ViewMode Then
                        If Manager_Title = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The attribute gives the first name a limit of 30 characters.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property Manager_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            Return Manager_TeacherLK?.FirstName
        End Get
    End Property
    Public ReadOnly Property Manager_FirstName_Label As String
        Get
            Dim userVal As String = ""
            If UserGetLabelDsc("Manager_FirstName", userVal) Then Return userVal
            Return XperiosLanguage.GetLanguageString("FirstName", "First Name")
        End Get
    End Property
    ''' <summary>
    ''' When the name is empty or no record is loaded, the field is hidden in view mode.
    ''' </summary>
    Public ReadOnly Property Manager_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = DetailContext.ViewMode Then
                        If Manager_FirstName = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Last name, also limited to 30 characters by the attribute, read from the same record as the
    ''' first name.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property Manager_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            Return Manager_TeacherLK?.LastName
        End Get
    End Property
    Public ReadOnly Property Manager_LastName_Label As String
        Get
            Dim userVal As String = ""
            If UserGetLabelDsc("Manager_LastName", userVal) Then Return userVal
            Return XperiosLanguage.GetLanguageString("LastName", "Last Name")
        End Get
    End Property
    ''' <summary>
    ''' Judged independently of the first name, so a record with only a last name still shows this
    ''' field.
    ''' </summary>
    Public ReadOnly Property Manager_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = DetailContext.ViewMode Then
                        If Manager_LastName = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The personal email, limited to 100 characters, distinct from WorkEmail below.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property Manager_Email As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Email Value)"
            Return Manager_TeacherLK?.Email
        End Get
    End Property
    Public ReadOnly Property Manager_Email_Label As String
        Get
            Dim userVal As String = ""
            If UserGetLabelDsc("Manager_Email", userVal) Then Return userVal
            Return XperiosLanguage.GetLanguageString("Email", "Email")
        End Get
    End Property
    ''' <summary>
    ''' An empty personal email hides only this field; WorkEmail keeps its own rule.
    ''' </summary>
    Public ReadOnly Property Manager_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = DetailContext.ViewMode Then
                        If Manager_Email = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Work email, limited to 100 characters, taken from the same manager record as the other
    ''' contact fields.
    ''' </summary>
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property Manager_WorkEmail As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(WorkEmail Value)"
            Return Manager_TeacherLK?.WorkEmail
        End Get
    End Property
    Public ReadOnly Property Manager_WorkEmail_Label As String
        Get
            Dim userVal As String = ""
            If UserGetLabelDsc("Manager_WorkEmail", userVal) Then Return userVal
            Return XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
        End Get
    End Property
    ''' <summary>
    ''' Uses the same three-way override check as the fields above, keyed on Manager_WorkEmail.
    ''' </summary>
    Public ReadOnly Property Manager_WorkEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_WorkEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = DetailContext.ViewMode Then
                        If Manager_WorkEmail = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The first mobile number, held as a string of up to 20 characters like the other phone
    ''' fields.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property Manager_Mobile1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Mobile1 Value)"
            Return Manager_TeacherLK?.Mobile1
        End Get
    End Property
    Public ReadOnly Property Manager_Mobile1_Label As String
        Get
            Dim userVal As String = ""
            If UserGetLabelDsc("Manager_Mobile1", userVal) Then Return userVal
            Return XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
        End Get
    End Property
    ''' <summary>
    ''' A missing mobile number is hidden when viewing and offered for entry in other modes.
    ''' </summary>
    Public ReadOnly Property Manager_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = DetailContext.ViewMode Then
                        If Manager_Mobile1 = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The first address line, limited to 50 characters by the attribute.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property Manager_AddressLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine1 Value)"
            Return Manager_TeacherLK?.AddressLine1
        End Get
    End Property
    Public ReadOnly Property Manager_AddressLine1_Label As String
        Get
            Dim userVal As String = ""
            If UserGetLabelDsc("Manager_AddressLine1", userVal) Then Return userVal
            Return XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
        End Get
    End Property
    ''' <summary>
    ''' Each address line is judged on its own value, so a blank first line hides even when later
    ''' lines are filled.
    ''' </summary>
    Public ReadOnly Property Manager_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = DetailContext.ViewMode Then
                        If Manager_AddressLine1 = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The second address line, also limited to 50 characters, usually empty for short addresses.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property Manager_AddressLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine2 Value)"
            Return Manager_TeacherLK?.AddressLine2
        End Get
    End Property
    Public ReadOnly Property Manager_AddressLine2_Label As String
        Get
            Dim userVal As String = ""
            If UserGetLabelDsc("Manager_AddressLine2", userVal) Then Return userVal
            Return XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
        End Get
    End Property
    ''' <summary>
    ''' An empty second line in view mode is hidden, so short addresses do not leave a gap.
    ''' </summary>
    Public ReadOnly Property Manager_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = DetailContext.ViewMode Then
                        If Manager_AddressLine2 = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The town, limited to 50 characters, read from the same record as the address lines.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property Manager_Town As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Town Value)"
            Return Manager_TeacherLK?.Town
        End Get
    End Property
    ''' <summary>
    ''' Uses the user label override first, then the translated Town caption.
    ''' </summary>
    Public ReadOnly Property Manager_Town_Label As String
        Get
            Dim userVal As String = ""
            If UserGetLabelDsc("Manager_Town", userVal) Then Return userVal
            Return XperiosLanguage.GetLanguageString("Town", "Town")
        End Get
    End Property
End Class
