' Exposes the fields of a previous study-member record to the view as read-only properties, all
' read through PreviousStudyMember_StudyMemberLK. Most fields come as a group: a value property, a
' _Label property, a _Visible property and, for the status code and the dates, a _Formatted
' property. The value property returns a fixed placeholder in design mode and otherwise reads the
' lookup with a null-conditional access, so a missing record gives Nothing or the fallback shown.
' Label, visibility and formatting each ask a user hook first (UserGetLabelDsc,
' UserCodeCheckVisibility, UserGetFormattedValue) and use the built-in default only when the hook
' does not supply one. The visibility and formatted getters call the value getter again, so they
' depend on the design-mode check and the current lookup in the same way.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Zendevio.Models
Imports Zendevio.DataProxy
Imports Tortenix.DataProxy

Partial Public Class StudyMemberViewModel
    Inherits PupilActivityViewModel

    ''' <summary>
    ''' The attribute records the table name, the column name and, for string columns, a maximum
    ''' length as metadata on the property. Every field below follows the same pattern.
    ''' </summary>
    <VSEditor("tblStudyMember", "Debtor")>
    Public ReadOnly Property PreviousStudyMember_Debtor As Guid
        Get
            ' Design mode never touches the lookup, so a designer surface gets a fixed value even
            ' when no record has been loaded.
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Debtor is a non-nullable Guid. When the lookup is Nothing, the null-conditional
                ' yields Nothing and If substitutes Guid.Empty, so this getter never returns
                ' Nothing.
                Return If(PreviousStudyMember_StudyMemberLK?.Debtor, Guid.Empty)
            End If
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_Debtor_Label As String
        Get
            Dim result As String = ""
            ' UserGetLabelDsc fills result and returns True when a custom label exists. When it
            ' returns False, GetTextString is looked up by column key, with the English text as
            ' its fallback.
            If Not UserGetLabelDsc("PreviousStudyMember_Debtor", result) Then result = EnsembleViewModel.GetTextString("Debtor", "Debtor")
            Return result
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_Debtor_Visible As Boolean
        Get
            ' The hook's answer decides visibility. Hidden and Visible are final, UseDefault
            ' applies the built-in rule, and any other enum value hides the field.
            Select Case UserCodeCheckVisibility("PreviousStudyMember_Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                ' Debtor has no empty check because its value is never Nothing. Under UseDefault
                ' it is visible in View mode and in every other mode alike.
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=20 is only metadata here. The getter returns the stored text as it is, with no
    ''' trimming or truncation.
    ''' </summary>
    <VSEditor("tblStudyMember", "ApplicationRef", MaxLength:=20)>
    Public ReadOnly Property PreviousStudyMember_ApplicationRef As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(ApplicationRef Value)"
            Else
                ' A missing lookup makes this Nothing, not "". Callers that format or concatenate
                ' the value must allow for that.
                Return PreviousStudyMember_StudyMemberLK?.ApplicationRef
            End If
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_ApplicationRef_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PreviousStudyMember_ApplicationRef", result) Then result = EnsembleViewModel.GetTextString("ApplicationRef", "Application Ref")
            Return result
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_ApplicationRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PreviousStudyMember_ApplicationRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' In View mode an empty field is hidden to keep the read-only layout compact.
                    ' In every other mode it stays visible so it can still be seen.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB string equality treats Nothing as equal to "", so a missing lookup
                        ' also hides the field here. In design mode the placeholder text is
                        ' non-empty, so the field shows.
                        If PreviousStudyMember_ApplicationRef = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The single-character status code is what PreviousStudyMember_Status_Formatted maps to
    ''' readable text.
    ''' </summary>
    <VSEditor("tblStudyMember", "Status", MaxLength:=1)>
    Public ReadOnly Property PreviousStudyMember_Status As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "A"
            Else
                Return PreviousStudyMember_StudyMemberLK?.Status
            End If
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_Status_Formatted As String
        Get
            Dim result As String = ""
            ' The formatting hook wins when it returns True. Only when it declines is the built-in
            ' code table below used.
            If Not UserGetFormattedValue("PreviousStudyMember_Status", result) Then
                ' The Nothing check comes first so that a missing lookup gives "" rather than
                ' falling through the Select.
                If PreviousStudyMember_Status Is Nothing Then
                    result = ""
                Else
                    ' For example, "O" maps to "Offer Placed", and the design-mode value "A" maps
                    ' to "Active". The comparison is case-sensitive, so "o" ends up in Case Else.
                    Select Case PreviousStudyMember_Status
                        Case "A"
                            result = "Active"
                        Case "C"
                            result = "Cancelled"
                        Case "E"
                            result = "Evaluating"
                        Case "M"
                            result = "Modification Requested"
                        Case "O"
                            result = "Offer Placed"
                        Case "P"
                            result = "Progressed"
                        Case "R"
                            result = "Requested Cancellation"
                        ' Codes outside the table give "" rather than the raw code, so an unknown
                        ' status looks the same as no status.
                        Case Else
                            result = ""
                    End Select
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_Status_Label As String
        Get
            Dim result As String = ""
            ' The label key is the bare column name "Status", while the hook key carries the
            ' PreviousStudyMember_ prefix. A custom label can therefore be set for this field
            ' alone.
            If Not UserGetLabelDsc("PreviousStudyMember_Status", result) Then result = EnsembleViewModel.GetTextString("Status", "Status")
            Return result
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PreviousStudyMember_Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The raw code is tested here, not the formatted text. A status such as
                        ' "X", which formats to "", still counts as non-empty and stays visible in
                        ' View mode.
                        If PreviousStudyMember_Status = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This field is nullable, so unlike Debtor no fallback is applied and Nothing passes straight
    ''' through.
    ''' </summary>
    <VSEditor("tblStudyMember", "AuditionApplicant")>
    Public ReadOnly Property PreviousStudyMember_AuditionApplicant As Nullable(Of Guid)
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The null-conditional yields Nothing both when the lookup is missing and when the
                ' stored value is Nothing. The two cases cannot be told apart here.
                Return PreviousStudyMember_StudyMemberLK?.AuditionApplicant
            End If
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_AuditionApplicant_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PreviousStudyMember_AuditionApplicant", result) Then result = EnsembleViewModel.GetTextString("AuditionApplicant", "Audition Applicant")
            Return result
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_AuditionApplicant_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PreviousStudyMember_AuditionApplicant")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' For nullable fields the View-mode test is HasValue instead of a string
                        ' comparison. A record with no audition applicant hides the field only in
                        ' View mode.
                        If Not PreviousStudyMember_AuditionApplicant.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=250 is declared here, but the getter itself enforces no length.
    ''' </summary>
    <VSEditor("tblStudyMember", "Notes", MaxLength:=250)>
    Public ReadOnly Property PreviousStudyMember_Notes As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Notes Value)"
            Else
                ' Returns Nothing when the lookup is missing, which the visibility rule below
                ' treats as empty.
                Return PreviousStudyMember_StudyMemberLK?.Notes
            End If
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_Notes_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PreviousStudyMember_Notes", result) Then result = EnsembleViewModel.GetTextString("Notes", "Notes")
            Return result
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_Notes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PreviousStudyMember_Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing and "" both hide the notes in View mode. Text made only of
                        ' spaces is not equal to "", so it stays visible.
                        If PreviousStudyMember_Notes = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The design-mode date is built with CDate from the text "01-Jan-2000", so the placeholder is
    ''' parsed under the current culture's rules.
    ''' </summary>
    <VSEditor("tblStudyMember", "LeaveRequestDate")>
    Public ReadOnly Property PreviousStudyMember_LeaveRequestDate As Nullable(Of DateTime)
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' Lifted through the null-conditional, this is Nothing when either the lookup or
                ' the stored date is missing.
                Return PreviousStudyMember_StudyMemberLK?.LeaveRequestDate
            End If
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_LeaveRequestDate_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("PreviousStudyMember_LeaveRequestDate", result) Then
                ' The hook is asked first. Otherwise a date with a value is formatted as day,
                ' abbreviated month and two-digit year using the UI culture, so the design value
                ' gives "01-Jan-00" under an English UI culture. With no value, result stays "".
                If PreviousStudyMember_LeaveRequestDate.HasValue Then result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PreviousStudyMember_LeaveRequestDate)
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_LeaveRequestDate_Label As String
        Get
            Dim result As String = ""
            ' The fallback label "Leave Request Date" is used only when the user hook supplies
            ' nothing.
            If Not UserGetLabelDsc("PreviousStudyMember_LeaveRequestDate", result) Then result = EnsembleViewModel.GetTextString("LeaveRequestDate", "Leave Request Date")
            Return result
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_LeaveRequestDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PreviousStudyMember_LeaveRequestDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode the date field is hidden when there is no date. Other modes
                        ' keep it visible.
                        If Not PreviousStudyMember_LeaveRequestDate.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Free-text companion to the leave request date. It has the same Nothing-on-missing behaviour
    ''' as the other string fields.
    ''' </summary>
    <VSEditor("tblStudyMember", "LeaveRequestInfo", MaxLength:=255)>
    Public ReadOnly Property PreviousStudyMember_LeaveRequestInfo As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(LeaveRequestInfo Value)"
            Else
                Return PreviousStudyMember_StudyMemberLK?.LeaveRequestInfo
            End If
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_LeaveRequestInfo_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PreviousStudyMember_LeaveRequestInfo", result) Then result = EnsembleViewModel.GetTextString("LeaveRequestInfo", "Leave Request Info")
            Return result
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_LeaveRequestInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PreviousStudyMember_LeaveRequestInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing and "" are equal under VB string comparison, so both a missing
                        ' lookup and an empty value hide this field in View mode.
                        If PreviousStudyMember_LeaveRequestInfo = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid, so no Guid.Empty fallback is applied. A missing reason stays Nothing, and the
    ''' HasValue test below relies on that.
    ''' </summary>
    <VSEditor("tblStudyMember", "LeaveReason")>
    Public ReadOnly Property PreviousStudyMember_LeaveReason As Nullable(Of Guid)
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return PreviousStudyMember_StudyMemberLK?.LeaveReason
            End If
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_LeaveReason_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PreviousStudyMember_LeaveReason", result) Then result = EnsembleViewModel.GetTextString("LeaveReason", "Leave Reason")
            Return result
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_LeaveReason_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PreviousStudyMember_LeaveReason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' HasValue is False when the lookup is missing, so the reason field also
                        ' disappears in View mode when there is no previous record.
                        If Not PreviousStudyMember_LeaveReason.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' String field with a declared MaxLength of 255. It follows the same null-conditional read as
    ''' the other text fields.
    ''' </summary>
    <VSEditor("tblStudyMember", "LeaveReasonInfo", MaxLength:=255)>
    Public ReadOnly Property PreviousStudyMember_LeaveReasonInfo As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(LeaveReasonInfo Value)"
            Else
                Return PreviousStudyMember_StudyMemberLK?.LeaveReasonInfo
            End If
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_LeaveReasonInfo_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PreviousStudyMember_LeaveReasonInfo", result) Then result = EnsembleViewModel.GetTextString("LeaveReasonInfo", "Leave Reason Info")
            Return result
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_LeaveReasonInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PreviousStudyMember_LeaveReasonInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Same View-mode empty-string rule as the other text fields. In edit modes
                        ' the field stays visible even when blank.
                        If PreviousStudyMember_LeaveReasonInfo = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable date. Its formatting and visibility mirror the leave request date.
    ''' </summary>
    <VSEditor("tblStudyMember", "FinishDate")>
    Public ReadOnly Property PreviousStudyMember_FinishDate As Nullable(Of DateTime)
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Return PreviousStudyMember_StudyMemberLK?.FinishDate
            End If
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_FinishDate_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("PreviousStudyMember_FinishDate", result) Then
                ' Uses the same "dd-MMM-yy" pattern and UI culture as the other dates, so all date
                ' fields in this class render alike unless the hook overrides them.
                If PreviousStudyMember_FinishDate.HasValue Then result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PreviousStudyMember_FinishDate)
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_FinishDate_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PreviousStudyMember_FinishDate", result) Then result = EnsembleViewModel.GetTextString("FinishDate", "Finish Date")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The hook key "PreviousStudyMember_FinishDate" must match the one used by the label and
    ''' formatted getters for a per-field override to apply to all three.
    ''' </summary>
    Public ReadOnly Property PreviousStudyMember_FinishDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PreviousStudyMember_FinishDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A missing finish date hides the field only in View mode. The first two
                        ' Case branches ignore the value entirely.
                        If Not PreviousStudyMember_FinishDate.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid that is passed through as it is. There is no formatted variant, so the view
    ''' receives the raw identifier.
    ''' </summary>
    <VSEditor("tblStudyMember", "InvoiceTransID")>
    Public ReadOnly Property PreviousStudyMember_InvoiceTransID As Nullable(Of Guid)
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return PreviousStudyMember_StudyMemberLK?.InvoiceTransID
            End If
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_InvoiceTransID_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PreviousStudyMember_InvoiceTransID", result) Then result = EnsembleViewModel.GetTextString("InvoiceTransID", "Invoice Trans ID")
            Return result
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_InvoiceTransID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PreviousStudyMember_InvoiceTransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' With no transaction id the field is hidden in View mode. Design mode
                        ' returns a parsed Guid that has a value, so it always shows there.
                        If Not PreviousStudyMember_InvoiceTransID.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' First of two bursary references. Both are nullable Guids read the same way.
    ''' </summary>
    <VSEditor("tblStudyMember", "Bursary1")>
    Public ReadOnly Property PreviousStudyMember_Bursary1 As Nullable(Of Guid)
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return PreviousStudyMember_StudyMemberLK?.Bursary1
            End If
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_Bursary1_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PreviousStudyMember_Bursary1", result) Then result = EnsembleViewModel.GetTextString("Bursary1", "Bursary 1")
            Return result
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_Bursary1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PreviousStudyMember_Bursary1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The HasValue test means each bursary slot is shown in View mode only
                        ' when it holds a value, independently of the other slot.
                        If Not PreviousStudyMember_Bursary1.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Second bursary reference. It behaves exactly like Bursary1, including the design-mode
    ''' placeholder.
    ''' </summary>
    <VSEditor("tblStudyMember", "Bursary2")>
    Public ReadOnly Property PreviousStudyMember_Bursary2 As Nullable(Of Guid)
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return PreviousStudyMember_StudyMemberLK?.Bursary2
            End If
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_Bursary2_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PreviousStudyMember_Bursary2", result) Then result = EnsembleViewModel.GetTextString("Bursary2", "Bursary 2")
            Return result
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_Bursary2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PreviousStudyMember_Bursary2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Bursary2 is hidden in View mode when it has no value, even if Bursary1
                        ' is set.
                        If Not PreviousStudyMember_Bursary2.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' VATCode is non-nullable like Debtor, so a missing lookup produces Guid.Empty rather than
    ''' Nothing.
    ''' </summary>
    <VSEditor("tblStudyMember", "VATCode")>
    Public ReadOnly Property PreviousStudyMember_VATCode As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' If supplies Guid.Empty only when the null-conditional gives Nothing. A stored
                ' value is returned as it is.
                Return If(PreviousStudyMember_StudyMemberLK?.VATCode, Guid.Empty)
            End If
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_VATCode_Label As String
        Get
            Dim result As String = ""
            ' The default label text has no space, "VATCode", unlike the other spaced defaults. It
            ' is shown as written unless GetTextString or the hook replaces it.
            If Not UserGetLabelDsc("PreviousStudyMember_VATCode", result) Then result = EnsembleViewModel.GetTextString("VATCode", "VATCode")
            Return result
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PreviousStudyMember_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' As with Debtor, UseDefault shows the field in every view mode because its
                    ' value can never be Nothing to test.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Single-precision rate. The design value 1.0F is non-zero, so the field shows in View mode on
    ''' a designer surface.
    ''' </summary>
    <VSEditor("tblStudyMember", "VATRate")>
    Public ReadOnly Property PreviousStudyMember_VATRate As Single
        Get
            If Bootstrapper.isDesignMode Then
                Return 1.0F
            Else
                ' A missing lookup yields 0.0F through If. A stored rate of zero therefore reads
                ' the same as no record at all.
                Return If(PreviousStudyMember_StudyMemberLK?.VATRate, 0.0F)
            End If
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_VATRate_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PreviousStudyMember_VATRate", result) Then result = EnsembleViewModel.GetTextString("VATRate", "VATRate")
            Return result
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_VATRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PreviousStudyMember_VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Because of that fallback, View mode hides the rate both when no previous
                        ' record exists and when the stored rate is exactly 0.0F.
                        If PreviousStudyMember_VATRate = 0.0F Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable date with the same design-mode placeholder as the other dates.
    ''' </summary>
    <VSEditor("tblStudyMember", "OfferDate")>
    Public ReadOnly Property PreviousStudyMember_OfferDate As Nullable(Of DateTime)
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Return PreviousStudyMember_StudyMemberLK?.OfferDate
            End If
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_OfferDate_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("PreviousStudyMember_OfferDate", result) Then
                ' Formatted only when a value exists. Otherwise result stays "", so the view shows
                ' blank text for a missing offer date.
                If PreviousStudyMember_OfferDate.HasValue Then result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PreviousStudyMember_OfferDate)
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_OfferDate_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PreviousStudyMember_OfferDate", result) Then result = EnsembleViewModel.GetTextString("OfferDate", "Offer Date")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Hook key and View-mode HasValue rule match the other date fields, so hiding an empty offer
    ''' date follows the same path.
    ''' </summary>
    Public ReadOnly Property PreviousStudyMember_OfferDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PreviousStudyMember_OfferDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not PreviousStudyMember_OfferDate.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable invite date, read through the same lookup and design-mode placeholder as the other
    ''' dates.
    ''' </summary>
    <VSEditor("tblStudyMember", "InviteDate")>
    Public ReadOnly Property PreviousStudyMember_InviteDate As Nullable(Of DateTime)
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Return PreviousStudyMember_StudyMemberLK?.InviteDate
            End If
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_InviteDate_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("PreviousStudyMember_InviteDate", result) Then
                ' Formatting follows the other dates: the hook first, then "dd-MMM-yy" in the UI
                ' culture, and "" when there is no date.
                If PreviousStudyMember_InviteDate.HasValue Then result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PreviousStudyMember_InviteDate)
            End If
            Return result
        End Get
    End Property

End Class
