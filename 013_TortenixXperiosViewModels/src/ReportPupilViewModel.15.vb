' Exposes the study member record held in StudyMember_StudyMemberLK to a report view as read-only,
' display-ready fields. Each field comes as a group of properties: a value property, a label, a
' formatted text for dates, and for most fields a visibility flag. A value property reads one
' column through a null-conditional access and returns a fixed placeholder in design mode. Label,
' format and visibility first ask the hooks UserGetLabelDsc, UserGetFormattedValue and
' UserCodeCheckVisibility, and apply built-in rules only when a hook does not decide. No member
' keeps state, so every result is recomputed from the record, ViewMode and the hooks on each read,
' in any order.
Imports Tortenix.Xperios.Core

Partial Public Class ReportPupilViewModel

    ''' <summary>
    ''' Label text comes from one of two sources. A description supplied by UserGetLabelDsc wins.
    ''' Otherwise the text comes from XperiosLanguage for key LeaveRequestInfo, with the English
    ''' text passed alongside the key.
    ''' </summary>
    Public ReadOnly Property StudyMember_LeaveRequestInfo_Label() As String
        Get
            Dim lsLabelDsc, lsLabelValue As String

            ' Starts empty so the hook receives a defined value. It is returned only when
            ' UserGetLabelDsc reports True, so anything left in it on False is ignored.
            lsLabelDsc = ""
            ' On False the code goes to the language lookup. Every _Label property below repeats
            ' this pattern with its own field name, key and English text.
            If Not UserGetLabelDsc("StudyMember_LeaveRequestInfo", lsLabelDsc) Then
                lsLabelValue = XperiosLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")
                Return lsLabelValue
            Else
                Return lsLabelDsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' Visibility is settled in two stages. An explicit Hide or Show from UserCodeCheckVisibility
    ''' decides outright. Only Notspecified hands the decision to the view mode and the field's
    ''' current value.
    ''' </summary>
    Public ReadOnly Property StudyMember_LeaveRequestInfo_Visible() As Boolean
        Get
            Dim leCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum

            ' The hook's answer is matched against three enum members. Any other member falls to
            ' the outer Case Else.
            Select Case UserCodeCheckVisibility("StudyMember_LeaveRequestInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' Only the edit mode looks at the value. Every other mode ends in Case Else
                    ' and shows the field.
                    Select Case ViewMode
                        Case enuViewMode.TortenixCoreModule_Edit

                            ' VB's = "" comparison treats Nothing as equal to an empty string.
                            ' Example: with Notspecified, the edit view mode and no record loaded,
                            ' StudyMember_LeaveRequestInfo is Nothing, the test is True and the
                            ' field is hidden.
                            If StudyMember_LeaveRequestInfo = "" Then
                                Return False
                            Else
                                Return True
                            End If

                        ' Outside edit mode the field is shown whether or not it holds text.
                        Case Else
                            Return True

                    End Select

                ' An enum value other than Hide, Show or Notspecified hides the field rather than
                ' showing it.
                Case Else
                    Return False

            End Select
        End Get
    End Property


    ''' <summary>
    ''' Nullable leave reason identifier read from the loaded record. The attribute names table
    ''' tblStudyMember and column LeaveReason.
    ''' </summary>
    <VSEditor("tblStudyMember", "LeaveReason")>
    Public ReadOnly Property StudyMember_LeaveReason() As Guid?
        Get
            ' Checked before the record is touched, so a designer surface gets a fixed placeholder
            ' Guid and never evaluates StudyMember_StudyMemberLK.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' The ?. access yields Nothing when StudyMember_StudyMemberLK is Nothing, so the
            ' result has HasValue False rather than throwing.
            Return StudyMember_StudyMemberLK?.LeaveReason
        End Get
    End Property

    ''' <summary>
    ''' Same override-then-language pattern as the other labels, using key LeaveReason.
    ''' </summary>
    Public ReadOnly Property StudyMember_LeaveReason_Label() As String
        Get
            Dim lsLabelDsc, lsLabelValue As String

            lsLabelDsc = ""
            If Not UserGetLabelDsc("StudyMember_LeaveReason", lsLabelDsc) Then
                lsLabelValue = XperiosLanguage.GetLanguageString("LeaveReason", "Leave Reason")
                Return lsLabelValue
            Else
                Return lsLabelDsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' Uses the same two-stage rule as StudyMember_LeaveRequestInfo_Visible. Because the value is a
    ''' Guid?, emptiness is tested with HasValue instead of a string comparison.
    ''' </summary>
    Public ReadOnly Property StudyMember_LeaveReason_Visible() As Boolean
        Get
            Dim leCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum

            Select Case UserCodeCheckVisibility("StudyMember_LeaveReason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case enuViewMode.TortenixCoreModule_Edit

                            ' Example: Notspecified in the edit view mode with no record loaded.
                            ' StudyMember_LeaveReason is Nothing and HasValue is False, so the
                            ' field is hidden. With a loaded reason it is shown.
                            If StudyMember_LeaveReason.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False

            End Select
        End Get
    End Property


    ''' <summary>
    ''' Free-text detail for the leave reason. The attribute records column LeaveReasonInfo of
    ''' tblStudyMember and a 255-character maximum. Design mode returns a readable placeholder text
    ''' instead of record data.
    ''' </summary>
    <VSEditor("tblStudyMember", "LeaveReasonInfo", MaxLength:=255)>
    Public ReadOnly Property StudyMember_LeaveReasonInfo() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LeaveReasonInfo Value)"
            End If

            ' Returns Nothing, not an empty string, when no record is loaded. The visibility check
            ' below treats Nothing and "" alike.
            Return StudyMember_StudyMemberLK?.LeaveReasonInfo
        End Get
    End Property

    ''' <summary>
    ''' Label for the leave reason detail, using key LeaveReasonInfo when no override is supplied.
    ''' </summary>
    Public ReadOnly Property StudyMember_LeaveReasonInfo_Label() As String
        Get
            Dim lsLabelDsc, lsLabelValue As String

            lsLabelDsc = ""
            If Not UserGetLabelDsc("StudyMember_LeaveReasonInfo", lsLabelDsc) Then
                lsLabelValue = XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
                Return lsLabelValue
            Else
                Return lsLabelDsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the free-text reason. The edit mode hides it when the text is Nothing or
    ''' empty, and every other mode shows it.
    ''' </summary>
    Public ReadOnly Property StudyMember_LeaveReasonInfo_Visible() As Boolean
        Get
            Dim leCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum

            Select Case UserCodeCheckVisibility("StudyMember_LeaveReasonInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case enuViewMode.TortenixCoreModule_Edit

                            ' The field is hidden in the edit mode when it is empty.
                            If StudyMember_LeaveReasonInfo = "" Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False

            End Select
        End Get
    End Property


    ''' <summary>
    ''' Finish date as Date?. In design mode a string literal is returned, and VB converts it
    ''' implicitly to the Date return type.
    ''' </summary>
    <VSEditor("tblStudyMember", "FinishDate")>
    Public ReadOnly Property StudyMember_FinishDate() As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            End If

            ' Nothing when no record is loaded, which the formatted and visibility properties
            ' below rely on through HasValue.
            Return StudyMember_StudyMemberLK?.FinishDate
        End Get
    End Property

    ''' <summary>
    ''' Display text for the finish date. A string supplied by UserGetFormattedValue wins. Otherwise
    ''' the date is formatted as dd-MMM-yy: a two-digit day, the culture's abbreviated month name
    ''' and a two-digit year.
    ''' </summary>
    Public ReadOnly Property StudyMember_FinishDate_Formatted() As String
        Get
            Dim lsFormattedValue As String

            ' Stays empty when the hook declines and the date has no value, so a missing date
            ' renders as an empty string instead of failing in String.Format.
            lsFormattedValue = ""

            ' True from the hook means lsFormattedValue already holds the text to show, and no
            ' built-in formatting is applied.
            If Not UserGetFormattedValue("StudyMember_FinishDate", lsFormattedValue) Then
                If Me.StudyMember_FinishDate.HasValue = True Then
                    ' The month abbreviation follows CurrentUICulture, not CurrentCulture, so the
                    ' same date can read differently under different interface languages. HasValue
                    ' was checked first, so the boxed nullable formats as its underlying date.
                    lsFormattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.StudyMember_FinishDate)
                End If
            End If

            Return lsFormattedValue

        End Get
    End Property

    ''' <summary>
    ''' Label for the finish date, from an override or the language string for key FinishDate.
    ''' </summary>
    Public ReadOnly Property StudyMember_FinishDate_Label() As String
        Get
            Dim lsLabelDsc, lsLabelValue As String

            lsLabelDsc = ""
            If Not UserGetLabelDsc("StudyMember_FinishDate", lsLabelDsc) Then
                lsLabelValue = XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
                Return lsLabelValue
            Else
                Return lsLabelDsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' Two-stage visibility for the finish date. Hide or Show decides. Under Notspecified, the edit
    ''' mode hides the field when the date is missing.
    ''' </summary>
    Public ReadOnly Property StudyMember_FinishDate_Visible() As Boolean
        Get
            Dim leCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum

            Select Case UserCodeCheckVisibility("StudyMember_FinishDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case enuViewMode.TortenixCoreModule_Edit

                            ' Example: in the edit view mode with FinishDate absent from the
                            ' record, HasValue is False and the field is hidden. Any set date
                            ' shows it.
                            If StudyMember_FinishDate.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False

            End Select
        End Get
    End Property


    ''' <summary>
    ''' Nullable identifier from column InvoiceTransID of tblStudyMember. Design mode returns a
    ''' fixed placeholder Guid. At run time it is Nothing when no record is loaded.
    ''' </summary>
    <VSEditor("tblStudyMember", "InvoiceTransID")>
    Public ReadOnly Property StudyMember_InvoiceTransID() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' The ?. access keeps a missing record from throwing; the caller sees no value.
            Return StudyMember_StudyMemberLK?.InvoiceTransID
        End Get
    End Property

    ''' <summary>
    ''' With no override, the key InvoiceTransID falls back to the spaced text Invoice Trans ID.
    ''' </summary>
    Public ReadOnly Property StudyMember_InvoiceTransID_Label() As String
        Get
            Dim lsLabelDsc, lsLabelValue As String

            lsLabelDsc = ""
            If Not UserGetLabelDsc("StudyMember_InvoiceTransID", lsLabelDsc) Then
                lsLabelValue = XperiosLanguage.GetLanguageString("InvoiceTransID", "Invoice Trans ID")
                Return lsLabelValue
            Else
                Return lsLabelDsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the invoice transaction identifier, following the nullable rule used for
    ''' StudyMember_LeaveReason_Visible.
    ''' </summary>
    Public ReadOnly Property StudyMember_InvoiceTransID_Visible() As Boolean
        Get
            Dim leCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum

            Select Case UserCodeCheckVisibility("StudyMember_InvoiceTransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case enuViewMode.TortenixCoreModule_Edit

                            ' HasValue False in the edit mode hides the field.
                            If StudyMember_InvoiceTransID.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False

            End Select
        End Get
    End Property


    ''' <summary>
    ''' Offer date as Date?. It follows the same design-mode and null-conditional pattern as
    ''' StudyMember_FinishDate.
    ''' </summary>
    <VSEditor("tblStudyMember", "OfferDate")>
    Public ReadOnly Property StudyMember_OfferDate() As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            End If

            ' Nothing when StudyMember_StudyMemberLK is Nothing.
            Return StudyMember_StudyMemberLK?.OfferDate
        End Get
    End Property

    ''' <summary>
    ''' Formatted offer date. The hook overrides it. Otherwise it uses the dd-MMM-yy format under
    ''' CurrentUICulture, and the result is empty when there is no date.
    ''' </summary>
    Public ReadOnly Property StudyMember_OfferDate_Formatted() As String
        Get
            Dim lsFormattedValue As String

            lsFormattedValue = ""

            ' A True answer from UserGetFormattedValue skips the built-in format entirely, even
            ' when the date has a value.
            If Not UserGetFormattedValue("StudyMember_OfferDate", lsFormattedValue) Then
                If Me.StudyMember_OfferDate.HasValue = True Then
                    ' Reached only with a value present, so String.Format never sees an empty
                    ' nullable here.
                    lsFormattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.StudyMember_OfferDate)
                End If
            End If

            Return lsFormattedValue

        End Get
    End Property

    ''' <summary>
    ''' Label for the offer date, keyed OfferDate.
    ''' </summary>
    Public ReadOnly Property StudyMember_OfferDate_Label() As String
        Get
            Dim lsLabelDsc, lsLabelValue As String

            lsLabelDsc = ""
            If Not UserGetLabelDsc("StudyMember_OfferDate", lsLabelDsc) Then
                lsLabelValue = XperiosLanguage.GetLanguageString("OfferDate", "Offer Date")
                Return lsLabelValue
            Else
                Return lsLabelDsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the offer date. Under Notspecified the edit mode shows it only when a date is
    ''' stored, and other modes always show it.
    ''' </summary>
    Public ReadOnly Property StudyMember_OfferDate_Visible() As Boolean
        Get
            Dim leCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum

            Select Case UserCodeCheckVisibility("StudyMember_OfferDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case enuViewMode.TortenixCoreModule_Edit

                            ' A missing offer date hides the field in the edit mode.
                            If StudyMember_OfferDate.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False

            End Select
        End Get
    End Property


    ''' <summary>
    ''' Invite date as Date?, read from column InviteDate of tblStudyMember.
    ''' </summary>
    <VSEditor("tblStudyMember", "InviteDate")>
    Public ReadOnly Property StudyMember_InviteDate() As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            End If

            ' Yields Nothing rather than an exception when no record is loaded.
            Return StudyMember_StudyMemberLK?.InviteDate
        End Get
    End Property

    ''' <summary>
    ''' Formatted invite date. It has the same override, culture and empty-on-missing behaviour as
    ''' the other _Formatted properties in this class.
    ''' </summary>
    Public ReadOnly Property StudyMember_InviteDate_Formatted() As String
        Get
            Dim lsFormattedValue As String

            lsFormattedValue = ""

            ' The hook is consulted before the value is even read, so an override also applies
            ' when the date is missing.
            If Not UserGetFormattedValue("StudyMember_InviteDate", lsFormattedValue) Then
                If Me.StudyMember_InviteDate.HasValue = True Then
                    ' The abbreviated month name comes from CurrentUICulture.
                    lsFormattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.StudyMember_InviteDate)
                End If
            End If

            Return lsFormattedValue

        End Get
    End Property

    ''' <summary>
    ''' Label for the invite date, keyed InviteDate.
    ''' </summary>
    Public ReadOnly Property StudyMember_InviteDate_Label() As String
        Get
            Dim lsLabelDsc, lsLabelValue As String

            lsLabelDsc = ""
            If Not UserGetLabelDsc("StudyMember_InviteDate", lsLabelDsc) Then
                lsLabelValue = XperiosLanguage.GetLanguageString("InviteDate", "Invite Date")
                Return lsLabelValue
            Else
                Return lsLabelDsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the invite date, with the same Hide, Show and Notspecified handling as the
    ''' other date fields.
    ''' </summary>
    Public ReadOnly Property StudyMember_InviteDate_Visible() As Boolean
        Get
            Dim leCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum

            Select Case UserCodeCheckVisibility("StudyMember_InviteDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case enuViewMode.TortenixCoreModule_Edit

                            ' Hidden in the edit mode only when no invite date is stored.
                            If StudyMember_InviteDate.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False

            End Select
        End Get
    End Property


    ''' <summary>
    ''' Accept date as Date?. Design mode returns a converted string literal; otherwise the value
    ''' comes from the loaded record, or Nothing.
    ''' </summary>
    <VSEditor("tblStudyMember", "AcceptDate")>
    Public ReadOnly Property StudyMember_AcceptDate() As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            End If

            ' The null-conditional access keeps a missing record from throwing.
            Return StudyMember_StudyMemberLK?.AcceptDate
        End Get
    End Property

    ''' <summary>
    ''' Formatted accept date. An empty string means that neither the hook nor a stored date
    ''' supplied text.
    ''' </summary>
    Public ReadOnly Property StudyMember_AcceptDate_Formatted() As String
        Get
            Dim lsFormattedValue As String

            lsFormattedValue = ""

            ' A hook answer of True leaves lsFormattedValue exactly as the hook set it.
            If Not UserGetFormattedValue("StudyMember_AcceptDate", lsFormattedValue) Then
                If Me.StudyMember_AcceptDate.HasValue = True Then
                    ' Only reached when AcceptDate has a value, so the dd-MMM-yy format always
                    ' applies to a real date.
                    lsFormattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.StudyMember_AcceptDate)
                End If
            End If

            Return lsFormattedValue

        End Get
    End Property

    ''' <summary>
    ''' Label for the accept date, keyed AcceptDate.
    ''' </summary>
    Public ReadOnly Property StudyMember_AcceptDate_Label() As String
        Get
            Dim lsLabelDsc, lsLabelValue As String

            lsLabelDsc = ""
            If Not UserGetLabelDsc("StudyMember_AcceptDate", lsLabelDsc) Then
                lsLabelValue = XperiosLanguage.GetLanguageString("AcceptDate", "Accept Date")
                Return lsLabelValue
            Else
                Return lsLabelDsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the accept date. Explicit hook answers win; otherwise the edit mode depends
    ''' on HasValue.
    ''' </summary>
    Public ReadOnly Property StudyMember_AcceptDate_Visible() As Boolean
        Get
            Dim leCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum

            Select Case UserCodeCheckVisibility("StudyMember_AcceptDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case enuViewMode.TortenixCoreModule_Edit

                            ' Example: Notspecified, the edit view mode and an accept date present
                            ' give HasValue True, so the field is shown.
                            If StudyMember_AcceptDate.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False

            End Select
        End Get
    End Property


    ''' <summary>
    ''' Long free-text offer details. The attribute records column OfferInfo of tblStudyMember with
    ''' a 10000-character maximum, far larger than the other text fields here.
    ''' </summary>
    <VSEditor("tblStudyMember", "OfferInfo", MaxLength:=10000)>
    Public ReadOnly Property StudyMember_OfferInfo() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(OfferInfo Value)"
            End If

            ' Nothing when no record is loaded. The edit-mode check below treats that as empty.
            Return StudyMember_StudyMemberLK?.OfferInfo
        End Get
    End Property

    ''' <summary>
    ''' Label for the offer details, keyed OfferInfo.
    ''' </summary>
    Public ReadOnly Property StudyMember_OfferInfo_Label() As String
        Get
            Dim lsLabelDsc, lsLabelValue As String

            lsLabelDsc = ""
            If Not UserGetLabelDsc("StudyMember_OfferInfo", lsLabelDsc) Then
                lsLabelValue = XperiosLanguage.GetLanguageString("OfferInfo", "Offer Info")
                Return lsLabelValue
            Else
                Return lsLabelDsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the offer text, using the string emptiness test in the edit mode.
    ''' </summary>
    Public ReadOnly Property StudyMember_OfferInfo_Visible() As Boolean
        Get
            Dim leCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum

            Select Case UserCodeCheckVisibility("StudyMember_OfferInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case enuViewMode.TortenixCoreModule_Edit

                            ' Nothing and "" both compare equal to "" in VB, so either hides the
                            ' field in the edit mode.
                            If StudyMember_OfferInfo = "" Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False

            End Select
        End Get
    End Property


    ''' <summary>
    ''' Change request date as Date?, following the same pattern as the other date fields in this
    ''' class.
    ''' </summary>
    <VSEditor("tblStudyMember", "ChangeRequestDate")>
    Public ReadOnly Property StudyMember_ChangeRequestDate() As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            End If

            ' Missing record gives Nothing.
            Return StudyMember_StudyMemberLK?.ChangeRequestDate
        End Get
    End Property

    ''' <summary>
    ''' Formatted change request date. It uses the hook override first, then dd-MMM-yy under
    ''' CurrentUICulture, and returns an empty string when there is no date.
    ''' </summary>
    Public ReadOnly Property StudyMember_ChangeRequestDate_Formatted() As String
        Get
            Dim lsFormattedValue As String

            lsFormattedValue = ""

            ' The override is keyed StudyMember_ChangeRequestDate, the same name the label and
            ' visibility hooks use for this field.
            If Not UserGetFormattedValue("StudyMember_ChangeRequestDate", lsFormattedValue) Then
                If Me.StudyMember_ChangeRequestDate.HasValue = True Then
                    ' Formats only a present date, so the result is never a formatting of an empty
                    ' nullable.
                    lsFormattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.StudyMember_ChangeRequestDate)
                End If
            End If

            Return lsFormattedValue

        End Get
    End Property

    ''' <summary>
    ''' Label for the change request date, keyed ChangeRequestDate.
    ''' </summary>
    Public ReadOnly Property StudyMember_ChangeRequestDate_Label() As String
        Get
            Dim lsLabelDsc, lsLabelValue As String

            lsLabelDsc = ""
            If Not UserGetLabelDsc("StudyMember_ChangeRequestDate", lsLabelDsc) Then
                lsLabelValue = XperiosLanguage.GetLanguageString("ChangeRequestDate", "Change Request Date")
                Return lsLabelValue
            Else
                Return lsLabelDsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the change request date. Under Notspecified, the edit mode hides it when no
    ''' date is stored.
    ''' </summary>
    Public ReadOnly Property StudyMember_ChangeRequestDate_Visible() As Boolean
        Get
            Dim leCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum

            Select Case UserCodeCheckVisibility("StudyMember_ChangeRequestDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case enuViewMode.TortenixCoreModule_Edit

                            ' HasValue False hides; any stored date shows.
                            If StudyMember_ChangeRequestDate.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False

            End Select
        End Get
    End Property


    ''' <summary>
    ''' Free-text change request details. The attribute records a 1000-character maximum on column
    ''' ChangeRequestInfo of tblStudyMember.
    ''' </summary>
    <VSEditor("tblStudyMember", "ChangeRequestInfo", MaxLength:=1000)>
    Public ReadOnly Property StudyMember_ChangeRequestInfo() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ChangeRequestInfo Value)"
            End If

            ' Nothing when StudyMember_StudyMemberLK is Nothing.
            Return StudyMember_StudyMemberLK?.ChangeRequestInfo
        End Get
    End Property

    ''' <summary>
    ''' Label for the change request details, keyed ChangeRequestInfo.
    ''' </summary>
    Public ReadOnly Property StudyMember_ChangeRequestInfo_Label() As String
        Get
            Dim lsLabelDsc, lsLabelValue As String

            lsLabelDsc = ""
            If Not UserGetLabelDsc("StudyMember_ChangeRequestInfo", lsLabelDsc) Then
                lsLabelValue = XperiosLanguage.GetLanguageString("ChangeRequestInfo", "Change Request Info")
                Return lsLabelValue
            Else
                Return lsLabelDsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the change request text. An explicit hook answer decides; otherwise the edit
    ''' mode tests for empty text.
    ''' </summary>
    Public ReadOnly Property StudyMember_ChangeRequestInfo_Visible() As Boolean
        Get
            Dim leCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum

            Select Case UserCodeCheckVisibility("StudyMember_ChangeRequestInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case enuViewMode.TortenixCoreModule_Edit

                            ' Empty or Nothing text hides the field in the edit mode; other view
                            ' modes show it regardless.
                            If StudyMember_ChangeRequestInfo = "" Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False

            End Select
        End Get
    End Property


    ''' <summary>
    ''' Nullable identifier from column PreviousStudyMember of tblStudyMember. Design mode returns a
    ''' fixed placeholder Guid.
    ''' </summary>
    <VSEditor("tblStudyMember", "PreviousStudyMember")>
    Public ReadOnly Property StudyMember_PreviousStudyMember() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' The null-conditional access gives no value when no record is loaded.
            Return StudyMember_StudyMemberLK?.PreviousStudyMember
        End Get
    End Property

    ''' <summary>
    ''' Label keyed PreviousStudyMember, with the spaced English text as its companion.
    ''' </summary>
    Public ReadOnly Property StudyMember_PreviousStudyMember_Label() As String
        Get
            Dim lsLabelDsc, lsLabelValue As String

            lsLabelDsc = ""
            If Not UserGetLabelDsc("StudyMember_PreviousStudyMember", lsLabelDsc) Then
                lsLabelValue = XperiosLanguage.GetLanguageString("PreviousStudyMember", "Previous Study Member")
                Return lsLabelValue
            Else
                Return lsLabelDsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the previous member link, using the nullable HasValue test in the edit mode.
    ''' </summary>
    Public ReadOnly Property StudyMember_PreviousStudyMember_Visible() As Boolean
        Get
            Dim leCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum

            Select Case UserCodeCheckVisibility("StudyMember_PreviousStudyMember")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case enuViewMode.TortenixCoreModule_Edit

                            ' A missing link hides the field in the edit mode.
                            If StudyMember_PreviousStudyMember.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False

            End Select
        End Get
    End Property


    ''' <summary>
    ''' Unlike the identifiers above, the return type is a non-nullable Guid. The ?. result is
    ''' converted to it on return, and the visibility rule below therefore has no emptiness test.
    ''' </summary>
    <VSEditor("tblStudyMember", "VATCode")>
    Public ReadOnly Property StudyMember_VATCode() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Return StudyMember_StudyMemberLK?.VATCode
        End Get
    End Property

    Public ReadOnly Property StudyMember_VATCode_Label() As String
        Get
            Dim lsLabelDsc, lsLabelValue As String

            lsLabelDsc = ""
            ' Override first, as with every label here.
            If Not UserGetLabelDsc("StudyMember_VATCode", lsLabelDsc) Then
                ' The English text is VATCode without a space, unlike the spaced texts of most
                ' other labels in this class.
                lsLabelValue = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
                Return lsLabelValue
            Else
                Return lsLabelDsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' Hook answers still decide first. Under Notspecified, however, this field has no value-based
    ''' rule.
    ''' </summary>
    Public ReadOnly Property StudyMember_VATCode_Visible() As Boolean
        Get
            Dim leCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum

            Select Case UserCodeCheckVisibility("StudyMember_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' The inner Select has only Case Else, so Notspecified shows the field in
                    ' every view mode, the edit mode included.
                    Select Case ViewMode
                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False

            End Select
        End Get
    End Property


    ''' <summary>
    ''' Study description, which the attribute ties to tblStudy with a 50-character maximum. It is
    ''' still read from the same StudyMember_StudyMemberLK object as the tblStudyMember fields, so
    ''' that one object carries columns from several tables.
    ''' </summary>
    <VSEditor("tblStudy", "StudyDsc", MaxLength:=50)>
    Public ReadOnly Property StudyMember_StudyDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(StudyDsc Value)"
            End If

            ' Nothing when no record is loaded.
            Return StudyMember_StudyMemberLK?.StudyDsc
        End Get
    End Property

    Public ReadOnly Property StudyMember_StudyDsc_Label() As String
        Get
            Dim lsLabelDsc, lsLabelValue As String

            lsLabelDsc = ""
            If Not UserGetLabelDsc("StudyMember_StudyDsc", lsLabelDsc) Then
                ' Key StudyDsc is paired with the shorter English text Study rather than a spaced
                ' form of the key.
                lsLabelValue = XperiosLanguage.GetLanguageString("StudyDsc", "Study")
                Return lsLabelValue
            Else
                Return lsLabelDsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the study description, using the string emptiness test in the edit mode.
    ''' </summary>
    Public ReadOnly Property StudyMember_StudyDsc_Visible() As Boolean
        Get
            Dim leCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum

            Select Case UserCodeCheckVisibility("StudyMember_StudyDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case enuViewMode.TortenixCoreModule_Edit

                            ' The field is hidden in the edit mode when the description is Nothing
                            ' or empty.
                            If StudyMember_StudyDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False

            End Select
        End Get
    End Property


    ''' <summary>
    ''' Service type identifier from tblStudy as a non-nullable Guid. Design mode returns a fixed
    ''' placeholder Guid.
    ''' </summary>
    <VSEditor("tblStudy", "ServiceType")>
    Public ReadOnly Property StudyMember_ServiceType() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' The ?. result is converted to the Guid return type.
            Return StudyMember_StudyMemberLK?.ServiceType
        End Get
    End Property

    Public ReadOnly Property StudyMember_ServiceType_Label() As String
        Get
            Dim lsLabelDsc, lsLabelValue As String

            lsLabelDsc = ""
            If Not UserGetLabelDsc("StudyMember_ServiceType", lsLabelDsc) Then
                ' Fallback text Service Type, which StudyMember_ServiceTypeDsc_Label also uses.
                lsLabelValue = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
                Return lsLabelValue
            Else
                Return lsLabelDsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' Like the other non-nullable fields, this has no value test. Notspecified always shows it.
    ''' </summary>
    Public ReadOnly Property StudyMember_ServiceType_Visible() As Boolean
        Get
            Dim leCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum

            Select Case UserCodeCheckVisibility("StudyMember_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' A lone Case Else means the view mode never changes the outcome here.
                    Select Case ViewMode
                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False

            End Select
        End Get
    End Property


    ''' <summary>
    ''' Academic year identifier from tblStudy, returned as a non-nullable Guid with a fixed
    ''' design-mode placeholder.
    ''' </summary>
    <VSEditor("tblStudy", "AcademicYear")>
    Public ReadOnly Property StudyMember_AcademicYear() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Read from the same record object as every other field in this class.
            Return StudyMember_StudyMemberLK?.AcademicYear
        End Get
    End Property

    Public ReadOnly Property StudyMember_AcademicYear_Label() As String
        Get
            Dim lsLabelDsc, lsLabelValue As String

            lsLabelDsc = ""
            If Not UserGetLabelDsc("StudyMember_AcademicYear", lsLabelDsc) Then
                ' Label keyed AcademicYear.
                lsLabelValue = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
                Return lsLabelValue
            Else
                Return lsLabelDsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' Only an explicit Hide from the hook, or an unexpected enum value, hides this field.
    ''' </summary>
    Public ReadOnly Property StudyMember_AcademicYear_Visible() As Boolean
        Get
            Dim leCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum

            Select Case UserCodeCheckVisibility("StudyMember_AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' Every view mode shows the field under Notspecified.
                    Select Case ViewMode
                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False

            End Select
        End Get
    End Property


    ''' <summary>
    ''' Service type description, which the attribute ties to tblServiceType with a 100-character
    ''' maximum. Like the tblStudy fields, it is read from StudyMember_StudyMemberLK.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
    Public ReadOnly Property StudyMember_ServiceTypeDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ServiceTypeDsc Value)"
            End If

            ' Nothing when no record is loaded.
            Return StudyMember_StudyMemberLK?.ServiceTypeDsc
        End Get
    End Property

    Public ReadOnly Property StudyMember_ServiceTypeDsc_Label() As String
        Get
            Dim lsLabelDsc, lsLabelValue As String

            lsLabelDsc = ""
            If Not UserGetLabelDsc("StudyMember_ServiceTypeDsc", lsLabelDsc) Then
                ' Without an override, this label and StudyMember_ServiceType_Label both read
                ' Service Type, though their keys differ.
                lsLabelValue = XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
                Return lsLabelValue
            Else
                Return lsLabelDsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the service type description, hiding empty text in the edit mode.
    ''' </summary>
    Public ReadOnly Property StudyMember_ServiceTypeDsc_Visible() As Boolean
        Get
            Dim leCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum

            Select Case UserCodeCheckVisibility("StudyMember_ServiceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case enuViewMode.TortenixCoreModule_Edit

                            ' Nothing and "" both hide the field in the edit mode.
                            If StudyMember_ServiceTypeDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False

            End Select
        End Get
    End Property


    ''' <summary>
    ''' Service type category as a non-nullable Byte from tblServiceType. Design mode returns the
    ''' fixed value 1.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public ReadOnly Property StudyMember_ServiceTypeCategory() As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            ' The null-conditional result is converted to the Byte return type.
            Return StudyMember_StudyMemberLK?.ServiceTypeCategory
        End Get
    End Property

    ''' <summary>
    ''' Label keyed ServiceTypeCategory.
    ''' </summary>
    Public ReadOnly Property StudyMember_ServiceTypeCategory_Label() As String
        Get
            Dim lsLabelDsc, lsLabelValue As String

            lsLabelDsc = ""
            If Not UserGetLabelDsc("StudyMember_ServiceTypeCategory", lsLabelDsc) Then
                lsLabelValue = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
                Return lsLabelValue
            Else
                Return lsLabelDsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' No emptiness rule applies to this Byte field, so Notspecified always shows it.
    ''' </summary>
    Public ReadOnly Property StudyMember_ServiceTypeCategory_Visible() As Boolean
        Get
            Dim leCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum

            Select Case UserCodeCheckVisibility("StudyMember_ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' The view mode is read but never changes the outcome.
                    Select Case ViewMode
                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False

            End Select
        End Get
    End Property


    ''' <summary>
    ''' First name from tblContact with a 30-character maximum, again read through
    ''' StudyMember_StudyMemberLK. Design mode returns placeholder text.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property StudyMember_FirstName() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            End If

            ' Nothing when no record is loaded.
            Return StudyMember_StudyMemberLK?.FirstName
        End Get
    End Property

    ''' <summary>
    ''' Label for the first name, keyed FirstName.
    ''' </summary>
    Public ReadOnly Property StudyMember_FirstName_Label() As String
        Get
            Dim lsLabelDsc, lsLabelValue As String

            lsLabelDsc = ""
            ' An override from UserGetLabelDsc takes precedence over the language string.
            If Not UserGetLabelDsc("StudyMember_FirstName", lsLabelDsc) Then
                lsLabelValue = XperiosLanguage.GetLanguageString("FirstName", "First Name")
                Return lsLabelValue
            Else
                Return lsLabelDsc
            End If
        End Get
    End Property


End Class
