' Exposes read-only fields of the partner record reached through Partner_TeacherLK to a view, each
' as a value property with companion properties for caption text, display visibility and, for
' dates, a formatted string. Every value getter returns a fixed placeholder when
' Bootstrapper.isDesignMode is set; otherwise it reads through a null-conditional access, so a
' missing lookup yields Nothing instead of throwing. Label, formatted and visibility getters first
' let the hooks UserGetLabelDsc, UserGetFormattedValue and UserCodeCheckVisibility decide, keyed
' by the field name as a string. They fall back to built-in defaults only when the hook declines.
' Most visibility defaults read the value getters, so in ViewOnly mode a field with no value is
' hidden.
Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums

Partial Public Class VisionAssignmentViewModel
    Inherits ListModifyItemBaseViewModel


    ''' <summary>
    ''' Nothing when the partner lookup is absent or has no stored date. The VSEditor attribute ties
    ''' the property to the DBSCheck column of tblTeacher, and the _Formatted, _Label and _Visible
    ''' properties below all use the key Partner_DBSCheck.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheck")> Public ReadOnly Property Partner_DBSCheck As Date?
        Get
            ' In design mode there is no loaded record, so a fixed date stands in. CDate parses
            ' the text using the current culture's date rules, and each date field in this class
            ' uses the same placeholder.
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            ' The ?. operator makes the whole expression Nothing when Partner_TeacherLK is
            ' Nothing, which lets the visibility check below treat a missing partner the same as a
            ' blank date.
            Return Me.Partner_TeacherLK?.DBSCheck
        End Get
    End Property

    ''' <summary>
    ''' Produces display text for the date and returns an empty string, not Nothing, when neither
    ''' the hook nor the default path supplies text.
    ''' </summary>
    Public ReadOnly Property Partner_DBSCheck_Formatted As String
        Get
            Dim outString As String = ""
            ' UserGetFormattedValue gets the first say. When it returns True, outString is
            ' returned as the hook left it and the default formatting is skipped, even if the date
            ' has a value.
            If Not Me.UserGetFormattedValue("Partner_DBSCheck", outString) Then
                ' When the date is Nothing, outString stays at its initial empty value, so the
                ' caller gets an empty string rather than placeholder text.
                If Me.Partner_DBSCheck.HasValue Then
                    ' The pattern gives a two-digit day, the UI culture's abbreviated month name
                    ' and a two-digit year: the design-mode placeholder renders as 01-Jan-00 under
                    ' an English UI culture. CurrentUICulture, not CurrentCulture, decides the
                    ' month names, so they follow the display language of the thread reading the
                    ' property.
                    outString = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Partner_DBSCheck)
                End If
            End If
            Return outString
        End Get
    End Property

    ''' <summary>
    ''' Caption text for the field. Every _Label property in this class uses the same
    ''' hook-then-fallback pattern.
    ''' </summary>
    Public ReadOnly Property Partner_DBSCheck_Label As String
        Get
            Dim outString As String = ""
            ' The override hook is keyed by the full property name, including the Partner_ prefix.
            If Not Me.UserGetLabelDsc("Partner_DBSCheck", outString) Then
                ' The fallback lookup uses the bare column name as its key, without the Partner_
                ' prefix. The second argument is the default caption text handed to GetTextString.
                outString = EnsembleViewModel.GetTextString("DBSCheck", "DBSCheck")
            End If
            Return outString
        End Get
    End Property

    ''' <summary>
    ''' Decides whether the view shows the DBSCheck field. Every _Visible property that tests a
    ''' value has this same three-level structure.
    ''' </summary>
    Public ReadOnly Property Partner_DBSCheck_Visible As Boolean
        Get
            ' An explicit True or False from the hook wins outright. Only CheckVisibilityDefault
            ' hands the decision to the mode-based rule below.
            Select Case Me.UserCodeCheckVisibility("Partner_DBSCheck")
                Case CheckVisibilityEnum.CheckVisibilityFalse
                    Return False
                Case CheckVisibilityEnum.CheckVisibilityTrue
                    Return True
                ' Default rule: outside ViewOnly mode the field is always shown; in ViewOnly mode
                ' it is shown only when it holds a value.
                Case CheckVisibilityEnum.CheckVisibilityDefault
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ViewOnly
                            ' Nothing here covers both a missing partner lookup and a partner with
                            ' no date recorded. In design mode the placeholder date is never
                            ' Nothing, so the field shows.
                            If Me.Partner_DBSCheck Is Nothing Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                ' Any enum value not matched above hides the field, so an unrecognised hook result
                ' ends up hidden rather than shown.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as Partner_DBSCheck, reading DBSCheckSubmit from the partner lookup. It yields
    ''' Nothing when the lookup or the column is empty.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheckSubmit")> Public ReadOnly Property Partner_DBSCheckSubmit As Date?
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            Return Me.Partner_TeacherLK?.DBSCheckSubmit
        End Get
    End Property

    ''' <summary>
    ''' Hook first, then the dd-MMM-yy default. It returns an empty string when the submit date is
    ''' absent and the hook declines.
    ''' </summary>
    Public ReadOnly Property Partner_DBSCheckSubmit_Formatted As String
        Get
            Dim outString As String = ""
            If Not Me.UserGetFormattedValue("Partner_DBSCheckSubmit", outString) Then
                If Me.Partner_DBSCheckSubmit.HasValue Then
                    outString = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Partner_DBSCheckSubmit)
                End If
            End If
            Return outString
        End Get
    End Property

    ''' <summary>
    ''' The fallback text differs from the key only by a space, giving DBSCheck Submit as the
    ''' default caption.
    ''' </summary>
    Public ReadOnly Property Partner_DBSCheckSubmit_Label As String
        Get
            Dim outString As String = ""
            If Not Me.UserGetLabelDsc("Partner_DBSCheckSubmit", outString) Then
                outString = EnsembleViewModel.GetTextString("DBSCheckSubmit", "DBSCheck Submit")
            End If
            Return outString
        End Get
    End Property

    ''' <summary>
    ''' Hidden by an explicit False from the hook and, in ViewOnly mode under the default, also
    ''' hidden whenever Partner_DBSCheckSubmit is Nothing.
    ''' </summary>
    Public ReadOnly Property Partner_DBSCheckSubmit_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Partner_DBSCheckSubmit")
                Case CheckVisibilityEnum.CheckVisibilityFalse
                    Return False
                Case CheckVisibilityEnum.CheckVisibilityTrue
                    Return True
                Case CheckVisibilityEnum.CheckVisibilityDefault
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ViewOnly
                            If Me.Partner_DBSCheckSubmit Is Nothing Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' String field with MaxLength 30 recorded on the attribute. Unlike the date fields, string
    ''' fields in this class have no _Formatted companion.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheckRef", MaxLength:=30)> Public ReadOnly Property Partner_DBSCheckRef As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DBSCheckRef Value)"
            End If
            ' Returns Nothing, not an empty string, when the partner lookup is absent. Callers
            ' comparing with "" still treat the two alike under VB string equality.
            Return Me.Partner_TeacherLK?.DBSCheckRef
        End Get
    End Property

    ''' <summary>
    ''' Default caption DBSCheck Ref when UserGetLabelDsc does not supply one.
    ''' </summary>
    Public ReadOnly Property Partner_DBSCheckRef_Label As String
        Get
            Dim outString As String = ""
            If Not Me.UserGetLabelDsc("Partner_DBSCheckRef", outString) Then
                outString = EnsembleViewModel.GetTextString("DBSCheckRef", "DBSCheck Ref")
            End If
            Return outString
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the reference string, using the shared three-way hook decision.
    ''' </summary>
    Public ReadOnly Property Partner_DBSCheckRef_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Partner_DBSCheckRef")
                Case CheckVisibilityEnum.CheckVisibilityFalse
                    Return False
                Case CheckVisibilityEnum.CheckVisibilityTrue
                    Return True
                Case CheckVisibilityEnum.CheckVisibilityDefault
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ViewOnly
                            ' VB's = operator on strings treats Nothing as equal to "", so this
                            ' one test hides the field both when the lookup is missing and when
                            ' the stored reference is blank. A reference made only of spaces is
                            ' not equal to "" and stays visible.
                            If Me.Partner_DBSCheckRef = "" Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable date read from the partner lookup. Nothing comes from either a missing lookup or an
    ''' unset column.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSFormSentToContactDate")> Public ReadOnly Property Partner_DBSFormSentToContactDate As Date?
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            Return Me.Partner_TeacherLK?.DBSFormSentToContactDate
        End Get
    End Property

    ''' <summary>
    ''' Uses the same dd-MMM-yy pattern and UI culture as the other date fields, so all dates here
    ''' render alike unless a hook overrides one.
    ''' </summary>
    Public ReadOnly Property Partner_DBSFormSentToContactDate_Formatted As String
        Get
            Dim outString As String = ""
            If Not Me.UserGetFormattedValue("Partner_DBSFormSentToContactDate", outString) Then
                If Me.Partner_DBSFormSentToContactDate.HasValue Then
                    outString = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Partner_DBSFormSentToContactDate)
                End If
            End If
            Return outString
        End Get
    End Property

    ''' <summary>
    ''' Default caption DBSForm Sent To Contact Date.
    ''' </summary>
    Public ReadOnly Property Partner_DBSFormSentToContactDate_Label As String
        Get
            Dim outString As String = ""
            If Not Me.UserGetLabelDsc("Partner_DBSFormSentToContactDate", outString) Then
                outString = EnsembleViewModel.GetTextString("DBSFormSentToContactDate", "DBSForm Sent To Contact Date")
            End If
            Return outString
        End Get
    End Property

    ''' <summary>
    ''' In ViewOnly mode the field is dropped when no sent date exists. In all other modes it is
    ''' shown whatever its value.
    ''' </summary>
    Public ReadOnly Property Partner_DBSFormSentToContactDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Partner_DBSFormSentToContactDate")
                Case CheckVisibilityEnum.CheckVisibilityFalse
                    Return False
                Case CheckVisibilityEnum.CheckVisibilityTrue
                    Return True
                Case CheckVisibilityEnum.CheckVisibilityDefault
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ViewOnly
                            If Me.Partner_DBSFormSentToContactDate Is Nothing Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same design-mode and null-propagation behaviour as the other dates, for
    ''' DBSFormReturnedFromContactDate.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSFormReturnedFromContactDate")> Public ReadOnly Property Partner_DBSFormReturnedFromContactDate As Date?
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            Return Me.Partner_TeacherLK?.DBSFormReturnedFromContactDate
        End Get
    End Property

    ''' <summary>
    ''' A True from UserGetFormattedValue keeps outString as the hook left it, including an empty
    ''' string, so the hook can suppress the default date text entirely.
    ''' </summary>
    Public ReadOnly Property Partner_DBSFormReturnedFromContactDate_Formatted As String
        Get
            Dim outString As String = ""
            If Not Me.UserGetFormattedValue("Partner_DBSFormReturnedFromContactDate", outString) Then
                If Me.Partner_DBSFormReturnedFromContactDate.HasValue Then
                    outString = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Partner_DBSFormReturnedFromContactDate)
                End If
            End If
            Return outString
        End Get
    End Property

    ''' <summary>
    ''' Default caption DBSForm Returned From Contact Date.
    ''' </summary>
    Public ReadOnly Property Partner_DBSFormReturnedFromContactDate_Label As String
        Get
            Dim outString As String = ""
            If Not Me.UserGetLabelDsc("Partner_DBSFormReturnedFromContactDate", outString) Then
                outString = EnsembleViewModel.GetTextString("DBSFormReturnedFromContactDate", "DBSForm Returned From Contact Date")
            End If
            Return outString
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the returned date. It and the sent date are each decided from their own
    ''' value, so one can show while the other is hidden in ViewOnly mode.
    ''' </summary>
    Public ReadOnly Property Partner_DBSFormReturnedFromContactDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Partner_DBSFormReturnedFromContactDate")
                Case CheckVisibilityEnum.CheckVisibilityFalse
                    Return False
                Case CheckVisibilityEnum.CheckVisibilityTrue
                    Return True
                Case CheckVisibilityEnum.CheckVisibilityDefault
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ViewOnly
                            If Me.Partner_DBSFormReturnedFromContactDate Is Nothing Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Free-text notes with MaxLength 255 recorded on the attribute.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheckNotes", MaxLength:=255)> Public ReadOnly Property Partner_DBSCheckNotes As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DBSCheckNotes Value)"
            End If
            Return Me.Partner_TeacherLK?.DBSCheckNotes
        End Get
    End Property

    ''' <summary>
    ''' Default caption DBSCheck Notes.
    ''' </summary>
    Public ReadOnly Property Partner_DBSCheckNotes_Label As String
        Get
            Dim outString As String = ""
            If Not Me.UserGetLabelDsc("Partner_DBSCheckNotes", outString) Then
                outString = EnsembleViewModel.GetTextString("DBSCheckNotes", "DBSCheck Notes")
            End If
            Return outString
        End Get
    End Property

    ''' <summary>
    ''' Shared visibility structure. The ViewOnly test below compares with "" because the value is
    ''' text.
    ''' </summary>
    Public ReadOnly Property Partner_DBSCheckNotes_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Partner_DBSCheckNotes")
                Case CheckVisibilityEnum.CheckVisibilityFalse
                    Return False
                Case CheckVisibilityEnum.CheckVisibilityTrue
                    Return True
                Case CheckVisibilityEnum.CheckVisibilityDefault
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ViewOnly
                            ' Nothing and "" both hide the notes in ViewOnly mode. In design mode
                            ' the placeholder text is non-empty, so the field shows.
                            If Me.Partner_DBSCheckNotes = "" Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable date for BOPAExpires. It is only read and formatted here, with no comparison
    ''' against the current date.
    ''' </summary>
    <VSEditor("tblTeacher", "BOPAExpires")> Public ReadOnly Property Partner_BOPAExpires As Date?
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            Return Me.Partner_TeacherLK?.BOPAExpires
        End Get
    End Property

    ''' <summary>
    ''' Returns "" rather than Nothing when no expiry is stored and the hook declines.
    ''' </summary>
    Public ReadOnly Property Partner_BOPAExpires_Formatted As String
        Get
            Dim outString As String = ""
            If Not Me.UserGetFormattedValue("Partner_BOPAExpires", outString) Then
                If Me.Partner_BOPAExpires.HasValue Then
                    outString = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Partner_BOPAExpires)
                End If
            End If
            Return outString
        End Get
    End Property

    ''' <summary>
    ''' Default caption BOPAExpires, identical to the key.
    ''' </summary>
    Public ReadOnly Property Partner_BOPAExpires_Label As String
        Get
            Dim outString As String = ""
            If Not Me.UserGetLabelDsc("Partner_BOPAExpires", outString) Then
                outString = EnsembleViewModel.GetTextString("BOPAExpires", "BOPAExpires")
            End If
            Return outString
        End Get
    End Property

    ''' <summary>
    ''' Under the default rule, hidden in ViewOnly mode when no expiry date is recorded.
    ''' </summary>
    Public ReadOnly Property Partner_BOPAExpires_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Partner_BOPAExpires")
                Case CheckVisibilityEnum.CheckVisibilityFalse
                    Return False
                Case CheckVisibilityEnum.CheckVisibilityTrue
                    Return True
                Case CheckVisibilityEnum.CheckVisibilityDefault
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ViewOnly
                            If Me.Partner_BOPAExpires Is Nothing Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A nullable Guid rather than text. No display name is resolved for it in this class, and it
    ''' has no _Formatted companion.
    ''' </summary>
    <VSEditor("tblTeacher", "BOPALocalAuthority")> Public ReadOnly Property Partner_BOPALocalAuthority As Guid?
        Get
            ' Design mode returns a parsed, non-null Guid, so the property has a value without a
            ' loaded record.
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return Me.Partner_TeacherLK?.BOPALocalAuthority
        End Get
    End Property

    ''' <summary>
    ''' Default caption BOPALocal Authority.
    ''' </summary>
    Public ReadOnly Property Partner_BOPALocalAuthority_Label As String
        Get
            Dim outString As String = ""
            If Not Me.UserGetLabelDsc("Partner_BOPALocalAuthority", outString) Then
                outString = EnsembleViewModel.GetTextString("BOPALocalAuthority", "BOPALocal Authority")
            End If
            Return outString
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the authority reference, using the shared hook-then-mode structure.
    ''' </summary>
    Public ReadOnly Property Partner_BOPALocalAuthority_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Partner_BOPALocalAuthority")
                Case CheckVisibilityEnum.CheckVisibilityFalse
                    Return False
                Case CheckVisibilityEnum.CheckVisibilityTrue
                    Return True
                Case CheckVisibilityEnum.CheckVisibilityDefault
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ViewOnly
                            ' Is Nothing applies because the value is a Guid?. A null lookup or an
                            ' unset column hides the field in ViewOnly mode, while any non-null
                            ' Guid shows it.
                            If Me.Partner_BOPALocalAuthority Is Nothing Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' String field with MaxLength 20 recorded on the attribute, read from NINumber on the partner
    ''' lookup.
    ''' </summary>
    <VSEditor("tblTeacher", "NINumber", MaxLength:=20)> Public ReadOnly Property Partner_NINumber As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(NINumber Value)"
            End If
            Return Me.Partner_TeacherLK?.NINumber
        End Get
    End Property

    ''' <summary>
    ''' Default caption NINumber.
    ''' </summary>
    Public ReadOnly Property Partner_NINumber_Label As String
        Get
            Dim outString As String = ""
            If Not Me.UserGetLabelDsc("Partner_NINumber", outString) Then
                outString = EnsembleViewModel.GetTextString("NINumber", "NINumber")
            End If
            Return outString
        End Get
    End Property

    ''' <summary>
    ''' Visibility for NINumber, using the shared hook-then-mode rule.
    ''' </summary>
    Public ReadOnly Property Partner_NINumber_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Partner_NINumber")
                Case CheckVisibilityEnum.CheckVisibilityFalse
                    Return False
                Case CheckVisibilityEnum.CheckVisibilityTrue
                    Return True
                Case CheckVisibilityEnum.CheckVisibilityDefault
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ViewOnly
                            ' Blank or missing values hide the field in ViewOnly mode. The content
                            ' itself is not checked for any format here.
                            If Me.Partner_NINumber = "" Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid read from JobRole. Like Partner_BOPALocalAuthority, it has no formatted text.
    ''' </summary>
    <VSEditor("tblTeacher", "JobRole")> Public ReadOnly Property Partner_JobRole As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return Me.Partner_TeacherLK?.JobRole
        End Get
    End Property

    ''' <summary>
    ''' Default caption Job Role.
    ''' </summary>
    Public ReadOnly Property Partner_JobRole_Label As String
        Get
            Dim outString As String = ""
            If Not Me.UserGetLabelDsc("Partner_JobRole", outString) Then
                outString = EnsembleViewModel.GetTextString("JobRole", "Job Role")
            End If
            Return outString
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the job role reference.
    ''' </summary>
    Public ReadOnly Property Partner_JobRole_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Partner_JobRole")
                Case CheckVisibilityEnum.CheckVisibilityFalse
                    Return False
                Case CheckVisibilityEnum.CheckVisibilityTrue
                    Return True
                Case CheckVisibilityEnum.CheckVisibilityDefault
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ViewOnly
                            ' A null Guid hides the field in ViewOnly mode under the default rule.
                            If Me.Partner_JobRole Is Nothing Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute records tblContact as the table. The getter still reads from
    ''' Partner_TeacherLK, as every value getter in this class does.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)> Public ReadOnly Property Partner_Title As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Title Value)"
            End If
            ' Nothing when no partner lookup is loaded.
            Return Me.Partner_TeacherLK?.Title
        End Get
    End Property

    ''' <summary>
    ''' Default caption Title.
    ''' </summary>
    Public ReadOnly Property Partner_Title_Label As String
        Get
            Dim outString As String = ""
            If Not Me.UserGetLabelDsc("Partner_Title", outString) Then
                outString = EnsembleViewModel.GetTextString("Title", "Title")
            End If
            Return outString
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the title. It is hidden in ViewOnly mode when the title is Nothing or empty.
    ''' </summary>
    Public ReadOnly Property Partner_Title_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Partner_Title")
                Case CheckVisibilityEnum.CheckVisibilityFalse
                    Return False
                Case CheckVisibilityEnum.CheckVisibilityTrue
                    Return True
                Case CheckVisibilityEnum.CheckVisibilityDefault
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ViewOnly
                            If Me.Partner_Title = "" Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' First name from the partner lookup, with MaxLength 30 on the attribute.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)> Public ReadOnly Property Partner_FirstName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(FirstName Value)"
            End If
            Return Me.Partner_TeacherLK?.FirstName
        End Get
    End Property

    ''' <summary>
    ''' Default caption First Name.
    ''' </summary>
    Public ReadOnly Property Partner_FirstName_Label As String
        Get
            Dim outString As String = ""
            If Not Me.UserGetLabelDsc("Partner_FirstName", outString) Then
                outString = EnsembleViewModel.GetTextString("FirstName", "First Name")
            End If
            Return outString
        End Get
    End Property

    ''' <summary>
    ''' Under the default rule, shown outside ViewOnly mode even when the name is empty.
    ''' </summary>
    Public ReadOnly Property Partner_FirstName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Partner_FirstName")
                Case CheckVisibilityEnum.CheckVisibilityFalse
                    Return False
                Case CheckVisibilityEnum.CheckVisibilityTrue
                    Return True
                Case CheckVisibilityEnum.CheckVisibilityDefault
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ViewOnly
                            If Me.Partner_FirstName = "" Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Email from the partner lookup, with MaxLength 100 on the attribute.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)> Public ReadOnly Property Partner_Email As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Email Value)"
            End If
            Return Me.Partner_TeacherLK?.Email
        End Get
    End Property

    ''' <summary>
    ''' Default caption Email.
    ''' </summary>
    Public ReadOnly Property Partner_Email_Label As String
        Get
            Dim outString As String = ""
            If Not Me.UserGetLabelDsc("Partner_Email", outString) Then
                outString = EnsembleViewModel.GetTextString("Email", "Email")
            End If
            Return outString
        End Get
    End Property

    ''' <summary>
    ''' Email visibility. A hook returning CheckVisibilityTrue shows the field even when the address
    ''' is blank in ViewOnly mode.
    ''' </summary>
    Public ReadOnly Property Partner_Email_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Partner_Email")
                Case CheckVisibilityEnum.CheckVisibilityFalse
                    Return False
                Case CheckVisibilityEnum.CheckVisibilityTrue
                    Return True
                Case CheckVisibilityEnum.CheckVisibilityDefault
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ViewOnly
                            If Me.Partner_Email = "" Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' WorkEmail is a separate column from Email, with its own label and visibility keys, so either
    ''' can be hidden without affecting the other.
    ''' </summary>
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)> Public ReadOnly Property Partner_WorkEmail As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(WorkEmail Value)"
            End If
            Return Me.Partner_TeacherLK?.WorkEmail
        End Get
    End Property

    ''' <summary>
    ''' Default caption Work Email.
    ''' </summary>
    Public ReadOnly Property Partner_WorkEmail_Label As String
        Get
            Dim outString As String = ""
            If Not Me.UserGetLabelDsc("Partner_WorkEmail", outString) Then
                outString = EnsembleViewModel.GetTextString("WorkEmail", "Work Email")
            End If
            Return outString
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the work address, keyed Partner_WorkEmail.
    ''' </summary>
    Public ReadOnly Property Partner_WorkEmail_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Partner_WorkEmail")
                Case CheckVisibilityEnum.CheckVisibilityFalse
                    Return False
                Case CheckVisibilityEnum.CheckVisibilityTrue
                    Return True
                Case CheckVisibilityEnum.CheckVisibilityDefault
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ViewOnly
                            If Me.Partner_WorkEmail = "" Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Mobile number string with MaxLength 20 on the attribute.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)> Public ReadOnly Property Partner_Mobile1 As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Mobile1 Value)"
            End If
            Return Me.Partner_TeacherLK?.Mobile1
        End Get
    End Property

    ''' <summary>
    ''' Default caption Mobile 1.
    ''' </summary>
    Public ReadOnly Property Partner_Mobile1_Label As String
        Get
            Dim outString As String = ""
            If Not Me.UserGetLabelDsc("Partner_Mobile1", outString) Then
                outString = EnsembleViewModel.GetTextString("Mobile1", "Mobile 1")
            End If
            Return outString
        End Get
    End Property

    ''' <summary>
    ''' Mobile visibility. A blank value hides it in ViewOnly mode.
    ''' </summary>
    Public ReadOnly Property Partner_Mobile1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Partner_Mobile1")
                Case CheckVisibilityEnum.CheckVisibilityFalse
                    Return False
                Case CheckVisibilityEnum.CheckVisibilityTrue
                    Return True
                Case CheckVisibilityEnum.CheckVisibilityDefault
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ViewOnly
                            If Me.Partner_Mobile1 = "" Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' First address line, with MaxLength 50 on the attribute. The address lines, town and county
    ''' each have their own hook keys.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)> Public ReadOnly Property Partner_AddressLine1 As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(AddressLine1 Value)"
            End If
            Return Me.Partner_TeacherLK?.AddressLine1
        End Get
    End Property

    Public ReadOnly Property Partner_AddressLine1_Label As String
        Get
            Dim outString As String = ""
            If Not Me.UserGetLabelDsc("Partner_AddressLine1", outString) Then
                outString = EnsembleViewModel.GetTextString("AddressLine1", "Address Line 1")
            End If
            Return outString
        End Get
    End Property

    Public ReadOnly Property Partner_AddressLine1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Partner_AddressLine1")
                Case CheckVisibilityEnum.CheckVisibilityFalse
                    Return False
                Case CheckVisibilityEnum.CheckVisibilityTrue
                    Return True
                Case CheckVisibilityEnum.CheckVisibilityDefault
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ViewOnly
                            If Me.Partner_AddressLine1 = "" Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Second address line, with MaxLength 50 on the attribute.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)> Public ReadOnly Property Partner_AddressLine2 As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(AddressLine2 Value)"
            End If
            Return Me.Partner_TeacherLK?.AddressLine2
        End Get
    End Property

    Public ReadOnly Property Partner_AddressLine2_Label As String
        Get
            Dim outString As String = ""
            If Not Me.UserGetLabelDsc("Partner_AddressLine2", outString) Then
                outString = EnsembleViewModel.GetTextString("AddressLine2", "Address Line 2")
            End If
            Return outString
        End Get
    End Property

    Public ReadOnly Property Partner_AddressLine2_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Partner_AddressLine2")
                Case CheckVisibilityEnum.CheckVisibilityFalse
                    Return False
                Case CheckVisibilityEnum.CheckVisibilityTrue
                    Return True
                Case CheckVisibilityEnum.CheckVisibilityDefault
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ViewOnly
                            If Me.Partner_AddressLine2 = "" Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Town string with MaxLength 50, read from the partner lookup.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)> Public ReadOnly Property Partner_Town As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Town Value)"
            End If
            Return Me.Partner_TeacherLK?.Town
        End Get
    End Property

    ''' <summary>
    ''' Default caption Town.
    ''' </summary>
    Public ReadOnly Property Partner_Town_Label As String
        Get
            Dim outString As String = ""
            If Not Me.UserGetLabelDsc("Partner_Town", outString) Then
                outString = EnsembleViewModel.GetTextString("Town", "Town")
            End If
            Return outString
        End Get
    End Property

    ''' <summary>
    ''' Town visibility. A blank town is hidden only in ViewOnly mode.
    ''' </summary>
    Public ReadOnly Property Partner_Town_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Partner_Town")
                Case CheckVisibilityEnum.CheckVisibilityFalse
                    Return False
                Case CheckVisibilityEnum.CheckVisibilityTrue
                    Return True
                Case CheckVisibilityEnum.CheckVisibilityDefault
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ViewOnly
                            If Me.Partner_Town = "" Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' County string with MaxLength 50 on the attribute, read from the partner lookup.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)> Public ReadOnly Property Partner_County As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(County Value)"
            End If
            Return Me.Partner_TeacherLK?.County
        End Get
    End Property

    ''' <summary>
    ''' Default caption County.
    ''' </summary>
    Public ReadOnly Property Partner_County_Label As String
        Get
            Dim outString As String = ""
            If Not Me.UserGetLabelDsc("Partner_County", outString) Then
                outString = EnsembleViewModel.GetTextString("County", "County")
            End If
            Return outString
        End Get
    End Property


    ''' <summary>
    ''' This visibility rule tests no field value. With the hook at its default, the result is True
    ''' in every view mode, so only an explicit CheckVisibilityFalse or an unmatched enum value
    ''' hides it.
    ''' </summary>
    Public ReadOnly Property Partner_VisionAdministrator_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Partner_VisionAdministrator")
                Case CheckVisibilityEnum.CheckVisibilityFalse
                    Return False
                Case CheckVisibilityEnum.CheckVisibilityTrue
                    Return True
                Case CheckVisibilityEnum.CheckVisibilityDefault
                    ' Both branches return True, so ViewMode has no effect on the outcome here.
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ViewOnly
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

End Class
