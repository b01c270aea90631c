' Exposes read-only, display-ready fields of AuditionApplicantViewModel taken from related lookup
' records: an invoice export date, an interest source, a leave reason with its apply-to flags, an
' additional information form, and the pupil's number and last name. Each field follows one
' pattern of up to four properties: a raw value, an optional formatted string, a label and a
' visibility flag. The raw value is read through a nullable lookup, and design mode returns a
' fixed sample instead. The label, format and visibility properties first ask user-code hooks
' keyed by the field's prefix string, and fall back to built-in defaults only when a hook
' declines. In edit mode several Visible properties read their own value property, so an empty
' value hides its field.
Imports Tortenix.Xperios.Core

Partial Public Class AuditionApplicantViewModel

    ''' <summary>
    ''' Nullable date from the linked invoice record. The Formatted and Visible properties below
    ''' treat Nothing as no date, and that is what this getter returns whenever the lookup or its
    ''' ExportedDate is missing.
    ''' </summary>
    <VSEditor("tblDLInvoice", "ExportedDate")>
    Public ReadOnly Property InvoiceTransID_ExportedDate() As Date?
        Get
            ' Design mode returns 1 January 2000 without touching the lookup. Through the
            ' Formatted property this sample shows as 01-Jan-00 under an English culture.
            If Bootstrapper.IsDesignMode Then
                Return #1/1/2000#
            End If
            ' The ?. operator stops at a missing InvoiceTransID_DLInvoiceLK and yields Nothing
            ' instead of throwing.
            Return InvoiceTransID_DLInvoiceLK?.ExportedDate
        End Get
    End Property

    ''' <summary>
    ''' Builds the display text. A user hook may supply it; otherwise the date is written as day,
    ''' abbreviated month and two-digit year, and a missing date gives an empty string.
    ''' </summary>
    ReadOnly Property InvoiceTransID_ExportedDate_Formatted() As String
        Get
            Dim returnString As String = ""
            ' returnString is handed to the hook. When the hook returns True, whatever it left
            ' there is returned unchanged, so the default format below runs only when the hook
            ' returns False.
            If UserGetFormattedValue("InvoiceTransID_ExportedDate", returnString) Then
                Return returnString
            End If
            If InvoiceTransID_ExportedDate.HasValue Then
                ' Example: 1 January 2000 becomes 01-Jan-00. ToString uses the current culture, so
                ' the month abbreviation follows that culture.
                Return InvoiceTransID_ExportedDate.Value.ToString("dd-MMM-yy")
            End If
            ' Reached only when the hook declined and there is no date, so this is the empty
            ' string the variable started with.
            Return returnString
        End Get
    End Property

    ''' <summary>
    ''' A per-field user override keyed InvoiceTransID_ExportedDate wins. Otherwise the text comes
    ''' from the language lookup for key ExportedDate, with Exported Date as the built-in default.
    ''' </summary>
    ReadOnly Property InvoiceTransID_ExportedDate_Label() As String
        Get
            Dim _labelDsc As String = ""
            If UserGetLabelDsc("InvoiceTransID_ExportedDate", _labelDsc) Then
                Return _labelDsc
            End If
            ' The language key is the bare column name rather than the prefixed field name, so any
            ' other label using key ExportedDate shares this translation.
            Return XperiosLanguage.GetLanguageString("ExportedDate", "Exported Date")
        End Get
    End Property

    ''' <summary>
    ''' An explicit Hide or Show from the user-code hook is final. With Notspecified, the field is
    ''' hidden only in edit mode when there is no date. Any other enum value hides it.
    ''' </summary>
    ReadOnly Property InvoiceTransID_ExportedDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_ExportedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Edit-mode example: a missing lookup, or a lookup whose ExportedDate is
                    ' empty, gives Nothing and hides the field. In every other ViewMode the field
                    ' shows even when empty.
                    If ViewMode = PrimaryKeyMode.Edit Then
                        If InvoiceTransID_ExportedDate Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    ' Any hook result other than the three handled values falls through to hidden,
                    ' here and in every Visible property of this class.
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Description text from the interest source lookup. It is Nothing when
    ''' InterestSource_InterestSourceLK is missing, and a bracketed placeholder in design mode.
    ''' </summary>
    <VSEditor("tblInterestSource", "InterestSourceDsc", MaxLength:=100)>
    Public ReadOnly Property InterestSource_InterestSourceDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(InterestSourceDsc Value)"
            Else
                Return InterestSource_InterestSourceLK?.InterestSourceDsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same label pattern as above, with override key InterestSource_InterestSourceDsc and language
    ''' key InterestSourceDsc.
    ''' </summary>
    ReadOnly Property InterestSource_InterestSourceDsc_Label() As String
        Get
            Dim _labelDsc As String = ""
            If UserGetLabelDsc("InterestSource_InterestSourceDsc", _labelDsc) Then
                Return _labelDsc
            End If
            Return XperiosLanguage.GetLanguageString("InterestSourceDsc", "Interest Source")
        End Get
    End Property

    ''' <summary>
    ''' Hides the description in edit mode when it is empty, unless the hook says Show. Outside edit
    ''' mode it shows unless the hook says Hide.
    ''' </summary>
    ReadOnly Property InterestSource_InterestSourceDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InterestSource_InterestSourceDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = PrimaryKeyMode.Edit Then
                        ' VB string equality treats Nothing as equal to "", so a missing lookup
                        ' and a blank description both hide the field in edit mode.
                        If InterestSource_InterestSourceDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The language key Archive is shared with LeaveReason_Archive_Label and
    ''' AdditionalInformationForm_Archive_Label, so one translation changes all three labels. The
    ''' user override keys stay distinct per field.
    ''' </summary>
    ReadOnly Property InterestSource_Archive_Label() As String
        Get
            Dim _labelDsc As String = ""
            If UserGetLabelDsc("InterestSource_Archive", _labelDsc) Then
                Return _labelDsc
            End If
            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property

    ''' <summary>
    ''' Only an explicit Hide, or an unrecognised hook result, hides this field. Its content is
    ''' never inspected.
    ''' </summary>
    ReadOnly Property InterestSource_Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InterestSource_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = PrimaryKeyMode.Edit Then
                    Else
                    End If
                    ' With Notspecified the result is True whatever ViewMode holds, because both
                    ' mode branches lead to this same return.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Leave reason description, read the same way as the interest source description: Nothing for
    ''' a missing lookup and a placeholder in design mode.
    ''' </summary>
    <VSEditor("tblLeaveReason", "LeaveReasonDsc", MaxLength:=30)>
    Public ReadOnly Property LeaveReason_LeaveReasonDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LeaveReasonDsc Value)"
            Else
                Return LeaveReason_LeaveReasonLK?.LeaveReasonDsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' Override key LeaveReason_LeaveReasonDsc, language key LeaveReasonDsc, default text Leave
    ''' Reason.
    ''' </summary>
    ReadOnly Property LeaveReason_LeaveReasonDsc_Label() As String
        Get
            Dim _labelDsc As String = ""
            If UserGetLabelDsc("LeaveReason_LeaveReasonDsc", _labelDsc) Then
                Return _labelDsc
            End If
            Return XperiosLanguage.GetLanguageString("LeaveReasonDsc", "Leave Reason")
        End Get
    End Property

    ReadOnly Property LeaveReason_LeaveReasonDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveReason_LeaveReasonDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = PrimaryKeyMode.Edit Then
                        ' A missing LeaveReason_LeaveReasonLK yields Nothing, which compares equal
                        ' to "" here, so that case hides the field in edit mode just as a blank
                        ' description does.
                        If LeaveReason_LeaveReasonDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' If(x?.ApplyToTuition, False) turns a missing lookup into False, so callers always get a
    ''' plain Boolean and never Nothing.
    ''' </summary>
    <VSEditor("tblLeaveReason", "ApplyToTuition")>
    Public ReadOnly Property LeaveReason_ApplyToTuition() As Boolean
        Get
            ' Design mode returns False for every apply-to flag, so in the designer they all
            ' appear unset.
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return If(LeaveReason_LeaveReasonLK?.ApplyToTuition, False)
            End If
        End Get
    End Property

    ReadOnly Property LeaveReason_ApplyToTuition_Label() As String
        Get
            Dim _labelDsc As String = ""
            If UserGetLabelDsc("LeaveReason_ApplyToTuition", _labelDsc) Then
                Return _labelDsc
            End If
            Return XperiosLanguage.GetLanguageString("ApplyToTuition", "Apply To Tuition")
        End Get
    End Property

    ''' <summary>
    ''' Unlike the description, this flag is not hidden when its value is False. With Notspecified
    ''' it is always shown, so an unset flag still appears.
    ''' </summary>
    ReadOnly Property LeaveReason_ApplyToTuition_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveReason_ApplyToTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = PrimaryKeyMode.Edit Then
                    Else
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same null-to-False conversion as LeaveReason_ApplyToTuition, reading the
    ''' ApplyToGroupMemberships column of the same lookup.
    ''' </summary>
    <VSEditor("tblLeaveReason", "ApplyToGroupMemberships")>
    Public ReadOnly Property LeaveReason_ApplyToGroupMemberships() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return If(LeaveReason_LeaveReasonLK?.ApplyToGroupMemberships, False)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Override key LeaveReason_ApplyToGroupMemberships, language key ApplyToGroupMemberships.
    ''' </summary>
    ReadOnly Property LeaveReason_ApplyToGroupMemberships_Label() As String
        Get
            Dim _labelDsc As String = ""
            If UserGetLabelDsc("LeaveReason_ApplyToGroupMemberships", _labelDsc) Then
                Return _labelDsc
            End If
            Return XperiosLanguage.GetLanguageString("ApplyToGroupMemberships", "Apply To Group Memberships")
        End Get
    End Property

    ReadOnly Property LeaveReason_ApplyToGroupMemberships_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveReason_ApplyToGroupMemberships")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = PrimaryKeyMode.Edit Then
                    Else
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads the same LeaveReason_LeaveReasonLK instance as the other apply-to flags, so they all
    ''' reflect whichever leave reason that lookup currently holds.
    ''' </summary>
    <VSEditor("tblLeaveReason", "ApplyToHires")>
    Public ReadOnly Property LeaveReason_ApplyToHires() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return If(LeaveReason_LeaveReasonLK?.ApplyToHires, False)
            End If
        End Get
    End Property

    ReadOnly Property LeaveReason_ApplyToHires_Label() As String
        Get
            Dim _labelDsc As String = ""
            If UserGetLabelDsc("LeaveReason_ApplyToHires", _labelDsc) Then
                Return _labelDsc
            End If
            Return XperiosLanguage.GetLanguageString("ApplyToHires", "Apply To Hires")
        End Get
    End Property

    ''' <summary>
    ''' Shown unless the hook says Hide or returns an unrecognised value, whatever the flag or
    ''' ViewMode.
    ''' </summary>
    ReadOnly Property LeaveReason_ApplyToHires_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveReason_ApplyToHires")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = PrimaryKeyMode.Edit Then
                    Else
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' False both for a missing lookup and for a leave reason whose ApplyToEvents is False. Callers
    ''' cannot tell these two cases apart from this value.
    ''' </summary>
    <VSEditor("tblLeaveReason", "ApplyToEvents")>
    Public ReadOnly Property LeaveReason_ApplyToEvents() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return If(LeaveReason_LeaveReasonLK?.ApplyToEvents, False)
            End If
        End Get
    End Property

    ReadOnly Property LeaveReason_ApplyToEvents_Label() As String
        Get
            Dim _labelDsc As String = ""
            If UserGetLabelDsc("LeaveReason_ApplyToEvents", _labelDsc) Then
                Return _labelDsc
            End If
            Return XperiosLanguage.GetLanguageString("ApplyToEvents", "Apply To Events")
        End Get
    End Property

    ReadOnly Property LeaveReason_ApplyToEvents_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveReason_ApplyToEvents")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = PrimaryKeyMode.Edit Then
                    Else
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same pattern for the ApplyToAuditions column. A missing lookup reads as False.
    ''' </summary>
    <VSEditor("tblLeaveReason", "ApplyToAuditions")>
    Public ReadOnly Property LeaveReason_ApplyToAuditions() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return If(LeaveReason_LeaveReasonLK?.ApplyToAuditions, False)
            End If
        End Get
    End Property

    ReadOnly Property LeaveReason_ApplyToAuditions_Label() As String
        Get
            Dim _labelDsc As String = ""
            If UserGetLabelDsc("LeaveReason_ApplyToAuditions", _labelDsc) Then
                Return _labelDsc
            End If
            Return XperiosLanguage.GetLanguageString("ApplyToAuditions", "Apply To Auditions")
        End Get
    End Property

    ''' <summary>
    ''' The hook key LeaveReason_ApplyToAuditions must match the property prefix used by the label,
    ''' so one user rule name covers both the label and the visibility.
    ''' </summary>
    ReadOnly Property LeaveReason_ApplyToAuditions_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveReason_ApplyToAuditions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = PrimaryKeyMode.Edit Then
                    Else
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' ApplyToExams flag from the leave reason lookup. A missing lookup reads as False.
    ''' </summary>
    <VSEditor("tblLeaveReason", "ApplyToExams")>
    Public ReadOnly Property LeaveReason_ApplyToExams() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return If(LeaveReason_LeaveReasonLK?.ApplyToExams, False)
            End If
        End Get
    End Property

    ReadOnly Property LeaveReason_ApplyToExams_Label() As String
        Get
            Dim _labelDsc As String = ""
            If UserGetLabelDsc("LeaveReason_ApplyToExams", _labelDsc) Then
                Return _labelDsc
            End If
            Return XperiosLanguage.GetLanguageString("ApplyToExams", "Apply To Exams")
        End Get
    End Property

    ReadOnly Property LeaveReason_ApplyToExams_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveReason_ApplyToExams")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = PrimaryKeyMode.Edit Then
                    Else
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' ApplyToStudies flag from the leave reason lookup. A missing lookup reads as False.
    ''' </summary>
    <VSEditor("tblLeaveReason", "ApplyToStudies")>
    Public ReadOnly Property LeaveReason_ApplyToStudies() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return If(LeaveReason_LeaveReasonLK?.ApplyToStudies, False)
            End If
        End Get
    End Property

    ReadOnly Property LeaveReason_ApplyToStudies_Label() As String
        Get
            Dim _labelDsc As String = ""
            If UserGetLabelDsc("LeaveReason_ApplyToStudies", _labelDsc) Then
                Return _labelDsc
            End If
            Return XperiosLanguage.GetLanguageString("ApplyToStudies", "Apply To Studies")
        End Get
    End Property

    ReadOnly Property LeaveReason_ApplyToStudies_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveReason_ApplyToStudies")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = PrimaryKeyMode.Edit Then
                    Else
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Override key LeaveReason_Archive. The text falls back to the shared Archive language entry.
    ''' </summary>
    ReadOnly Property LeaveReason_Archive_Label() As String
        Get
            Dim _labelDsc As String = ""
            If UserGetLabelDsc("LeaveReason_Archive", _labelDsc) Then
                Return _labelDsc
            End If
            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property

    ReadOnly Property LeaveReason_Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveReason_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = PrimaryKeyMode.Edit Then
                    Else
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Description of the linked additional information form record. It is Nothing when
    ''' AdditionalInformationForm_TortenixFormLK is missing.
    ''' </summary>
    <VSEditor("tblTortenixForm", "TortenixFormDsc", MaxLength:=100)>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(TortenixFormDsc Value)"
            Else
                Return AdditionalInformationForm_TortenixFormLK?.TortenixFormDsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' Override key AdditionalInformationForm_TortenixFormDsc, language key TortenixFormDsc,
    ''' default text Tortenix Form.
    ''' </summary>
    ReadOnly Property AdditionalInformationForm_TortenixFormDsc_Label() As String
        Get
            Dim _labelDsc As String = ""
            If UserGetLabelDsc("AdditionalInformationForm_TortenixFormDsc", _labelDsc) Then
                Return _labelDsc
            End If
            Return XperiosLanguage.GetLanguageString("TortenixFormDsc", "Tortenix Form")
        End Get
    End Property

    ReadOnly Property AdditionalInformationForm_TortenixFormDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = PrimaryKeyMode.Edit Then
                        ' Nothing and "" compare equal here, so a missing form lookup hides the
                        ' description in edit mode.
                        If AdditionalInformationForm_TortenixFormDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Integer type code of the form. A missing lookup gives 0, which maps to no text in the
    ''' Formatted property and hides the field in edit mode. Design mode returns 1.
    ''' </summary>
    <VSEditor("tblTortenixForm", "TortenixFormType")>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType() As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return If(AdditionalInformationForm_TortenixFormLK?.TortenixFormType, 0)
            End If
        End Get
    End Property

    ''' <summary>
    ''' A user hook may supply the text first. Otherwise the code is turned into a fixed name.
    ''' </summary>
    ReadOnly Property AdditionalInformationForm_TortenixFormType_Formatted() As String
        Get
            Dim returnString As String = ""
            If UserGetFormattedValue("AdditionalInformationForm_TortenixFormType", returnString) Then
                Return returnString
            End If
            ' Maps codes 1 to 8 to fixed English names. Unlike the labels, these names are not
            ' passed through XperiosLanguage. Example: the design-mode value 1 gives Audition
            ' Application, and 0 or any code outside 1 to 8 gives "".
            Select Case AdditionalInformationForm_TortenixFormType
                Case 1
                    Return "Audition Application"
                Case 2
                    Return "Event Application"
                Case 3
                    Return "Exam Application"
                Case 4
                    Return "Group Application"
                Case 5
                    Return "Tuition Application"
                Case 6
                    Return "Hire Application"
                Case 7
                    Return "Record Card"
                Case 8
                    Return "Note Of Interest"
                Case Else
                    Return ""
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Override key AdditionalInformationForm_TortenixFormType, language key TortenixFormType.
    ''' </summary>
    ReadOnly Property AdditionalInformationForm_TortenixFormType_Label() As String
        Get
            Dim _labelDsc As String = ""
            If UserGetLabelDsc("AdditionalInformationForm_TortenixFormType", _labelDsc) Then
                Return _labelDsc
            End If
            Return XperiosLanguage.GetLanguageString("TortenixFormType", "Tortenix Form Type")
        End Get
    End Property

    ReadOnly Property AdditionalInformationForm_TortenixFormType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = PrimaryKeyMode.Edit Then
                        ' 0 is the value a missing lookup produces. So in edit mode a form with no
                        ' type hides the field, while any non-zero code shows it, including codes
                        ' the Formatted mapping leaves blank.
                        If AdditionalInformationForm_TortenixFormType = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' One flag per type name in the Formatted mapping. Each hook key is the field prefix plus that
    ''' type name. With no explicit rule every flag returns True, and none of them looks at the
    ''' current type code or ViewMode.
    ''' </summary>
    ReadOnly Property AdditionalInformationForm_TortenixFormType_AuditionApplication_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_AuditionApplication")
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
    ''' Same shape as the audition flag, keyed by EventApplication.
    ''' </summary>
    ReadOnly Property AdditionalInformationForm_TortenixFormType_EventApplication_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_EventApplication")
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
    ''' Same shape, keyed by ExamApplication. Returns True unless the hook says Hide or returns an
    ''' unrecognised value.
    ''' </summary>
    ReadOnly Property AdditionalInformationForm_TortenixFormType_ExamApplication_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_ExamApplication")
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
    ''' Same shape, keyed by GroupApplication.
    ''' </summary>
    ReadOnly Property AdditionalInformationForm_TortenixFormType_GroupApplication_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_GroupApplication")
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
    ''' Same shape, keyed by TuitionApplication.
    ''' </summary>
    ReadOnly Property AdditionalInformationForm_TortenixFormType_TuitionApplication_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_TuitionApplication")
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
    ''' Same shape, keyed by HireApplication.
    ''' </summary>
    ReadOnly Property AdditionalInformationForm_TortenixFormType_HireApplication_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_HireApplication")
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
    ''' Same shape, keyed by RecordCard, which matches code 7 in the Formatted mapping.
    ''' </summary>
    ReadOnly Property AdditionalInformationForm_TortenixFormType_RecordCard_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_RecordCard")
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
    ''' Last of the eight per-type flags, keyed by NoteOfInterest, which matches code 8. A new type
    ''' code added to the mapping gets no flag of its own unless a property like this one is added.
    ''' </summary>
    ReadOnly Property AdditionalInformationForm_TortenixFormType_NoteOfInterest_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_NoteOfInterest")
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
    ''' Boolean from the form lookup. A missing lookup and a stored False both read as False.
    ''' </summary>
    <VSEditor("tblTortenixForm", "AllowTeacherToView")>
    Public ReadOnly Property AdditionalInformationForm_AllowTeacherToView() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return If(AdditionalInformationForm_TortenixFormLK?.AllowTeacherToView, False)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Override key AdditionalInformationForm_AllowTeacherToView, language key AllowTeacherToView.
    ''' </summary>
    ReadOnly Property AdditionalInformationForm_AllowTeacherToView_Label() As String
        Get
            Dim _labelDsc As String = ""
            If UserGetLabelDsc("AdditionalInformationForm_AllowTeacherToView", _labelDsc) Then
                Return _labelDsc
            End If
            Return XperiosLanguage.GetLanguageString("AllowTeacherToView", "Allow Teacher To View")
        End Get
    End Property

    ''' <summary>
    ''' Always shown under Notspecified, so a False value is still displayed rather than hidden.
    ''' </summary>
    ReadOnly Property AdditionalInformationForm_AllowTeacherToView_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_AllowTeacherToView")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = PrimaryKeyMode.Edit Then
                    Else
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Override key AdditionalInformationForm_Archive. The text falls back to the shared Archive
    ''' language entry.
    ''' </summary>
    ReadOnly Property AdditionalInformationForm_Archive_Label() As String
        Get
            Dim _labelDsc As String = ""
            If UserGetLabelDsc("AdditionalInformationForm_Archive", _labelDsc) Then
                Return _labelDsc
            End If
            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property

    ReadOnly Property AdditionalInformationForm_Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = PrimaryKeyMode.Edit Then
                    Else
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Pupil number from PupilID_PupilLK. A missing lookup gives 0, and design mode gives 1.
    ''' </summary>
    <VSEditor("tblPupil", "PupilNo")>
    Public ReadOnly Property PupilID_PupilNo() As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return If(PupilID_PupilLK?.PupilNo, 0)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Override key PupilID_PupilNo, language key PupilNo.
    ''' </summary>
    ReadOnly Property PupilID_PupilNo_Label() As String
        Get
            Dim _labelDsc As String = ""
            If UserGetLabelDsc("PupilID_PupilNo", _labelDsc) Then
                Return _labelDsc
            End If
            Return XperiosLanguage.GetLanguageString("PupilNo", "Pupil No")
        End Get
    End Property

    ReadOnly Property PupilID_PupilNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_PupilNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = PrimaryKeyMode.Edit Then
                        ' 0 doubles as the no-pupil value, so in edit mode both a missing pupil
                        ' lookup and a stored PupilNo of 0 hide the field.
                        If PupilID_PupilNo = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Read through the same PupilID_PupilLK lookup as PupilID_PupilNo, although its attribute
    ''' names table tblContact. It is Nothing when no pupil is loaded.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property PupilID_LastName() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            Else
                Return PupilID_PupilLK?.LastName
            End If
        End Get
    End Property

    ''' <summary>
    ''' Override key PupilID_LastName, language key LastName, default text Last Name.
    ''' </summary>
    ReadOnly Property PupilID_LastName_Label() As String
        Get
            Dim _labelDsc As String = ""
            If UserGetLabelDsc("PupilID_LastName", _labelDsc) Then
                Return _labelDsc
            End If
            Return XperiosLanguage.GetLanguageString("LastName", "Last Name")
        End Get
    End Property

End Class
