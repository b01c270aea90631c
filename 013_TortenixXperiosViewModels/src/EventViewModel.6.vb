' Supplies the event view model with filtered lookup lists and with read-only display fields drawn
' from the linked academic year and activity cancel reason records. Each lookup comes as a pair: a
' raw list, and an Available variant that passes that list through FilterLookup under a string key
' and yields Nothing when the raw list is unset. Each display field comes as a group of members: a
' value getter that reads through the linked lookup object and returns a fixed placeholder in
' design mode, a Label, sometimes a Formatted text, and a Visible flag. Labels, formatted text and
' visibility all ask the user hooks first and use built-in defaults only when those hooks decline.
Imports Tortenix.Xperios.Core

Partial Public Class EventViewModel
    Implements IPupilActivityParentViewModel
    Implements IActivityServiceViewModel

#Region "LK Lists"

    ''' <summary>
    ''' Filtered view of ActivityLevelLK, recomputed through FilterLookup with the key
    ''' "ActivityLevel" on every read; nothing is cached here, so a binding sees a changed source
    ''' only when it reads the property again.
    ''' </summary>
    Public ReadOnly Property AvailableActivityLevelLK As List(Of LKActivityLevelViewModel)
        Get
            ' A Nothing source returns Nothing rather than being handed to FilterLookup, so
            ' consumers must cope with a null list as well as an empty one.
            If ActivityLevelLK Is Nothing Then
                Return Nothing
            Else
                Return FilterLookup(Of LKActivityLevelViewModel)("ActivityLevel", ActivityLevelLK)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Raw section list; the setter only stores the reference and raises no notification itself, so
    ''' AvailableActivitySectionLK reflects a new list only when it is next read.
    ''' </summary>
    Public Property ActivitySectionLK As List(Of LKActivitySectionViewModel)
        Get
            Return _ActivitySectionLK
        End Get
        Set(value As List(Of LKActivitySectionViewModel))
            _ActivitySectionLK = value
        End Set
    End Property
    ''' <summary>
    ''' The key passed to FilterLookup is the property name without the Available prefix and LK
    ''' suffix, the convention every filtered list in this region follows; a renamed lookup must
    ''' keep its key in step.
    ''' </summary>
    Public ReadOnly Property AvailableActivitySectionLK As List(Of LKActivitySectionViewModel)
        Get
            If ActivitySectionLK Is Nothing Then
                Return Nothing
            Else
                ' FilterLookup receives the same list instance held in _ActivitySectionLK, typed
                ' by the generic argument so the result matches the declared list type.
                Return FilterLookup(Of LKActivitySectionViewModel)("ActivitySection", ActivitySectionLK)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Raw centre list; assigning Nothing makes AvailableCentreLK return Nothing, while an empty
    ''' list still goes through the filter.
    ''' </summary>
    Public Property CentreLK As List(Of LKCentreViewModel)
        Get
            Return _CentreLK
        End Get
        Set(value As List(Of LKCentreViewModel))
            _CentreLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableCentreLK As List(Of LKCentreViewModel)
        Get
            If CentreLK Is Nothing Then
                Return Nothing
            Else
                ' Filtered with the key "Centre"; an empty but non-null source is still passed to
                ' FilterLookup.
                Return FilterLookup(Of LKCentreViewModel)("Centre", CentreLK)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Raw ledger code list that backs AvailableLedgerCodeLK.
    ''' </summary>
    Public Property LedgerCodeLK As List(Of LKLedgerCodeViewModel)
        Get
            Return _LedgerCodeLK
        End Get
        Set(value As List(Of LKLedgerCodeViewModel))
            _LedgerCodeLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableLedgerCodeLK As List(Of LKLedgerCodeViewModel)
        Get
            If LedgerCodeLK Is Nothing Then
                Return Nothing
            Else
                ' Keyed "LedgerCode"; the same null guard as the other filtered lists keeps
                ' FilterLookup from ever seeing Nothing.
                Return FilterLookup(Of LKLedgerCodeViewModel)("LedgerCode", LedgerCodeLK)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Raw form list; stored by reference, so later changes to the list's contents show up in the
    ''' filtered view the next time it is read.
    ''' </summary>
    Public Property TortenixFormLK As List(Of LKTortenixFormViewModel)
        Get
            Return _TortenixFormLK
        End Get
        Set(value As List(Of LKTortenixFormViewModel))
            _TortenixFormLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableTortenixFormLK As List(Of LKTortenixFormViewModel)
        Get
            If TortenixFormLK Is Nothing Then
                Return Nothing
            Else
                ' Keyed "TortenixForm", the property name stripped of its prefix and suffix.
                Return FilterLookup(Of LKTortenixFormViewModel)("TortenixForm", TortenixFormLK)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Raw report discipline list that backs AvailableReportDisciplineLK.
    ''' </summary>
    Public Property ReportDisciplineLK As List(Of LKReportDisciplineViewModel)
        Get
            Return _ReportDisciplineLK
        End Get
        Set(value As List(Of LKReportDisciplineViewModel))
            _ReportDisciplineLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableReportDisciplineLK As List(Of LKReportDisciplineViewModel)
        Get
            If ReportDisciplineLK Is Nothing Then
                Return Nothing
            Else
                ' Keyed "ReportDiscipline".
                Return FilterLookup(Of LKReportDisciplineViewModel)("ReportDiscipline", ReportDisciplineLK)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Raw service type list; the setter does no validation, and duplicates or Nothing are stored
    ''' as given.
    ''' </summary>
    Public Property ServiceTypeLK As List(Of LKServiceTypeViewModel)
        Get
            Return _ServiceTypeLK
        End Get
        Set(value As List(Of LKServiceTypeViewModel))
            _ServiceTypeLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableServiceTypeLK As List(Of LKServiceTypeViewModel)
        Get
            If ServiceTypeLK Is Nothing Then
                Return Nothing
            Else
                ' Keyed "ServiceType".
                Return FilterLookup(Of LKServiceTypeViewModel)("ServiceType", ServiceTypeLK)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Raw teacher list that backs AvailableTeacherLK.
    ''' </summary>
    Public Property TeacherLK As List(Of LKTeacherViewModel)
        Get
            Return _TeacherLK
        End Get
        Set(value As List(Of LKTeacherViewModel))
            _TeacherLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableTeacherLK As List(Of LKTeacherViewModel)
        Get
            If TeacherLK Is Nothing Then
                Return Nothing
            Else
                ' Keyed "Teacher".
                Return FilterLookup(Of LKTeacherViewModel)("Teacher", TeacherLK)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Raw user list that backs AvailableUserLK.
    ''' </summary>
    Public Property UserLK As List(Of LKUserViewModel)
        Get
            Return _UserLK
        End Get
        Set(value As List(Of LKUserViewModel))
            _UserLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableUserLK As List(Of LKUserViewModel)
        Get
            If UserLK Is Nothing Then
                Return Nothing
            Else
                ' Keyed "User".
                Return FilterLookup(Of LKUserViewModel)("User", UserLK)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Raw VAT code list that backs AvailableVATCodeLK.
    ''' </summary>
    Public Property VATCodeLK As List(Of LKVATCodeViewModel)
        Get
            Return _VATCodeLK
        End Get
        Set(value As List(Of LKVATCodeViewModel))
            _VATCodeLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableVATCodeLK As List(Of LKVATCodeViewModel)
        Get
            If VATCodeLK Is Nothing Then
                Return Nothing
            Else
                ' Keyed "VATCode".
                Return FilterLookup(Of LKVATCodeViewModel)("VATCode", VATCodeLK)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Raw venue room list that backs AvailableVenueRoomLK.
    ''' </summary>
    Public Property VenueRoomLK As List(Of LKVenueRoomViewModel)
        Get
            Return _VenueRoomLK
        End Get
        Set(value As List(Of LKVenueRoomViewModel))
            _VenueRoomLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableVenueRoomLK As List(Of LKVenueRoomViewModel)
        Get
            If VenueRoomLK Is Nothing Then
                Return Nothing
            Else
                ' Keyed "VenueRoom".
                Return FilterLookup(Of LKVenueRoomViewModel)("VenueRoom", VenueRoomLK)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Raw discount code list that backs AvailableDiscountCodeLK.
    ''' </summary>
    Public Property DiscountCodeLK As List(Of LKDiscountCodeViewModel)
        Get
            Return _DiscountCodeLK
        End Get
        Set(value As List(Of LKDiscountCodeViewModel))
            _DiscountCodeLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableDiscountCodeLK As List(Of LKDiscountCodeViewModel)
        Get
            If DiscountCodeLK Is Nothing Then
                Return Nothing
            Else
                ' Keyed "DiscountCode".
                Return FilterLookup(Of LKDiscountCodeViewModel)("DiscountCode", DiscountCodeLK)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Raw leave reason list that backs AvailableLeaveReasonLK.
    ''' </summary>
    Public Property LeaveReasonLK As List(Of LKLeaveReasonViewModel)
        Get
            Return _LeaveReasonLK
        End Get
        Set(value As List(Of LKLeaveReasonViewModel))
            _LeaveReasonLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableLeaveReasonLK As List(Of LKLeaveReasonViewModel)
        Get
            If LeaveReasonLK Is Nothing Then
                Return Nothing
            Else
                ' Keyed "LeaveReason".
                Return FilterLookup(Of LKLeaveReasonViewModel)("LeaveReason", LeaveReasonLK)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Raw ethnic group list that backs AvailableEthnicGroupLK.
    ''' </summary>
    Public Property EthnicGroupLK As List(Of LKEthnicGroupViewModel)
        Get
            Return _EthnicGroupLK
        End Get
        Set(value As List(Of LKEthnicGroupViewModel))
            _EthnicGroupLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableEthnicGroupLK As List(Of LKEthnicGroupViewModel)
        Get
            If EthnicGroupLK Is Nothing Then
                Return Nothing
            Else
                ' Keyed "EthnicGroup".
                Return FilterLookup(Of LKEthnicGroupViewModel)("EthnicGroup", EthnicGroupLK)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Raw subject list that backs AvailableSubjectLK.
    ''' </summary>
    Public Property SubjectLK As List(Of LKSubjectViewModel)
        Get
            Return _SubjectLK
        End Get
        Set(value As List(Of LKSubjectViewModel))
            _SubjectLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableSubjectLK As List(Of LKSubjectViewModel)
        Get
            If SubjectLK Is Nothing Then
                Return Nothing
            Else
                ' Keyed "Subject".
                Return FilterLookup(Of LKSubjectViewModel)("Subject", SubjectLK)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Raw bursary list, the last lookup pair in this region, following the same store-then-filter
    ''' pattern.
    ''' </summary>
    Public Property BursaryLK As List(Of LKBursaryViewModel)
        Get
            Return _BursaryLK
        End Get
        Set(value As List(Of LKBursaryViewModel))
            _BursaryLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableBursaryLK As List(Of LKBursaryViewModel)
        Get
            If BursaryLK Is Nothing Then
                Return Nothing
            Else
                ' Keyed "Bursary".
                Return FilterLookup(Of LKBursaryViewModel)("Bursary", BursaryLK)
            End If
        End Get
    End Property
