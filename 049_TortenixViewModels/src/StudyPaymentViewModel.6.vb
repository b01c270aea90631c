' Exposes the columns of the linked tblStudyMember record on the study payment view model, with
' each column surfaced as a value getter plus label, visibility and, for some, formatted-text
' getters. Each value getter returns a fixed value in design mode and otherwise reads through
' StudyMember_StudyMemberLK, yielding Nothing when no record is linked. Label and formatted-text
' getters first ask the UserGetLabelDsc and UserGetFormattedValue hooks and fall back to built-in
' text only when a hook reports False. Visibility getters ask UserCodeCheckVisibility per field
' and, in Browse mode, hide fields whose value getter comes back empty. Nothing is cached, so each
' getter re-reads the lookup on every call.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Zendevio.ViewModels

Partial Public Class StudyPaymentViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Visibility for the debtor field. Unlike the other visibility getters here, the Standard case
    ''' returns True in every view mode, so this field never hides for being empty; only a
    ''' DoNotCheck answer or an unlisted enum value hides it.
    ''' </summary>
    Public ReadOnly Property StudyMember_Debtor_Visible As Boolean
        Get
            ' The key string passed to UserCodeCheckVisibility is the property name without the
            ' _Visible suffix, and every field below follows that convention, so renaming a
            ' property means renaming its key too.
            Select Case UserCodeCheckVisibility("StudyMember_Debtor")
                ' A DoNotCheck answer hides the field outright. It does not fall through to the
                ' Standard rules.
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotCheck
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        Return True
                    End If
                    Return True
            End Select
            ' Reached only when UserCodeCheckVisibility returns a value not listed in the cases
            ' above, and such a value hides the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute ties the property to the tblStudyMember column and, for strings, its
    ''' MaxLength; an editor reading it would cap input at 20 characters here.
    ''' </summary>
    <VSEditor("tblStudyMember", "ApplicationRef", MaxLength:=20)>
    Public ReadOnly Property StudyMember_ApplicationRef As String
        Get
            ' In design mode a fixed text is returned before StudyMember_StudyMemberLK is touched,
            ' so the lookup is never evaluated there.
            If Bootstrapper.isDesignMode Then Return "(ApplicationRef Value)"
            ' The lookup is read into a local once so the null test and the member access below
            ' see the same object, even if the property would return a different one on a second
            ' read.
            Dim objRef = StudyMember_StudyMemberLK
            ' With no linked study member the field is Nothing. The Browse-mode visibility test
            ' compares it with "" and, under VB string comparison, Nothing equals "", so the field
            ' is then hidden.
            If objRef Is Nothing Then Return Nothing
            Return objRef.ApplicationRef
        End Get
    End Property
    ''' <summary>
    ''' The label comes from the user-code hook when it supplies one; otherwise
    ''' EnsembleViewModel.GetTextString is asked with the column key and a default text.
    ''' </summary>
    Public ReadOnly Property StudyMember_ApplicationRef_Label As String
        Get
            Dim strLabel As String = ""
            ' UserGetLabelDsc fills strLabel and returns True when it provides a label. A False
            ' result discards whatever it wrote and uses the text lookup instead.
            If UserGetLabelDsc("StudyMember_ApplicationRef", strLabel) = False Then strLabel = EnsembleViewModel.GetTextString("ApplicationRef", "Application Ref")
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Standard visibility depends on the view mode. In Browse an empty reference is hidden, while
    ''' in every other mode the field is shown even when empty.
    ''' </summary>
    Public ReadOnly Property StudyMember_ApplicationRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyMember_ApplicationRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotCheck
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' This reads StudyMember_ApplicationRef again, which re-reads the lookup.
                        ' For example, a missing record gives Nothing, compares equal to "", and
                        ' the getter returns False.
                        If StudyMember_ApplicationRef = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            ' Unlisted enum values fall out of the Select and hide the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The status is a single-character code, capped at one character by the attribute, and the
    ''' Formatted getter below turns it into display text.
    ''' </summary>
    <VSEditor("tblStudyMember", "Status", MaxLength:=1)>
    Public ReadOnly Property StudyMember_Status As String
        Get
            If Bootstrapper.isDesignMode Then Return "A"
            Dim objRef = StudyMember_StudyMemberLK
            If objRef Is Nothing Then Return Nothing
            Return objRef.Status
        End Get
    End Property
    ''' <summary>
    ''' Display text for the status code, chosen by the user-code hook first and otherwise by the
    ''' fixed code table below.
    ''' </summary>
    Public ReadOnly Property StudyMember_Status_Formatted As String
        Get
            Dim strFmt As String = ""
            ' When UserGetFormattedValue returns True, its strFmt is returned unchanged and the
            ' code table is skipped entirely.
            If UserGetFormattedValue("StudyMember_Status", strFmt) = False Then
                ' Select Case compares with VB string equality, so Nothing and "" both match the
                ' Nothing case and give an empty result. For example, "O" maps to "Offer Placed".
                Select Case StudyMember_Status
                    Case Nothing : strFmt = ""
                    Case "A" : strFmt = "Active"
                    Case "C" : strFmt = "Cancelled"
                    Case "E" : strFmt = "Evaluating"
                    Case "M" : strFmt = "Modification Requested"
                    Case "O" : strFmt = "Offer Placed"
                    Case "P" : strFmt = "Progressed"
                    Case "R" : strFmt = "Requested Cancellation"
                    ' Any code outside the seven listed letters, including lower-case ones since
                    ' the comparison is exact, yields an empty display text rather than the raw
                    ' code.
                    Case Else : strFmt = ""
                End Select
            End If
            Return strFmt
        End Get
    End Property
    Public ReadOnly Property StudyMember_Status_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("StudyMember_Status", strLabel) = False Then strLabel = EnsembleViewModel.GetTextString("Status", "Status")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property StudyMember_Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyMember_Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotCheck
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' The raw code is tested, not the formatted text, so an unknown code such
                        ' as "X" stays visible in Browse even though its formatted text is empty.
                        If StudyMember_Status = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A nullable Guid reference, so "no value" is Nothing rather than a default Guid, and the
    ''' Browse test below uses Is Nothing.
    ''' </summary>
    <VSEditor("tblStudyMember", "AuditionApplicant")>
    Public ReadOnly Property StudyMember_AuditionApplicant As System.Nullable(Of System.Guid)
        Get
            ' Design mode returns a parsed fixed Guid without reading the lookup.
            If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim objRef = StudyMember_StudyMemberLK
            ' Returning Nothing from a Nullable(Of Guid) getter gives a value with no HasValue,
            ' which the Is Nothing test in the visibility getter detects.
            If objRef Is Nothing Then Return Nothing
            Return objRef.AuditionApplicant
        End Get
    End Property
    Public ReadOnly Property StudyMember_AuditionApplicant_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("StudyMember_AuditionApplicant", strLabel) = False Then strLabel = EnsembleViewModel.GetTextString("AuditionApplicant", "Audition Applicant")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property StudyMember_AuditionApplicant_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyMember_AuditionApplicant")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotCheck
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' An unset applicant hides the field in Browse, whether the study member
                        ' record is missing or its AuditionApplicant is itself empty.
                        If StudyMember_AuditionApplicant Is Nothing Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Free-text notes capped at 250 characters by the attribute. The getter itself does not trim
    ''' or check length.
    ''' </summary>
    <VSEditor("tblStudyMember", "Notes", MaxLength:=250)>
    Public ReadOnly Property StudyMember_Notes As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Notes Value)"
            Dim objRef = StudyMember_StudyMemberLK
            If objRef Is Nothing Then Return Nothing
            Return objRef.Notes
        End Get
    End Property
    Public ReadOnly Property StudyMember_Notes_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("StudyMember_Notes", strLabel) = False Then strLabel = EnsembleViewModel.GetTextString("Notes", "Notes")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property StudyMember_Notes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyMember_Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotCheck
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' As with the other strings, a missing record or empty notes compares
                        ' equal to "" and hides the field in Browse.
                        If StudyMember_Notes = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A nullable date. Its Formatted getter renders it and its Visible getter hides it in Browse
    ''' when unset.
    ''' </summary>
    <VSEditor("tblStudyMember", "LeaveRequestDate")>
    Public ReadOnly Property StudyMember_LeaveRequestDate As System.Nullable(Of System.DateTime)
        Get
            ' CDate parses the literal using the current culture's rules, and only in design mode.
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
            Dim objRef = StudyMember_StudyMemberLK
            If objRef Is Nothing Then Return Nothing
            Return objRef.LeaveRequestDate
        End Get
    End Property
    ''' <summary>
    ''' Formatted date text. It is empty when the date is unset and the hook does not supply text.
    ''' </summary>
    Public ReadOnly Property StudyMember_LeaveRequestDate_Formatted As String
        Get
            Dim strFmt As String = ""
            ' The single-line If nests a second If, so the format runs only when the hook declines
            ' and the date has a value. The pattern gives a two-digit day, the culture's
            ' abbreviated month name and a two-digit year, using CurrentUICulture rather than
            ' CurrentCulture, so month names follow the UI language.
            If UserGetFormattedValue("StudyMember_LeaveRequestDate", strFmt) = False Then If StudyMember_LeaveRequestDate IsNot Nothing Then strFmt = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StudyMember_LeaveRequestDate)
            Return strFmt
        End Get
    End Property
    Public ReadOnly Property StudyMember_LeaveRequestDate_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("StudyMember_LeaveRequestDate", strLabel) = False Then strLabel = EnsembleViewModel.GetTextString("LeaveRequestDate", "Leave Request Date")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property StudyMember_LeaveRequestDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyMember_LeaveRequestDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotCheck
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' The date value, not the formatted text, decides visibility, so a hook
                        ' returning an empty string for a set date leaves the field visible.
                        If StudyMember_LeaveRequestDate Is Nothing Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Free text up to 255 characters, handled by the same lookup and empty-string rules as the
    ''' notes field.
    ''' </summary>
    <VSEditor("tblStudyMember", "LeaveRequestInfo", MaxLength:=255)>
    Public ReadOnly Property StudyMember_LeaveRequestInfo As String
        Get
            If Bootstrapper.isDesignMode Then Return "(LeaveRequestInfo Value)"
            Dim objRef = StudyMember_StudyMemberLK
            If objRef Is Nothing Then Return Nothing
            Return objRef.LeaveRequestInfo
        End Get
    End Property
    Public ReadOnly Property StudyMember_LeaveRequestInfo_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("StudyMember_LeaveRequestInfo", strLabel) = False Then strLabel = EnsembleViewModel.GetTextString("LeaveRequestInfo", "Leave Request Info")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property StudyMember_LeaveRequestInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyMember_LeaveRequestInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotCheck
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Nothing and "" both hide the field in Browse, while in other modes it
                        ' shows regardless.
                        If StudyMember_LeaveRequestInfo = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A nullable Guid key read from the linked record. Its visibility uses Is Nothing because Guid
    ''' has no empty-string form.
    ''' </summary>
    <VSEditor("tblStudyMember", "LeaveReason")>
    Public ReadOnly Property StudyMember_LeaveReason As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim objRef = StudyMember_StudyMemberLK
            If objRef Is Nothing Then Return Nothing
            Return objRef.LeaveReason
        End Get
    End Property
    Public ReadOnly Property StudyMember_LeaveReason_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("StudyMember_LeaveReason", strLabel) = False Then strLabel = EnsembleViewModel.GetTextString("LeaveReason", "Leave Reason")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property StudyMember_LeaveReason_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyMember_LeaveReason")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotCheck
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Hidden in Browse when the reason is unset or no study member record is
                        ' linked.
                        If StudyMember_LeaveReason Is Nothing Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Free-text detail for the leave reason, capped at 255 characters by the attribute.
    ''' </summary>
    <VSEditor("tblStudyMember", "LeaveReasonInfo", MaxLength:=255)>
    Public ReadOnly Property StudyMember_LeaveReasonInfo As String
        Get
            If Bootstrapper.isDesignMode Then Return "(LeaveReasonInfo Value)"
            Dim objRef = StudyMember_StudyMemberLK
            If objRef Is Nothing Then Return Nothing
            Return objRef.LeaveReasonInfo
        End Get
    End Property
    Public ReadOnly Property StudyMember_LeaveReasonInfo_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("StudyMember_LeaveReasonInfo", strLabel) = False Then strLabel = EnsembleViewModel.GetTextString("LeaveReasonInfo", "Leave Reason Info")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property StudyMember_LeaveReasonInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyMember_LeaveReasonInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotCheck
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' The same VB string rule applies: a missing record yields Nothing, which
                        ' equals "" here, so the field hides in Browse.
                        If StudyMember_LeaveReasonInfo = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A nullable finish date, formatted and tested in the same way as the leave request date.
    ''' </summary>
    <VSEditor("tblStudyMember", "FinishDate")>
    Public ReadOnly Property StudyMember_FinishDate As System.Nullable(Of System.DateTime)
        Get
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
            Dim objRef = StudyMember_StudyMemberLK
            If objRef Is Nothing Then Return Nothing
            Return objRef.FinishDate
        End Get
    End Property
    Public ReadOnly Property StudyMember_FinishDate_Formatted As String
        Get
            Dim strFmt As String = ""
            ' The hook takes priority. Otherwise an unset date leaves strFmt empty, and a set one
            ' is formatted with the day-month-year pattern under CurrentUICulture.
            If UserGetFormattedValue("StudyMember_FinishDate", strFmt) = False Then If StudyMember_FinishDate IsNot Nothing Then strFmt = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StudyMember_FinishDate)
            Return strFmt
        End Get
    End Property
    Public ReadOnly Property StudyMember_FinishDate_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("StudyMember_FinishDate", strLabel) = False Then strLabel = EnsembleViewModel.GetTextString("FinishDate", "Finish Date")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property StudyMember_FinishDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyMember_FinishDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotCheck
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Browse mode hides an unset finish date, and edit modes still show it so
                        ' it can be filled.
                        If StudyMember_FinishDate Is Nothing Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A nullable Guid. Returning Nothing when no record is linked keeps it distinct from a stored
    ''' Guid value.
    ''' </summary>
    <VSEditor("tblStudyMember", "InvoiceTransID")>
    Public ReadOnly Property StudyMember_InvoiceTransID As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim objRef = StudyMember_StudyMemberLK
            If objRef Is Nothing Then Return Nothing
            Return objRef.InvoiceTransID
        End Get
    End Property
    Public ReadOnly Property StudyMember_InvoiceTransID_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("StudyMember_InvoiceTransID", strLabel) = False Then strLabel = EnsembleViewModel.GetTextString("InvoiceTransID", "Invoice Trans ID")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property StudyMember_InvoiceTransID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyMember_InvoiceTransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotCheck
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Hidden in Browse only when the nullable value has no value.
                        If StudyMember_InvoiceTransID Is Nothing Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The first of two bursary references, each a nullable Guid handled the same way.
    ''' </summary>
    <VSEditor("tblStudyMember", "Bursary1")>
    Public ReadOnly Property StudyMember_Bursary1 As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim objRef = StudyMember_StudyMemberLK
            If objRef Is Nothing Then Return Nothing
            Return objRef.Bursary1
        End Get
    End Property
    Public ReadOnly Property StudyMember_Bursary1_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("StudyMember_Bursary1", strLabel) = False Then strLabel = EnsembleViewModel.GetTextString("Bursary1", "Bursary 1")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property StudyMember_Bursary1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyMember_Bursary1")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotCheck
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Uses the Is Nothing test because the type is Nullable(Of Guid).
                        If StudyMember_Bursary1 Is Nothing Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The second bursary reference, independent of Bursary1, with its own label and visibility
    ''' keys.
    ''' </summary>
    <VSEditor("tblStudyMember", "Bursary2")>
    Public ReadOnly Property StudyMember_Bursary2 As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim objRef = StudyMember_StudyMemberLK
            If objRef Is Nothing Then Return Nothing
            Return objRef.Bursary2
        End Get
    End Property
    Public ReadOnly Property StudyMember_Bursary2_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("StudyMember_Bursary2", strLabel) = False Then strLabel = EnsembleViewModel.GetTextString("Bursary2", "Bursary 2")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property StudyMember_Bursary2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyMember_Bursary2")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotCheck
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Visibility for each bursary is decided on its own value, so one can show
                        ' while the other hides.
                        If StudyMember_Bursary2 Is Nothing Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Unlike the other Guid fields here, this is a plain Guid, not Nullable, so it can never be
    ''' Nothing and its Visible getter has no emptiness test.
    ''' </summary>
    <VSEditor("tblStudyMember", "VATCode")>
    Public ReadOnly Property StudyMember_VATCode As System.Guid
        Get
            If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim objRef = StudyMember_StudyMemberLK
            If objRef Is Nothing Then Return Nothing
            Return objRef.VATCode
        End Get
    End Property
    Public ReadOnly Property StudyMember_VATCode_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("StudyMember_VATCode", strLabel) = False Then strLabel = EnsembleViewModel.GetTextString("VATCode", "VATCode")
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' With no nullable state to test, the Standard case shows the field in Browse and in every
    ''' other mode.
    ''' </summary>
    Public ReadOnly Property StudyMember_VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyMember_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotCheck
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A Single rate. Being a value type, it cannot be Nothing, which shapes both the getter below
    ''' and its visibility test.
    ''' </summary>
    <VSEditor("tblStudyMember", "VATRate")>
    Public ReadOnly Property StudyMember_VATRate As Single
        Get
            ' Design mode returns 1, so design-time visibility checks see a non-zero rate.
            If Bootstrapper.isDesignMode Then Return 1
            Dim objRef = StudyMember_StudyMemberLK
            ' In VB, Return Nothing from a Single getter returns 0, so a missing record is
            ' indistinguishable from a stored rate of zero.
            If objRef Is Nothing Then Return Nothing
            Return objRef.VATRate
        End Get
    End Property
    Public ReadOnly Property StudyMember_VATRate_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("StudyMember_VATRate", strLabel) = False Then strLabel = EnsembleViewModel.GetTextString("VATRate", "VATRate")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property StudyMember_VATRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyMember_VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotCheck
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' A zero rate hides the field in Browse, whether the rate really is 0 or
                        ' the record is missing, because both read back as 0 from the getter.
                        If StudyMember_VATRate = 0 Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A nullable offer date. Its Formatted, Label and Visible getters follow the same pattern as
    ''' the other dates.
    ''' </summary>
    <VSEditor("tblStudyMember", "OfferDate")>
    Public ReadOnly Property StudyMember_OfferDate As System.Nullable(Of System.DateTime)
        Get
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
            Dim objRef = StudyMember_StudyMemberLK
            If objRef Is Nothing Then Return Nothing
            Return objRef.OfferDate
        End Get
    End Property
    Public ReadOnly Property StudyMember_OfferDate_Formatted As String
        Get
            Dim strFmt As String = ""
            ' A hook answer of True wins even if it leaves strFmt empty. Otherwise a set date
            ' renders with the day-month-year pattern in the UI culture.
            If UserGetFormattedValue("StudyMember_OfferDate", strFmt) = False Then If StudyMember_OfferDate IsNot Nothing Then strFmt = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StudyMember_OfferDate)
            Return strFmt
        End Get
    End Property
    Public ReadOnly Property StudyMember_OfferDate_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("StudyMember_OfferDate", strLabel) = False Then strLabel = EnsembleViewModel.GetTextString("OfferDate", "Offer Date")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property StudyMember_OfferDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyMember_OfferDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotCheck
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Hides an unset offer date in Browse and shows it in all other modes.
                        If StudyMember_OfferDate Is Nothing Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A nullable invite date read from the linked study member, Nothing when no record is linked.
    ''' </summary>
    <VSEditor("tblStudyMember", "InviteDate")>
    Public ReadOnly Property StudyMember_InviteDate As System.Nullable(Of System.DateTime)
        Get
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
            Dim objRef = StudyMember_StudyMemberLK
            If objRef Is Nothing Then Return Nothing
            Return objRef.InviteDate
        End Get
    End Property
    Public ReadOnly Property StudyMember_InviteDate_Formatted As String
        Get
            Dim strFmt As String = ""
            ' The formatting rules match the other dates: the hook first, then the two-digit day,
            ' abbreviated month and two-digit year, and empty when unset.
            If UserGetFormattedValue("StudyMember_InviteDate", strFmt) = False Then If StudyMember_InviteDate IsNot Nothing Then strFmt = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StudyMember_InviteDate)
            Return strFmt
        End Get
    End Property
    Public ReadOnly Property StudyMember_InviteDate_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("StudyMember_InviteDate", strLabel) = False Then strLabel = EnsembleViewModel.GetTextString("InviteDate", "Invite Date")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property StudyMember_InviteDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyMember_InviteDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotCheck
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Browse mode hides the field when the invite date is unset.
                        If StudyMember_InviteDate Is Nothing Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A nullable accept date read through the same lookup. In this part of the class it has only a
    ''' value getter, with no label, formatted or visibility companions.
    ''' </summary>
    <VSEditor("tblStudyMember", "AcceptDate")>
    Public ReadOnly Property StudyMember_AcceptDate As System.Nullable(Of System.DateTime)
        Get
            ' Design mode returns the fixed CDate value and skips the lookup, as the other date
            ' getters do.
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
            Dim objRef = StudyMember_StudyMemberLK
            If objRef Is Nothing Then Return Nothing
            Return objRef.AcceptDate
        End Get
    End Property

End Class
