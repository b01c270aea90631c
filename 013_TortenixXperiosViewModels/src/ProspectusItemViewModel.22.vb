' Exposes the teacher linked to a prospectus item to the view as read-only, bindable properties.
' Each teacher field has a value property and may also have a _Formatted, _Label and _Visible
' companion. Value properties read through TeacherID_TeacherLK, or return a placeholder in design
' mode. Labels, formatting and visibility first ask the user-code hooks UserGetLabelDsc,
' UserGetFormattedValue and UserCodeCheckVisibility, passing the string key "TeacherID_<Field>",
' and fall back to built-in rules only when no override applies. Nothing is cached here, so every
' read reflects the current lookup object and ViewMode.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.AzureDataProxy
Imports Tortenix.Xperios.Models
Imports Xperios.Responsive.Shared.ViewComponents

Partial Public Class ProspectusItemViewModel
    Inherits ListModifyItemBaseViewModel
    Implements IDragAndDropCollectionViewModel

#Region "Teacher"

    ''' <summary>
    ''' Builds the display text for the last-observation date. A user override wins, then an empty
    ''' result for a missing date, then a short date pattern.
    ''' </summary>
    Public ReadOnly Property TeacherID_LastObservation1_Formatted As String
        Get
            Dim s As String = ""
            ' UserGetFormattedValue fills s by reference and returns True when user code supplies
            ' its own text. That text is returned unchanged, so the date pattern below never runs
            ' for overridden fields.
            If UserGetFormattedValue("TeacherID_LastObservation1", s) Then Return s
            ' A Nothing date returns s, which starts as an empty string. The caller gets "" rather
            ' than Nothing, so bindings show a blank cell.
            If Not TeacherID_LastObservation1.HasValue Then Return s
            ' Formats with CurrentUICulture rather than CurrentCulture, so the abbreviated month
            ' name follows the UI language. The "dd-MMM-yy" pattern yields a two-digit day, a
            ' culture-specific short month name and a two-digit year.
            Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_LastObservation1.Value)
        End Get
    End Property
    ''' <summary>
    ''' Labels resolve in two steps: a user label override keyed by the property's string key,
    ''' otherwise a language lookup by the bare field name with an English default as the second
    ''' argument.
    ''' </summary>
    Public ReadOnly Property TeacherID_LastObservation1_Label As String
        Get
            Dim s As String = ""
            ' The override key carries the "TeacherID_" prefix, while the language key below does
            ' not. Renaming either string changes which text is found.
            If UserGetLabelDsc("TeacherID_LastObservation1", s) Then Return s
            Return XperiosLanguage.GetLanguageString("LastObservation1", "Last Observation 1")
        End Get
    End Property
    ''' <summary>
    ''' Visibility decision table: Hide gives False and Show gives True regardless of mode.
    ''' Notspecified defers to ViewMode. In read-only mode the field is shown only when it has a
    ''' value; in any other mode it is always shown so it can be edited.
    ''' </summary>
    Public ReadOnly Property TeacherID_LastObservation1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_LastObservation1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Core.TortenixCoreEnums.ViewModeEnum.readOnly
                            ' For the nullable date, "has a value" means HasValue. An unset
                            ' observation date is therefore hidden in read-only views but still
                            ' shown in edit views.
                            Return If(TeacherID_LastObservation1.HasValue, True, False)
                        Case Else : Return True
                    End Select
            End Select
            ' Reached only when UserCodeCheckVisibility returns a value outside the three handled
            ' enum members. Such a field is hidden rather than shown.
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The attribute names the source table, the column and a maximum length of 255 for this text
    ''' field. The getter itself does not truncate or check length.
    ''' </summary>
    <VSEditor("tblTeacher", "SafeguardingNotes", MaxLength:=255)>
    Public ReadOnly Property TeacherID_SafeguardingNotes As String
        Get
            ' In design mode a descriptive placeholder is returned, so a designer surface shows
            ' text without needing a loaded teacher record.
            If Bootstrapper.IsDesignMode Then Return "(SafeguardingNotes Value)"
            ' The null-conditional read returns Nothing when no teacher lookup is loaded, instead
            ' of throwing.
            Return TeacherID_TeacherLK?.SafeguardingNotes
        End Get
    End Property
    Public ReadOnly Property TeacherID_SafeguardingNotes_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("TeacherID_SafeguardingNotes", s) Then Return s
            Return XperiosLanguage.GetLanguageString("SafeguardingNotes", "Safeguarding Notes")
        End Get
    End Property
    ''' <summary>
    ''' Same decision table as the other fields. In read-only mode emptiness is tested with a string
    ''' comparison rather than HasValue.
    ''' </summary>
    Public ReadOnly Property TeacherID_SafeguardingNotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_SafeguardingNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Core.TortenixCoreEnums.ViewModeEnum.readOnly
                            ' VB string equality treats Nothing as equal to "". A missing lookup
                            ' (value Nothing) and an empty note both hide the field in read-only
                            ' mode.
                            Return If(TeacherID_SafeguardingNotes = "", False, True)
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' This column allows up to 1000 characters, longer than the 255 allowed for the safeguarding
    ''' notes. Any editor honouring the attribute would use these differing limits.
    ''' </summary>
    <VSEditor("tblTeacher", "ObservationNotes", MaxLength:=1000)>
    Public ReadOnly Property TeacherID_ObservationNotes As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ObservationNotes Value)"
            Return TeacherID_TeacherLK?.ObservationNotes
        End Get
    End Property
    Public ReadOnly Property TeacherID_ObservationNotes_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("TeacherID_ObservationNotes", s) Then Return s
            Return XperiosLanguage.GetLanguageString("ObservationNotes", "Observation Notes")
        End Get
    End Property
    Public ReadOnly Property TeacherID_ObservationNotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_ObservationNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Core.TortenixCoreEnums.ViewModeEnum.readOnly
                            ' Because Nothing = "" is True in VB, a teacher with no observation
                            ' notes and an item with no teacher at all look the same here.
                            Return If(TeacherID_ObservationNotes = "", False, True)
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' A nullable date value, so the Formatted and Visible companions test HasValue rather than
    ''' comparing with "".
    ''' </summary>
    <VSEditor("tblTeacher", "PLIExpires")>
    Public ReadOnly Property TeacherID_PLIExpires As Date?
        Get
            ' In design mode CDate parses a fixed text through the current culture. This gives the
            ' Formatted and Visible companions a real value to work with in the designer.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' Lifts the lookup's date into Date?. With no lookup the result has no value, and the
            ' companions treat that as empty.
            Return TeacherID_TeacherLK?.PLIExpires
        End Get
    End Property
    Public ReadOnly Property TeacherID_PLIExpires_Formatted As String
        Get
            Dim s As String = ""
            ' The override hook is keyed "TeacherID_PLIExpires". User code can replace the text
            ' even when the date is Nothing, because this check runs before the HasValue test.
            If UserGetFormattedValue("TeacherID_PLIExpires", s) Then Return s
            If Not TeacherID_PLIExpires.HasValue Then Return s
            ' Uses the same culture source and pattern as the last-observation date, so both dates
            ' render in one consistent style.
            Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_PLIExpires.Value)
        End Get
    End Property
    Public ReadOnly Property TeacherID_PLIExpires_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("TeacherID_PLIExpires", s) Then Return s
            ' The default text passed here matches the key with no spaces, unlike most labels in
            ' this region. That default is what appears when no language entry exists.
            Return XperiosLanguage.GetLanguageString("PLIExpires", "PLIExpires")
        End Get
    End Property
    Public ReadOnly Property TeacherID_PLIExpires_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_PLIExpires")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Core.TortenixCoreEnums.ViewModeEnum.readOnly
                            ' The read-only test uses HasValue, so an unset expiry hides the row
                            ' only in read-only mode.
                            Return If(TeacherID_PLIExpires.HasValue, True, False)
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Declared with a 255-character limit, matching the safeguarding notes field.
    ''' </summary>
    <VSEditor("tblTeacher", "PLINotes", MaxLength:=255)>
    Public ReadOnly Property TeacherID_PLINotes As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PLINotes Value)"
            Return TeacherID_TeacherLK?.PLINotes
        End Get
    End Property
    Public ReadOnly Property TeacherID_PLINotes_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("TeacherID_PLINotes", s) Then Return s
            ' As with PLIExpires, the fallback text passed to GetLanguageString equals the key
            ' itself.
            Return XperiosLanguage.GetLanguageString("PLINotes", "PLINotes")
        End Get
    End Property
    Public ReadOnly Property TeacherID_PLINotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_PLINotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Core.TortenixCoreEnums.ViewModeEnum.readOnly
                            ' An empty or missing note hides this row in read-only mode; edit mode
                            ' keeps it visible so a value can be entered.
                            Return If(TeacherID_PLINotes = "", False, True)
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Emergency-contact fields come from the same teacher lookup and follow the same
    ''' value/label/visible triple, with limits of 100, 20 and 100 characters for name, phone and
    ''' email.
    ''' </summary>
    <VSEditor("tblTeacher", "EmergencyContactName", MaxLength:=100)>
    Public ReadOnly Property TeacherID_EmergencyContactName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(EmergencyContactName Value)"
            Return TeacherID_TeacherLK?.EmergencyContactName
        End Get
    End Property
    Public ReadOnly Property TeacherID_EmergencyContactName_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("TeacherID_EmergencyContactName", s) Then Return s
            Return XperiosLanguage.GetLanguageString("EmergencyContactName", "Emergency Contact Name")
        End Get
    End Property
    Public ReadOnly Property TeacherID_EmergencyContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_EmergencyContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Core.TortenixCoreEnums.ViewModeEnum.readOnly
                            ' Nothing and "" both count as empty here, so a teacher without an
                            ' emergency contact name shows no row in read-only mode.
                            Return If(TeacherID_EmergencyContactName = "", False, True)
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblTeacher", "EmergencyContactTelNo", MaxLength:=20)>
    Public ReadOnly Property TeacherID_EmergencyContactTelNo As String
        Get
            ' Like every string value here, the design-mode placeholder embeds the field name so
            ' each bound control is identifiable on the design surface.
            If Bootstrapper.IsDesignMode Then Return "(EmergencyContactTelNo Value)"
            Return TeacherID_TeacherLK?.EmergencyContactTelNo
        End Get
    End Property
    Public ReadOnly Property TeacherID_EmergencyContactTelNo_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("TeacherID_EmergencyContactTelNo", s) Then Return s
            Return XperiosLanguage.GetLanguageString("EmergencyContactTelNo", "Emergency Contact Tel No")
        End Get
    End Property
    Public ReadOnly Property TeacherID_EmergencyContactTelNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_EmergencyContactTelNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Core.TortenixCoreEnums.ViewModeEnum.readOnly
                            ' The phone number is a string, so emptiness uses the same string
                            ' comparison as the other text fields.
                            Return If(TeacherID_EmergencyContactTelNo = "", False, True)
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblTeacher", "EmergencyContactEmail", MaxLength:=100)>
    Public ReadOnly Property TeacherID_EmergencyContactEmail As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(EmergencyContactEmail Value)"
            Return TeacherID_TeacherLK?.EmergencyContactEmail
        End Get
    End Property
    Public ReadOnly Property TeacherID_EmergencyContactEmail_Label As String
        Get
            Dim s As String = ""
            ' A user label override for the emergency email is looked up first. Without one, the
            ' language entry "EmergencyContactEmail" is used, with the default text as fallback.
            If UserGetLabelDsc("TeacherID_EmergencyContactEmail", s) Then Return s
            Return XperiosLanguage.GetLanguageString("EmergencyContactEmail", "Emergency Contact Email")
        End Get
    End Property
    Public ReadOnly Property TeacherID_EmergencyContactEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_EmergencyContactEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Core.TortenixCoreEnums.ViewModeEnum.readOnly
                            Return If(TeacherID_EmergencyContactEmail = "", False, True)
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The archive flag exposes a label and a visibility rule in this region but no value accessor.
    ''' </summary>
    Public ReadOnly Property TeacherID_Archive_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("TeacherID_Archive", s) Then Return s
            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property
    Public ReadOnly Property TeacherID_Archive_Visible As Boolean
        Get
            ' Only the user-code hook can hide this field.
            Select Case UserCodeCheckVisibility("TeacherID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Unlike the other fields, Notspecified returns True without consulting
                    ' ViewMode. The archive row stays visible in read-only mode whatever its
                    ' value.
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' These attributes name tblContact as the table, yet the value is still read from the teacher
    ''' lookup object. The lookup therefore carries contact columns as well as teacher columns.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property TeacherID_Title As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Title Value)"
            ' Returns Nothing when no teacher lookup is present. The Visible property below treats
            ' that as empty.
            Return TeacherID_TeacherLK?.Title
        End Get
    End Property
    Public ReadOnly Property TeacherID_Title_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("TeacherID_Title", s) Then Return s
            Return XperiosLanguage.GetLanguageString("Title", "Title")
        End Get
    End Property
    Public ReadOnly Property TeacherID_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Core.TortenixCoreEnums.ViewModeEnum.readOnly
                            ' A blank title hides the row only in read-only mode. The first and
                            ' last name fields below use the same rule.
                            Return If(TeacherID_Title = "", False, True)
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property TeacherID_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            ' The first name is read live from the lookup on each access, so it changes as soon as
            ' TeacherID_TeacherLK refers to another object.
            Return TeacherID_TeacherLK?.FirstName
        End Get
    End Property
    Public ReadOnly Property TeacherID_FirstName_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("TeacherID_FirstName", s) Then Return s
            Return XperiosLanguage.GetLanguageString("FirstName", "First Name")
        End Get
    End Property
    Public ReadOnly Property TeacherID_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Core.TortenixCoreEnums.ViewModeEnum.readOnly
                            Return If(TeacherID_FirstName = "", False, True)
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property TeacherID_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            Return TeacherID_TeacherLK?.LastName
        End Get
    End Property
    Public ReadOnly Property TeacherID_LastName_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("TeacherID_LastName", s) Then Return s
            ' The language key "LastName" is shared by name, not prefixed. Any other screen using
            ' the same key gets the same translated text.
            Return XperiosLanguage.GetLanguageString("LastName", "Last Name")
        End Get
    End Property
    Public ReadOnly Property TeacherID_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Core.TortenixCoreEnums.ViewModeEnum.readOnly
                            Return If(TeacherID_LastName = "", False, True)
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property TeacherID_Email As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Email Value)"
            ' The personal and work email fields are separate columns with the same 100-character
            ' limit, and each has its own override keys.
            Return TeacherID_TeacherLK?.Email
        End Get
    End Property
    Public ReadOnly Property TeacherID_Email_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("TeacherID_Email", s) Then Return s
            Return XperiosLanguage.GetLanguageString("Email", "Email")
        End Get
    End Property
    Public ReadOnly Property TeacherID_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Core.TortenixCoreEnums.ViewModeEnum.readOnly
                            ' An item whose teacher has no personal email hides this row in
                            ' read-only mode, even if a work email is present, because each field
                            ' is tested on its own.
                            Return If(TeacherID_Email = "", False, True)
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property TeacherID_WorkEmail As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(WorkEmail Value)"
            Return TeacherID_TeacherLK?.WorkEmail
        End Get
    End Property
    Public ReadOnly Property TeacherID_WorkEmail_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("TeacherID_WorkEmail", s) Then Return s
            Return XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
        End Get
    End Property
    Public ReadOnly Property TeacherID_WorkEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_WorkEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Core.TortenixCoreEnums.ViewModeEnum.readOnly
                            Return If(TeacherID_WorkEmail = "", False, True)
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The mobile number is stored as a string with a 20-character limit, so it is tested for
    ''' emptiness like the other text fields.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property TeacherID_Mobile1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Mobile1 Value)"
            Return TeacherID_TeacherLK?.Mobile1
        End Get
    End Property
    Public ReadOnly Property TeacherID_Mobile1_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("TeacherID_Mobile1", s) Then Return s
            Return XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
        End Get
    End Property
    Public ReadOnly Property TeacherID_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Core.TortenixCoreEnums.ViewModeEnum.readOnly
                            ' In edit mode this row is always shown, so a missing number can still
                            ' be entered.
                            Return If(TeacherID_Mobile1 = "", False, True)
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The address fields (two lines, town and county) share a 50-character limit and the standard
    ''' value/label/visible pattern.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property TeacherID_AddressLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine1 Value)"
            Return TeacherID_TeacherLK?.AddressLine1
        End Get
    End Property
    Public ReadOnly Property TeacherID_AddressLine1_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("TeacherID_AddressLine1", s) Then Return s
            Return XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
        End Get
    End Property
    Public ReadOnly Property TeacherID_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Core.TortenixCoreEnums.ViewModeEnum.readOnly
                            ' Each address line is tested separately, so in read-only mode a
                            ' teacher with only a first address line shows that row and hides the
                            ' second.
                            Return If(TeacherID_AddressLine1 = "", False, True)
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property TeacherID_AddressLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine2 Value)"
            Return TeacherID_TeacherLK?.AddressLine2
        End Get
    End Property
    Public ReadOnly Property TeacherID_AddressLine2_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("TeacherID_AddressLine2", s) Then Return s
            Return XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
        End Get
    End Property
    Public ReadOnly Property TeacherID_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Core.TortenixCoreEnums.ViewModeEnum.readOnly
                            Return If(TeacherID_AddressLine2 = "", False, True)
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property TeacherID_Town As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Town Value)"
            ' Reads the town from the same lookup as the rest of the address. With no lookup,
            ' every address row is empty and hidden in read-only mode.
            Return TeacherID_TeacherLK?.Town
        End Get
    End Property
    Public ReadOnly Property TeacherID_Town_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("TeacherID_Town", s) Then Return s
            Return XperiosLanguage.GetLanguageString("Town", "Town")
        End Get
    End Property
    Public ReadOnly Property TeacherID_Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Core.TortenixCoreEnums.ViewModeEnum.readOnly
                            Return If(TeacherID_Town = "", False, True)
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property TeacherID_County As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(County Value)"
            Return TeacherID_TeacherLK?.County
        End Get
    End Property
    Public ReadOnly Property TeacherID_County_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("TeacherID_County", s) Then Return s
            Return XperiosLanguage.GetLanguageString("County", "County")
        End Get
    End Property
    Public ReadOnly Property TeacherID_County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Core.TortenixCoreEnums.ViewModeEnum.readOnly
                            ' Same rule as Town: an empty or missing county is hidden only when
                            ' ViewMode is readOnly.
                            Return If(TeacherID_County = "", False, True)
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The post code field has a 10-character limit, the same as Title.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property TeacherID_PostCode As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PostCode Value)"
            Return TeacherID_TeacherLK?.PostCode
        End Get
    End Property
    Public ReadOnly Property TeacherID_PostCode_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("TeacherID_PostCode", s) Then Return s
            Return XperiosLanguage.GetLanguageString("PostCode", "Post Code")
        End Get
    End Property
    Public ReadOnly Property TeacherID_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Core.TortenixCoreEnums.ViewModeEnum.readOnly
                            ' A missing post code hides only this row. The remaining address rows
                            ' are decided independently.
                            Return If(TeacherID_PostCode = "", False, True)
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The contact identifier is a nullable Guid. With no teacher lookup, the null-conditional read
    ''' yields a Guid? without a value.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property TeacherID_ZendevioContactID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return TeacherID_TeacherLK?.ZendevioContactID
        End Get
    End Property
    ''' <summary>
    ''' The label follows the same override-then-language-string order as the other fields,
    ''' keyed by "TeacherID_ZendevioContactID" for the override.
    ''' </summary>
    Public ReadOnly Property TeacherID_ZendevioContactID_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("TeacherID_ZendevioContactID", s) Then Return s
            ' The fallback text spaces out the key's words. This is the text shown when the
            ' language store has no "ZendevioContactID" entry.
            Return XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
        End Get
    End Property
#End Region

End Class