#End Region

#Region "Properties"

    ''' <summary>
    ''' The attribute ties this read-only value to the AcademicYearDsc column of tblAcademicYear
    ''' with a 50-character limit, as metadata for whatever reads VSEditor.
    ''' </summary>
    <VSEditor("tblAcademicYear", "AcademicYearDsc", MaxLength:=50)>
    Public ReadOnly Property AcademicYear_AcademicYearDsc As String
        Get
            ' In design mode a visible placeholder text is returned, so layouts can be previewed
            ' without a loaded academic year.
            If Bootstrapper.IsDesignMode = True Then Return "(AcademicYearDsc Value)"
            ' The null-conditional read yields Nothing when no academic year lookup is linked, so
            ' this string can be Nothing as well as empty.
            Return AcademicYear_AcademicYearLK?.AcademicYearDsc
        End Get
    End Property
    Public ReadOnly Property AcademicYear_AcademicYearDsc_Label As String
        Get
            Dim ret As String = ""
            ' The user override is asked with the full prefixed property name, while the language
            ' lookup uses the bare column key; when UserGetLabelDsc returns True, whatever it left
            ' in ret is used as the label.
            If UserGetLabelDsc("AcademicYear_AcademicYearDsc", ret) = False Then
                ' The language string for AcademicYearDsc is used, with the English text passed as
                ' the default argument.
                ret = XperiosLanguage.GetLanguageString("AcademicYearDsc", "Academic Year")
            End If
            Return ret
        End Get
    End Property
    Public ReadOnly Property AcademicYear_AcademicYearDsc_Visible As Boolean
        Get
            ' Three-way rule: an explicit Hide or Show from the user code wins; Notspecified
            ' defers to ViewMode; any other answer hides the field.
            Select Case UserCodeCheckVisibility("AcademicYear_AcademicYearDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Auto
                            ' VB string equality treats Nothing as equal to "", so in Auto mode
                            ' the field hides both when no year is linked and when its description
                            ' is empty; any non-empty text shows it.
                            If AcademicYear_AcademicYearDsc = "" Then Return False Else Return True
                        Case Else
                            ' In every mode other than Auto, the field shows regardless of its
                            ' value.
                            Return True
                    End Select
                Case Else
                    ' Any visibility answer outside the three listed values hides the field rather
                    ' than showing it.
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblAcademicYear", "AcademicYearNo")>
    Public ReadOnly Property AcademicYear_AcademicYearNo As Integer
        Get
            ' Design mode returns 1, a non-zero value, so the Auto rule below keeps the field
            ' visible in the designer.
            If Bootstrapper.IsDesignMode = True Then Return 1
            Return AcademicYear_AcademicYearLK?.AcademicYearNo
        End Get
    End Property
    Public ReadOnly Property AcademicYear_AcademicYearNo_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("AcademicYear_AcademicYearNo", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("AcademicYearNo", "Academic Year No")
            End If
            Return ret
        End Get
    End Property
    Public ReadOnly Property AcademicYear_AcademicYearNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_AcademicYearNo")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Auto
                            ' Auto mode treats 0 as absent: a year number of 0 hides the field,
                            ' and any other value, negative included, shows it.
                            If AcademicYear_AcademicYearNo = 0 Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblAcademicYear", "DefaultFirstSession")>
    Public ReadOnly Property AcademicYear_DefaultFirstSession As Date
        Get
            ' Design mode returns a fixed placeholder date parsed from text, so the Auto rule
            ' below sees a real date and shows the field.
            If Bootstrapper.IsDesignMode = True Then Return CType("01-Jan-2000", Date)
            Return AcademicYear_AcademicYearLK?.DefaultFirstSession
        End Get
    End Property
    Public ReadOnly Property AcademicYear_DefaultFirstSession_Formatted As String
        Get
            Dim ret As String = ""
            ' UserGetFormattedValue may supply the text itself; only when it returns False is the
            ' built-in pattern used.
            If UserGetFormattedValue("AcademicYear_DefaultFirstSession", ret) = False Then
                ' Formats under CurrentUICulture, not CurrentCulture, so month abbreviations
                ' follow the display language: day 5 prints as 05, the month as its short name and
                ' a four-digit year as its last two digits. A default Date is formatted like any
                ' other value rather than blanked.
                ret = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_DefaultFirstSession)
            End If
            Return ret
        End Get
    End Property
    Public ReadOnly Property AcademicYear_DefaultFirstSession_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("AcademicYear_DefaultFirstSession", ret) = False Then
                ' Language key DefaultFirstSession, with English fallback text.
                ret = XperiosLanguage.GetLanguageString("DefaultFirstSession", "Default First Session")
            End If
            Return ret
        End Get
    End Property
    Public ReadOnly Property AcademicYear_DefaultFirstSession_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_DefaultFirstSession")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Auto
                            ' Comparing a Date with Nothing compares it against the default Date
                            ' value, so only that default hides the field in Auto mode; any other
                            ' date shows it.
                            If AcademicYear_DefaultFirstSession = Nothing Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblAcademicYear", "DefaultSessions")>
    Public ReadOnly Property AcademicYear_DefaultSessions As Byte
        Get
            ' Declared as Byte, so valid values run from 0 to 255; design mode shows 1.
            If Bootstrapper.IsDesignMode = True Then Return 1
            Return AcademicYear_AcademicYearLK?.DefaultSessions
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultSessions_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("AcademicYear_DefaultSessions", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("DefaultSessions", "Default Sessions")
            End If
            Return ret
        End Get
    End Property
    Public ReadOnly Property AcademicYear_DefaultSessions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_DefaultSessions")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Auto
                            ' Both ViewMode branches return True, so this field shows whenever the
                            ' user code does not hide it, even when the session count is 0.
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblAcademicYear", "OpenSchedule")>
    Public ReadOnly Property AcademicYear_OpenSchedule As Boolean
        Get
            ' Design mode returns False, which is still shown because Auto does not test this
            ' value.
            If Bootstrapper.IsDesignMode = True Then Return False
            Return AcademicYear_AcademicYearLK?.OpenSchedule
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenSchedule_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("AcademicYear_OpenSchedule", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("OpenSchedule", "Open Schedule")
            End If
            Return ret
        End Get
    End Property
    Public ReadOnly Property AcademicYear_OpenSchedule_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_OpenSchedule")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Auto
                            ' A False flag still shows in Auto mode; only Hide or an unlisted
                            ' visibility answer hides it.
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblAcademicYear", "OpenProgression")>
    Public ReadOnly Property AcademicYear_OpenProgression As Boolean
        Get
            ' Design mode returns False for this flag as well.
            If Bootstrapper.IsDesignMode = True Then Return False
            Return AcademicYear_AcademicYearLK?.OpenProgression
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenProgression_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("AcademicYear_OpenProgression", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("OpenProgression", "Open Progression")
            End If
            Return ret
        End Get
    End Property
    Public ReadOnly Property AcademicYear_OpenProgression_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_OpenProgression")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Auto
                            ' As with OpenSchedule, the value is never tested, so False is
                            ' displayed rather than hidden.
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
    ''' Nullable date: unlike DefaultFirstSession, absence is shown by the lack of a value rather
    ''' than by the default Date.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenOrganisationInvoicing")>
    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing As Date?
        Get
            ' The design-mode placeholder is a concrete date, so HasValue is True and the field
            ' appears in the designer.
            If Bootstrapper.IsDesignMode = True Then Return CType("01-Jan-2000", Date)
            Return AcademicYear_AcademicYearLK?.OpenOrganisationInvoicing
        End Get
    End Property
    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Formatted As String
        Get
            Dim ret As String = ""
            If UserGetFormattedValue("AcademicYear_OpenOrganisationInvoicing", ret) = False Then
                ' This guard leaves ret as an empty string when there is no date, so an unset
                ' invoicing date shows as blank text.
                If AcademicYear_OpenOrganisationInvoicing.HasValue = True Then
                    ret = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenOrganisationInvoicing)
                End If
            End If
            Return ret
        End Get
    End Property
    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("AcademicYear_OpenOrganisationInvoicing", ret) = False Then
                ' Language key OpenOrganisationInvoicing, with English fallback text.
                ret = XperiosLanguage.GetLanguageString("OpenOrganisationInvoicing", "Open Organisation Invoicing")
            End If
            Return ret
        End Get
    End Property
    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_OpenOrganisationInvoicing")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Auto
                            ' Auto mode hides only when HasValue is False; any stored date,
                            ' however early, shows the field.
                            If AcademicYear_OpenOrganisationInvoicing.HasValue = False Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblAcademicYear", "OpenIndividualInvoicing")>
    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing As Date?
        Get
            ' Same nullable pattern as organisation invoicing, read from OpenIndividualInvoicing
            ' on the linked year.
            If Bootstrapper.IsDesignMode = True Then Return CType("01-Jan-2000", Date)
            Return AcademicYear_AcademicYearLK?.OpenIndividualInvoicing
        End Get
    End Property
    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing_Formatted As String
        Get
            Dim ret As String = ""
            If UserGetFormattedValue("AcademicYear_OpenIndividualInvoicing", ret) = False Then
                ' Without a value the formatted text stays empty instead of formatting a null
                ' argument.
                If AcademicYear_OpenIndividualInvoicing.HasValue = True Then
                    ret = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenIndividualInvoicing)
                End If
            End If
            Return ret
        End Get
    End Property
    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("AcademicYear_OpenIndividualInvoicing", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("OpenIndividualInvoicing", "Open Individual Invoicing")
            End If
            Return ret
        End Get
    End Property
    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_OpenIndividualInvoicing")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Auto
                            ' Hidden in Auto mode only when the nullable date is unset.
                            If AcademicYear_OpenIndividualInvoicing.HasValue = False Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblAcademicYear", "OpenOrganisationApplicationInvoicing")>
    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing As Date?
        Get
            ' Same nullable pattern, read from OpenOrganisationApplicationInvoicing on the linked
            ' year.
            If Bootstrapper.IsDesignMode = True Then Return CType("01-Jan-2000", Date)
            Return AcademicYear_AcademicYearLK?.OpenOrganisationApplicationInvoicing
        End Get
    End Property
    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing_Formatted As String
        Get
            Dim ret As String = ""
            If UserGetFormattedValue("AcademicYear_OpenOrganisationApplicationInvoicing", ret) = False Then
                ' Only a present value is formatted; otherwise the empty default is returned.
                If AcademicYear_OpenOrganisationApplicationInvoicing.HasValue = True Then
                    ret = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenOrganisationApplicationInvoicing)
                End If
            End If
            Return ret
        End Get
    End Property
    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("AcademicYear_OpenOrganisationApplicationInvoicing", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("OpenOrganisationApplicationInvoicing", "Open Organisation Application Invoicing")
            End If
            Return ret
        End Get
    End Property
    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_OpenOrganisationApplicationInvoicing")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Auto
                            ' Hidden in Auto mode only when the nullable date is unset.
                            If AcademicYear_OpenOrganisationApplicationInvoicing.HasValue = False Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblAcademicYear", "OpenIndividualApplicationInvoicing")>
    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing As Date?
        Get
            ' Same nullable pattern, read from OpenIndividualApplicationInvoicing on the linked
            ' year.
            If Bootstrapper.IsDesignMode = True Then Return CType("01-Jan-2000", Date)
            Return AcademicYear_AcademicYearLK?.OpenIndividualApplicationInvoicing
        End Get
    End Property
    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing_Formatted As String
        Get
            Dim ret As String = ""
            If UserGetFormattedValue("AcademicYear_OpenIndividualApplicationInvoicing", ret) = False Then
                ' Only a present value is formatted; otherwise the empty default is returned.
                If AcademicYear_OpenIndividualApplicationInvoicing.HasValue = True Then
                    ret = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenIndividualApplicationInvoicing)
                End If
            End If
            Return ret
        End Get
    End Property
    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("AcademicYear_OpenIndividualApplicationInvoicing", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("OpenIndividualApplicationInvoicing", "Open Individual Application Invoicing")
            End If
            Return ret
        End Get
    End Property
    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_OpenIndividualApplicationInvoicing")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Auto
                            ' Hidden in Auto mode only when the nullable date is unset.
                            If AcademicYear_OpenIndividualApplicationInvoicing.HasValue = False Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Label for the Archive field; the language key and the fallback text are both "Archive".
    ''' </summary>
    Public ReadOnly Property AcademicYear_Archive_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("AcademicYear_Archive", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return ret
        End Get
    End Property
    Public ReadOnly Property AcademicYear_Archive_Visible As Boolean
        Get
            ' Follows the same rule as the boolean flags: visible unless the user code answers
            ' Hide or an unlisted value, since neither ViewMode branch inspects a value.
            Select Case UserCodeCheckVisibility("AcademicYear_Archive")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Auto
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
    ''' Description read through ActivityCancelReason_ActivityCancelReasonLK, tied to
    ''' tblActivityCancelReason with a 50-character limit.
    ''' </summary>
    <VSEditor("tblActivityCancelReason", "ActivityCancelReasonDsc", MaxLength:=50)>
    Public ReadOnly Property ActivityCancelReason_ActivityCancelReasonDsc As String
        Get
            ' A placeholder text in design mode, as with the academic year description.
            If Bootstrapper.IsDesignMode = True Then Return "(ActivityCancelReasonDsc Value)"
            ' Nothing when no cancel reason is linked, so callers comparing it should rely on VB
            ' treating Nothing as equal to "".
            Return ActivityCancelReason_ActivityCancelReasonLK?.ActivityCancelReasonDsc
        End Get
    End Property
    Public ReadOnly Property ActivityCancelReason_ActivityCancelReasonDsc_Label As String
        Get
            Dim ret As String = ""
            ' As with the other labels, the override is asked by the full prefixed name, while the
            ' language key is the bare column name ActivityCancelReasonDsc.
            If UserGetLabelDsc("ActivityCancelReason_ActivityCancelReasonDsc", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("ActivityCancelReasonDsc", "Activity Cancel Reason")
            End If
            Return ret
        End Get
    End Property

#End Region

End Class
