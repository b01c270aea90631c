' Exposes fields of the event's primary teacher, read from the PrimaryTeacherID_TeacherLK lookup,
' as read-only view-model properties, mostly grouped per field as a value, a label and a
' visibility flag, plus a formatted text for the expiry date. Value getters read through the
' null-conditional lookup, so a missing teacher yields Nothing (False for the Boolean flag); in
' design mode they return fixed literals and never touch the lookup. Label and formatted getters
' first let the hooks UserGetLabelDsc and UserGetFormattedValue supply text, then fall back to
' XperiosLanguage strings or a culture-based date pattern. Visibility getters ask
' UserCodeCheckVisibility using the property name as key, and only when it answers Notspecified do
' they consult ViewMode, where Card views hide fields with no content. Nothing is cached here;
' every getter recomputes from the lookup on each read.
Imports Tortenix.Xperios.ClientServices
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels.Core
Imports Tortenix.Xperios.WebServices.Contract.TeacherTimetabling
Imports SkiaSharp
Imports System.Diagnostics.CodeAnalysis

Partial Public Class EventViewModel
    Implements IPupilActivityParentViewModel
    Implements IActivityServiceViewModel

#Region "TblTeacher - LK - Properties"

    ''' <summary>
    ''' Decides visibility in three tiers: an explicit Hide or Show from UserCodeCheckVisibility
    ''' wins outright, Notspecified defers to ViewMode, and the trailing Return False covers any
    ''' other answer. The _Visible getters in this region share this shape and differ in the key and
    ''' in the Card-mode test.
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID_ObservationNotes_Visible As Boolean
        Get
            ' NameOf turns the property reference into the text
            ' "PrimaryTeacherID_ObservationNotes", so the hook is keyed by property name and
            ' renaming that property also changes the key the hook is asked about.
            Select Case UserCodeCheckVisibility(NameOf(PrimaryTeacherID_ObservationNotes))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Reached only when the hook gives no ruling; only Card mode filters on
                    ' content, and every other ViewMode shows the field whatever it holds.
                    Select Case ViewMode
                        Case ViewModes.Card
                            ' VB's = on strings treats Nothing as equal to "", so both a missing
                            ' lookup and an empty notes value hide the field in Card mode: Nothing
                            ' gives Not (Nothing = "") = Not True = False.
                            Return Not PrimaryTeacherID_ObservationNotes = ""
                        Case Else
                            Return True
                    End Select
            End Select
            ' Fallback for any CheckVisibilityEnum value other than Hide, Show and Notspecified,
            ' so an unhandled answer hides the field rather than showing it.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute names column PLIExpires of tblTeacher and, unlike the string columns below,
    ''' gives no MaxLength, since the value is a nullable date.
    ''' </summary>
    <VSEditor("tblTeacher", "PLIExpires")>
    Public ReadOnly Property PrimaryTeacherID_PLIExpires As Date?
        Get
            ' In design mode a fixed date parsed from text is returned and the lookup is not read;
            ' at run time ?. yields Nothing when PrimaryTeacherID_TeacherLK is Nothing, which the
            ' formatted and visibility getters treat as no date.
            Return If(Bootstrapper.IsDesignMode, CDate("01-Jan-2000"), PrimaryTeacherID_TeacherLK?.PLIExpires)
        End Get
    End Property

    ''' <summary>
    ''' Builds display text for the expiry date, letting the formatting hook override the built-in
    ''' pattern; the result is "" when neither the hook nor the date supplies text.
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID_PLIExpires_Formatted As String
        Get
            Dim val As String = ""
            ' The hook is keyed by the raw property's name, not this _Formatted name; when it
            ' reports True, val is returned as the hook left it and the default pattern below is
            ' skipped.
            If UserGetFormattedValue(NameOf(PrimaryTeacherID_PLIExpires), val) = False Then
                ' Guards the format call: with no date (no lookup, or an empty column) val stays
                ' "" and the field text is blank.
                If PrimaryTeacherID_PLIExpires.HasValue Then
                    ' dd pads the day to two digits, MMM takes the abbreviated month name from the
                    ' current UI culture, and yy keeps the last two digits of the year, so day 7
                    ' of a year ending in 31 renders as "07-<month>-31"; using CurrentUICulture
                    ' means the month text follows the display language rather than the formatting
                    ' culture.
                    val = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PrimaryTeacherID_PLIExpires)
                End If
            End If
            ' Either the hook's text, the culture-formatted date, or "" when neither applied.
            Return val
        End Get
    End Property

    ''' <summary>
    ''' A label supplied by UserGetLabelDsc wins; otherwise XperiosLanguage is asked for key
    ''' "PLIExpires", passing the same text as its second argument, so this label is not spaced out
    ''' the way "Emergency Contact Name" is.
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID_PLIExpires_Label As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc(NameOf(PrimaryTeacherID_PLIExpires), val) = False Then
                Return XperiosLanguage.GetLanguageString("PLIExpires", "PLIExpires")
            Else
                Return val
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same three-tier rule as the string fields, but the Card test differs because the value is a
    ''' Date? rather than text.
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID_PLIExpires_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PrimaryTeacherID_PLIExpires))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModes.Card
                            ' A Date? without a value compares as Nothing, so a card hides the row
                            ' when either the lookup or its PLIExpires column is empty; a
                            ' string-style = "" test cannot be used on a date.
                            Return PrimaryTeacherID_PLIExpires IsNot Nothing
                        Case Else
                            Return True
                    End Select
            End Select
            ' Any unhandled hook answer hides the expiry date.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 255 is the widest limit among the string columns in this region; nothing in these
    ''' getters checks the length, the value is only passed through.
    ''' </summary>
    <VSEditor("tblTeacher", "PLINotes", MaxLength:=255)>
    Public ReadOnly Property PrimaryTeacherID_PLINotes As String
        Get
            ' At run time PLINotes passes through from the lookup unchanged, or as Nothing when no
            ' teacher lookup is loaded.
            Return If(Bootstrapper.IsDesignMode, "(PLINotes Value)", PrimaryTeacherID_TeacherLK?.PLINotes)
        End Get
    End Property

    ''' <summary>
    ''' Fallback key and text are both "PLINotes", used only when the label hook returns False.
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID_PLINotes_Label As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc(NameOf(PrimaryTeacherID_PLINotes), val) = False Then
                Return XperiosLanguage.GetLanguageString("PLINotes", "PLINotes")
            Else
                Return val
            End If
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the notes follows the string-field rule, keyed "PrimaryTeacherID_PLINotes".
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID_PLINotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PrimaryTeacherID_PLINotes))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModes.Card
                            ' A notes value made only of spaces is not equal to "" and so still
                            ' shows on a card; only Nothing or a zero-length string hides it.
                            Return Not PrimaryTeacherID_PLINotes = ""
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The emergency contact fields name tblTeacher in the attribute like the PLI fields, while
    ''' Title onward names tblContact, yet all of them are read from the same
    ''' PrimaryTeacherID_TeacherLK object.
    ''' </summary>
    <VSEditor("tblTeacher", "EmergencyContactName", MaxLength:=100)>
    Public ReadOnly Property PrimaryTeacherID_EmergencyContactName As String
        Get
            ' Returns Nothing at run time when the teacher lookup is absent, which the Card test
            ' below treats as empty.
            Return If(Bootstrapper.IsDesignMode, "(EmergencyContactName Value)", PrimaryTeacherID_TeacherLK?.EmergencyContactName)
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_EmergencyContactName_Label As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc(NameOf(PrimaryTeacherID_EmergencyContactName), val) = False Then
                ' Fallback pairs key "EmergencyContactName" with the spaced text "Emergency
                ' Contact Name"; the hook's label, when it returns True, replaces both.
                Return XperiosLanguage.GetLanguageString("EmergencyContactName", "Emergency Contact Name")
            Else
                Return val
            End If
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_EmergencyContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PrimaryTeacherID_EmergencyContactName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModes.Card
                            ' Card hides the contact name when it is Nothing or "", because VB
                            ' string equality makes those two the same.
                            Return Not PrimaryTeacherID_EmergencyContactName = ""
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 20 matches Mobile1 below; both are plain strings, and these getters apply no
    ''' phone-number format or check.
    ''' </summary>
    <VSEditor("tblTeacher", "EmergencyContactTelNo", MaxLength:=20)>
    Public ReadOnly Property PrimaryTeacherID_EmergencyContactTelNo As String
        Get
            Return If(Bootstrapper.IsDesignMode, "(EmergencyContactTelNo Value)", PrimaryTeacherID_TeacherLK?.EmergencyContactTelNo)
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_EmergencyContactTelNo_Label As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc(NameOf(PrimaryTeacherID_EmergencyContactTelNo), val) = False Then
                ' Language key "EmergencyContactTelNo" with fallback text "Emergency Contact Tel
                ' No".
                Return XperiosLanguage.GetLanguageString("EmergencyContactTelNo", "Emergency Contact Tel No")
            Else
                Return val
            End If
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_EmergencyContactTelNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PrimaryTeacherID_EmergencyContactTelNo))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModes.Card
                            ' Same Card rule as the other text fields: no telephone number, no row
                            ' on a card.
                            Return Not PrimaryTeacherID_EmergencyContactTelNo = ""
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 100, the same limit as Email and WorkEmail further down.
    ''' </summary>
    <VSEditor("tblTeacher", "EmergencyContactEmail", MaxLength:=100)>
    Public ReadOnly Property PrimaryTeacherID_EmergencyContactEmail As String
        Get
            Return If(Bootstrapper.IsDesignMode, "(EmergencyContactEmail Value)", PrimaryTeacherID_TeacherLK?.EmergencyContactEmail)
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_EmergencyContactEmail_Label As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc(NameOf(PrimaryTeacherID_EmergencyContactEmail), val) = False Then
                ' Label lookup falls back to key "EmergencyContactEmail" when the hook supplies
                ' nothing.
                Return XperiosLanguage.GetLanguageString("EmergencyContactEmail", "Emergency Contact Email")
            Else
                Return val
            End If
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_EmergencyContactEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PrimaryTeacherID_EmergencyContactEmail))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModes.Card
                            ' An email of "" or Nothing hides this row in Card mode; any non-empty
                            ' text, valid address or not, shows it.
                            Return Not PrimaryTeacherID_EmergencyContactEmail = ""
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Uses the literal key "PrimaryTeacherID_Archive" rather than NameOf, so the compiler does not
    ''' check it against a property name; hooks must be configured with exactly this text.
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID_Archive_Label As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc("PrimaryTeacherID_Archive", val) = False Then
                ' Fallback key and text are both "Archive".
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            Else
                Return val
            End If
        End Get
    End Property


    Public ReadOnly Property PrimaryTeacherID_Archive_Visible As Boolean
        Get
            ' Same literal key as the label getter above; the two must stay identical for one hook
            ' entry to govern both.
            Select Case UserCodeCheckVisibility("PrimaryTeacherID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With only Case Else, Notspecified always yields True: Archive shows in every
                    ' ViewMode, Card included, since there is no value here to test for emptiness.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' From here the attribute names tblContact; MaxLength 10 is shared with PostCode.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property PrimaryTeacherID_Title As String
        Get
            ' Design mode returns a literal title text; run time passes the lookup's Title through
            ' or Nothing.
            Return If(Bootstrapper.IsDesignMode, "(Title Value)", PrimaryTeacherID_TeacherLK?.Title)
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_Title_Label As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc(NameOf(PrimaryTeacherID_Title), val) = False Then
                ' Key and fallback text are both "Title".
                Return XperiosLanguage.GetLanguageString("Title", "Title")
            Else
                Return val
            End If
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PrimaryTeacherID_Title))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModes.Card
                            ' A teacher with no title gets no Title row on a card, while list and
                            ' other views still show an empty row.
                            Return Not PrimaryTeacherID_Title = ""
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' FirstName and LastName share MaxLength 30.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property PrimaryTeacherID_FirstName As String
        Get
            Return If(Bootstrapper.IsDesignMode, "(FirstName Value)", PrimaryTeacherID_TeacherLK?.FirstName)
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_FirstName_Label As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc(NameOf(PrimaryTeacherID_FirstName), val) = False Then
                ' Fallback "First Name" is shown only when the label hook returns False.
                Return XperiosLanguage.GetLanguageString("FirstName", "First Name")
            Else
                Return val
            End If
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PrimaryTeacherID_FirstName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModes.Card
                            ' Card hides an empty or missing first name; other modes show the row
                            ' regardless.
                            Return Not PrimaryTeacherID_FirstName = ""
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property PrimaryTeacherID_LastName As String
        Get
            ' Passes LastName through from the lookup, or Nothing when no teacher lookup is
            ' loaded.
            Return If(Bootstrapper.IsDesignMode, "(LastName Value)", PrimaryTeacherID_TeacherLK?.LastName)
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_LastName_Label As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc(NameOf(PrimaryTeacherID_LastName), val) = False Then
                Return XperiosLanguage.GetLanguageString("LastName", "Last Name")
            Else
                Return val
            End If
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PrimaryTeacherID_LastName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModes.Card
                            ' Same Card test as FirstName, so a teacher with only a first name
                            ' shows one of the two rows on a card.
                            Return Not PrimaryTeacherID_LastName = ""
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Email and WorkEmail are separate columns, each limited to 100 characters and each with its
    ''' own label, visibility key and Card test.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property PrimaryTeacherID_Email As String
        Get
            Return If(Bootstrapper.IsDesignMode, "(Email Value)", PrimaryTeacherID_TeacherLK?.Email)
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_Email_Label As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc(NameOf(PrimaryTeacherID_Email), val) = False Then
                ' Key and fallback text are both "Email".
                Return XperiosLanguage.GetLanguageString("Email", "Email")
            Else
                Return val
            End If
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PrimaryTeacherID_Email))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModes.Card
                            ' Card hides Email when empty; WorkEmail below is judged
                            ' independently, so either may appear alone.
                            Return Not PrimaryTeacherID_Email = ""
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property PrimaryTeacherID_WorkEmail As String
        Get
            ' Run time reads WorkEmail from the same lookup object as Email.
            Return If(Bootstrapper.IsDesignMode, "(WorkEmail Value)", PrimaryTeacherID_TeacherLK?.WorkEmail)
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_WorkEmail_Label As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc(NameOf(PrimaryTeacherID_WorkEmail), val) = False Then
                ' Fallback text "Work Email" for key "WorkEmail".
                Return XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
            Else
                Return val
            End If
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_WorkEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PrimaryTeacherID_WorkEmail))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModes.Card
                            Return Not PrimaryTeacherID_WorkEmail = ""
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 20, matching EmergencyContactTelNo.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property PrimaryTeacherID_Mobile1 As String
        Get
            Return If(Bootstrapper.IsDesignMode, "(Mobile1 Value)", PrimaryTeacherID_TeacherLK?.Mobile1)
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_Mobile1_Label As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc(NameOf(PrimaryTeacherID_Mobile1), val) = False Then
                ' Key "Mobile1" falls back to the spaced text "Mobile 1".
                Return XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            Else
                Return val
            End If
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PrimaryTeacherID_Mobile1))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModes.Card
                            ' An empty or missing mobile number hides the row on a card only.
                            Return Not PrimaryTeacherID_Mobile1 = ""
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' AddressLine1, AddressLine2, Town and County all carry MaxLength 50.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property PrimaryTeacherID_AddressLine1 As String
        Get
            Return If(Bootstrapper.IsDesignMode, "(AddressLine1 Value)", PrimaryTeacherID_TeacherLK?.AddressLine1)
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_AddressLine1_Label As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc(NameOf(PrimaryTeacherID_AddressLine1), val) = False Then
                Return XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            Else
                Return val
            End If
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PrimaryTeacherID_AddressLine1))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModes.Card
                            Return Not PrimaryTeacherID_AddressLine1 = ""
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property PrimaryTeacherID_AddressLine2 As String
        Get
            ' AddressLine2 passes through from the lookup, or Nothing without one.
            Return If(Bootstrapper.IsDesignMode, "(AddressLine2 Value)", PrimaryTeacherID_TeacherLK?.AddressLine2)
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_AddressLine2_Label As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc(NameOf(PrimaryTeacherID_AddressLine2), val) = False Then
                Return XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            Else
                Return val
            End If
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PrimaryTeacherID_AddressLine2))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModes.Card
                            Return Not PrimaryTeacherID_AddressLine2 = ""
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property PrimaryTeacherID_Town As String
        Get
            ' Run time reads Town from the lookup; design mode returns a literal instead.
            Return If(Bootstrapper.IsDesignMode, "(Town Value)", PrimaryTeacherID_TeacherLK?.Town)
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_Town_Label As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc(NameOf(PrimaryTeacherID_Town), val) = False Then
                Return XperiosLanguage.GetLanguageString("Town", "Town")
            Else
                Return val
            End If
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PrimaryTeacherID_Town))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModes.Card
                            ' Same Card rule as the address lines above.
                            Return Not PrimaryTeacherID_Town = ""
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property PrimaryTeacherID_County As String
        Get
            ' County passes through unchanged; no trimming or casing is applied.
            Return If(Bootstrapper.IsDesignMode, "(County Value)", PrimaryTeacherID_TeacherLK?.County)
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_County_Label As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc(NameOf(PrimaryTeacherID_County), val) = False Then
                Return XperiosLanguage.GetLanguageString("County", "County")
            Else
                Return val
            End If
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PrimaryTeacherID_County))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModes.Card
                            ' An empty county hides only this row on a card.
                            Return Not PrimaryTeacherID_County = ""
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 10, the same limit as Title.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property PrimaryTeacherID_PostCode As String
        Get
            Return If(Bootstrapper.IsDesignMode, "(PostCode Value)", PrimaryTeacherID_TeacherLK?.PostCode)
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_PostCode_Label As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc(NameOf(PrimaryTeacherID_PostCode), val) = False Then
                ' Fallback text "Post Code" for key "PostCode".
                Return XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            Else
                Return val
            End If
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PrimaryTeacherID_PostCode))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModes.Card
                            ' Card hides the post code when it is Nothing or "".
                            Return Not PrimaryTeacherID_PostCode = ""
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Typed Guid? so that a missing lookup or column surfaces as Nothing; no MaxLength is given
    ''' since the value is not text.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property PrimaryTeacherID_ZendevioContactID As Guid?
        Get
            ' Design mode returns a Guid parsed from a constant text; run time passes the lookup's
            ' nullable value through.
            Return If(Bootstrapper.IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), PrimaryTeacherID_TeacherLK?.ZendevioContactID)
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_ZendevioContactID_Label As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc(NameOf(PrimaryTeacherID_ZendevioContactID), val) = False Then
                ' Fallback pairs key "ZendevioContactID" with the spaced text "Zendevio Contact
                ' ID".
                Return XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            Else
                Return val
            End If
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PrimaryTeacherID_ZendevioContactID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModes.Card
                            ' As with the expiry date, the Card test is IsNot Nothing because the
                            ' value is nullable rather than a string.
                            Return PrimaryTeacherID_ZendevioContactID IsNot Nothing
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Unlike the other value properties this one is a non-nullable Boolean, so callers never see
    ''' Nothing from it.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property PrimaryTeacherID_BlockAllCommunication As Boolean
        Get
            ' PrimaryTeacherID_TeacherLK?.BlockAllCommunication is a Boolean? that is Nothing when
            ' no lookup is loaded; the inner If collapses that to False, so a missing teacher
            ' reads the same as a teacher whose communication is not blocked.
            Return If(Bootstrapper.IsDesignMode, False, If(PrimaryTeacherID_TeacherLK?.BlockAllCommunication, False))
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_BlockAllCommunication_Label As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc(NameOf(PrimaryTeacherID_BlockAllCommunication), val) = False Then
                ' Fallback text "Block All Communication" for key "BlockAllCommunication".
                Return XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            Else
                Return val
            End If
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PrimaryTeacherID_BlockAllCommunication))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' No Card test: a False flag still shows on a card, whereas a text field
                        ' with nothing in it would be hidden.
                        Case Else
                            Return True
                    End Select
            End Select
            ' Any hook answer other than Hide, Show or Notspecified hides the flag.
            Return False
        End Get
    End Property
#End Region

End Class
