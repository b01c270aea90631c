' Exposes read-only, display-ready copies of the fields on the group-member record held in
' ProgressedFrom_GroupMemberLK, as part of the GroupMemberViewModel partial class. Each field
' follows one pattern. A value property reads the linked record through a null-conditional access.
' It returns a fixed placeholder when Bootstrapper.IsDesignMode is set, and Nothing, Date.MinValue
' or 0 when no linked record exists. Companion _Label, _Formatted and _Visible properties first
' consult the user-code hooks UserGetLabelDsc, UserGetFormattedValue and UserCodeCheckVisibility,
' and use built-in behaviour only when the hook declines. Nothing is cached, so every read
' re-evaluates the linked record and the hooks.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Client

Partial Public Class GroupMemberViewModel


#Region "ProgressedFrom"

#Region "ProgressedFrom_LeaveReasonInfo"

    ''' <summary>
    ''' Decides whether the leave-reason info field is shown. An explicit Hide or Show from the
    ''' user-code hook wins; only Notspecified falls through to the ViewMode rule below.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_LeaveReasonInfo_Visible As Boolean
        Get
            ' The hook is keyed by the property-name string, so renaming the property without
            ' updating this literal silently detaches any user-code override.
            Select Case UserCodeCheckVisibility("ProgressedFrom_LeaveReasonInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Fallback when the hook expresses no preference: in Normal mode emptiness
                    ' decides, while other modes show the field regardless of content.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.Normal
                            ' VB string "=" treats Nothing and "" as equal, so a Nothing value
                            ' hides the field exactly like an empty string does.
                            If ProgressedFrom_LeaveReasonInfo = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        ' Outside Normal mode the field is shown even when blank, so it stays
                        ' present as a slot to fill in.
                        Case Else
                            Return True
                    End Select
                ' Any CheckVisibilityEnum value other than Hide, Show or Notspecified hides the
                ' field rather than showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ProgressedFrom_LeaveReason"

    ''' <summary>
    ''' The attribute arguments tie this property to the LeaveReason column of tblGroupMember.
    ''' </summary>
    <VSEditor("tblGroupMember", "LeaveReason")>
    Public ReadOnly Property ProgressedFrom_LeaveReason As Guid?
        Get
            ' In design mode a parsed constant Guid is returned, so HasValue is True and the
            ' _Visible check below shows the field in the designer.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' If ProgressedFrom_GroupMemberLK is Nothing, the null-conditional yields an empty
            ' Guid?, which the visibility check treats as no value.
            Return ProgressedFrom_GroupMemberLK?.LeaveReason
        End Get
    End Property

    ''' <summary>
    ''' Caption lookup: a label supplied by UserGetLabelDsc wins; otherwise the language table entry
    ''' for "LeaveReason" is used, with "Leave Reason" as its default text.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_LeaveReason_Label As String
        Get
            Dim str As String = ""
            ' The caption returned is whatever str holds after the hook call; it starts as "" so a
            ' hook that reports True without setting it yields a blank caption.
            If UserGetLabelDsc("ProgressedFrom_LeaveReason", str) = False Then
                str = XperiosLanguage.GetLanguageString("LeaveReason", "Leave Reason")
            End If
            Return str
        End Get
    End Property

    ''' <summary>
    ''' Same Hide/Show/Notspecified resolution as the other _Visible properties, but emptiness here
    ''' means the nullable Guid has no value.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_LeaveReason_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_LeaveReason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.Normal
                            ' HasValue is False both when the record has no leave reason and when
                            ' there is no linked record at all.
                            If ProgressedFrom_LeaveReason.HasValue = False Then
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

#End Region

#Region "ProgressedFrom_ApplicationDateTime"

    ''' <summary>
    ''' Date-typed view of the linked ApplicationDateTime column; unlike the Guid fields it can
    ''' never be Nothing.
    ''' </summary>
    <VSEditor("tblGroupMember", "ApplicationDateTime")>
    Public ReadOnly Property ProgressedFrom_ApplicationDateTime As Date
        Get
            ' The string literal is implicitly converted to Date at run time, so the designer
            ' shows a fixed sample date.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            ' With no linked record or no stored date the result is Date.MinValue, which the
            ' _Visible check below treats as empty.
            Return If(ProgressedFrom_GroupMemberLK?.ApplicationDateTime, Date.MinValue)
        End Get
    End Property
    ''' <summary>
    ''' Display text for the application date: a hook-supplied string wins, otherwise the date is
    ''' formatted here.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_ApplicationDateTime_Formatted As String
        Get
            Dim str As String = ""

            If UserGetFormattedValue("ProgressedFrom_ApplicationDateTime", str) = False Then
                ' Uses the UI culture for month names; for example 1 Jan 2000 under an English UI
                ' culture becomes "01-Jan-00". The time portion is dropped, and a Date.MinValue
                ' fallback would render as "01-Jan-01".
                str = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ProgressedFrom_ApplicationDateTime)
            End If
            Return str
        End Get
    End Property

    ''' <summary>
    ''' Caption falls back to the "ApplicationDateTime" language entry, with the default text
    ''' "Application Date Time".
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_ApplicationDateTime_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc("ProgressedFrom_ApplicationDateTime", str) = False Then
                str = XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
            End If
            Return str
        End Get
    End Property

    ''' <summary>
    ''' Same resolution order as the other _Visible properties; in Normal mode an unset date hides
    ''' the field.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_ApplicationDateTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_ApplicationDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.Normal
                            ' Comparing a Date to Nothing compares it with the default Date,
                            ' Date.MinValue, so both a missing linked record and a genuinely
                            ' MinValue date hide the field.
                            If ProgressedFrom_ApplicationDateTime = Nothing Then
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

#End Region

#Region "ProgressedFrom_ApplicationRef"

    ''' <summary>
    ''' Bound to the ApplicationRef column of tblGroupMember, with MaxLength 20 passed to the editor
    ''' attribute.
    ''' </summary>
    <VSEditor("tblGroupMember", "ApplicationRef", MaxLength:=20)>
    Public ReadOnly Property ProgressedFrom_ApplicationRef As String
        Get
            ' Placeholder text shown only in the designer, so it is non-empty and the field is
            ' visible there.
            If Bootstrapper.IsDesignMode Then Return "(ApplicationRef Value)"
            ' Yields Nothing when there is no linked record, which the "" comparison in _Visible
            ' treats as empty.
            Return ProgressedFrom_GroupMemberLK?.ApplicationRef
        End Get
    End Property

    ''' <summary>
    ''' Caption falls back to the "ApplicationRef" language entry, with the default "Application
    ''' Ref".
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_ApplicationRef_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc("ProgressedFrom_ApplicationRef", str) = False Then
                str = XperiosLanguage.GetLanguageString("ApplicationRef", "Application Ref")
            End If
            Return str
        End Get
    End Property

    ''' <summary>
    ''' In Normal mode the reference is hidden when it is Nothing or "". A string of spaces counts
    ''' as non-empty and shows.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_ApplicationRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_ApplicationRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.Normal
                            If ProgressedFrom_ApplicationRef = "" Then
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

#End Region

#Region "ProgressedFrom_AdditionalInformationForm"

    ''' <summary>
    ''' Guid? view of the linked record's AdditionalInformationForm column.
    ''' </summary>
    <VSEditor("tblGroupMember", "AdditionalInformationForm")>
    Public ReadOnly Property ProgressedFrom_AdditionalInformationForm As Guid?
        Get
            ' The design-mode constant has a value, so HasValue-based visibility shows the field
            ' in the designer.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return ProgressedFrom_GroupMemberLK?.AdditionalInformationForm
        End Get
    End Property

    ''' <summary>
    ''' Caption falls back to "AdditionalInformationForm", defaulting to "Additional Information
    ''' Form".
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_AdditionalInformationForm_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc("ProgressedFrom_AdditionalInformationForm", str) = False Then
                str = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            End If
            Return str
        End Get
    End Property

    ''' <summary>
    ''' In Normal mode the field is hidden when no form Guid is set or no linked record exists.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_AdditionalInformationForm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_AdditionalInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.Normal
                            If ProgressedFrom_AdditionalInformationForm.HasValue = False Then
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

#End Region

#Region "ProgressedFrom_AdditionalInformationXML"

    ''' <summary>
    ''' Bound to AdditionalInformationXML with MaxLength 10000 given to the editor attribute; the
    ''' value is returned as the raw string from the linked record.
    ''' </summary>
    <VSEditor("tblGroupMember", "AdditionalInformationXML", MaxLength:=10000)>
    Public ReadOnly Property ProgressedFrom_AdditionalInformationXML As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AdditionalInformationXML Value)"
            ' Nothing when there is no linked record; that Nothing is also what reaches the
            ' formatter below.
            Return ProgressedFrom_GroupMemberLK?.AdditionalInformationXML
        End Get
    End Property
    ''' <summary>
    ''' Display text for the XML: a hook-supplied string wins; otherwise the raw value is handed to
    ''' CoreFunctions.FormatXMLContent.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_AdditionalInformationXML_Formatted As String
        Get
            Dim str As String = ""

            If UserGetFormattedValue("ProgressedFrom_AdditionalInformationXML", str) = False Then
                ' The raw property value, possibly Nothing, is passed straight through, so
                ' handling of an empty or absent document is left to FormatXMLContent.
                str = CoreFunctions.FormatXMLContent(ProgressedFrom_AdditionalInformationXML)
            End If
            Return str
        End Get
    End Property

    ''' <summary>
    ''' Caption falls back to "AdditionalInformationXML", defaulting to "Additional Information
    ''' XML".
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_AdditionalInformationXML_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc("ProgressedFrom_AdditionalInformationXML", str) = False Then
                str = XperiosLanguage.GetLanguageString("AdditionalInformationXML", "Additional Information XML")
            End If
            Return str
        End Get
    End Property

    ''' <summary>
    ''' Visibility tests the raw XML string, not the formatted text, so emptiness is judged before
    ''' any formatting.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_AdditionalInformationXML_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_AdditionalInformationXML")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.Normal
                            If ProgressedFrom_AdditionalInformationXML = "" Then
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

#End Region

#Region "ProgressedFrom_AuditionApplicant"

    ''' <summary>
    ''' Guid? view of the linked record's AuditionApplicant column.
    ''' </summary>
    <VSEditor("tblGroupMember", "AuditionApplicant")>
    Public ReadOnly Property ProgressedFrom_AuditionApplicant As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return ProgressedFrom_GroupMemberLK?.AuditionApplicant
        End Get
    End Property

    ''' <summary>
    ''' Caption falls back to "AuditionApplicant", defaulting to "Audition Applicant".
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_AuditionApplicant_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc("ProgressedFrom_AuditionApplicant", str) = False Then
                str = XperiosLanguage.GetLanguageString("AuditionApplicant", "Audition Applicant")
            End If
            Return str
        End Get
    End Property

    ''' <summary>
    ''' In Normal mode the field shows only when an applicant Guid is present; other view modes show
    ''' it unconditionally.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_AuditionApplicant_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_AuditionApplicant")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.Normal
                            If ProgressedFrom_AuditionApplicant.HasValue = False Then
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

#End Region

#Region "ProgressedFrom_Debtor"

    ''' <summary>
    ''' Guid? view of the linked record's Debtor column; the design-mode constant keeps it visible
    ''' in the designer.
    ''' </summary>
    <VSEditor("tblGroupMember", "Debtor")>
    Public ReadOnly Property ProgressedFrom_Debtor As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return ProgressedFrom_GroupMemberLK?.Debtor
        End Get
    End Property

    ''' <summary>
    ''' Caption falls back to the "Debtor" language entry, whose default text is also "Debtor".
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Debtor_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc("ProgressedFrom_Debtor", str) = False Then
                str = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return str
        End Get
    End Property

    ''' <summary>
    ''' An absent debtor, or an absent linked record, hides the field in Normal mode unless the hook
    ''' returns Show.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.Normal
                            If ProgressedFrom_Debtor.HasValue = False Then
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

#End Region

#Region "ProgressedFrom_ActivityRate"

    ''' <summary>
    ''' Guid? view of the linked record's ActivityRate column.
    ''' </summary>
    <VSEditor("tblGroupMember", "ActivityRate")>
    Public ReadOnly Property ProgressedFrom_ActivityRate As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return ProgressedFrom_GroupMemberLK?.ActivityRate
        End Get
    End Property

    ''' <summary>
    ''' Caption falls back to "ActivityRate", defaulting to "Activity Rate".
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_ActivityRate_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc("ProgressedFrom_ActivityRate", str) = False Then
                str = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
            Return str
        End Get
    End Property

    ''' <summary>
    ''' Same three-way hook resolution; in Normal mode visibility follows
    ''' ProgressedFrom_ActivityRate.HasValue.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_ActivityRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_ActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.Normal
                            If ProgressedFrom_ActivityRate.HasValue = False Then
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

#End Region

#Region "ProgressedFrom_Bursary1"

    ''' <summary>
    ''' Guid? view of the linked record's Bursary1 column, paired with the amount in
    ''' ProgressedFrom_Bursary1Amt.
    ''' </summary>
    <VSEditor("tblGroupMember", "Bursary1")>
    Public ReadOnly Property ProgressedFrom_Bursary1 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return ProgressedFrom_GroupMemberLK?.Bursary1
        End Get
    End Property

    ''' <summary>
    ''' Caption falls back to "Bursary1", defaulting to "Bursary 1".
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Bursary1_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc("ProgressedFrom_Bursary1", str) = False Then
                str = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            End If
            Return str
        End Get
    End Property

    ''' <summary>
    ''' The bursary reference and its amount are shown or hidden independently, each by its own
    ''' emptiness test.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Bursary1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_Bursary1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.Normal
                            If ProgressedFrom_Bursary1.HasValue = False Then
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

#End Region

#Region "ProgressedFrom_Bursary2"

    ''' <summary>
    ''' Guid? view of the linked record's Bursary2 column.
    ''' </summary>
    <VSEditor("tblGroupMember", "Bursary2")>
    Public ReadOnly Property ProgressedFrom_Bursary2 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return ProgressedFrom_GroupMemberLK?.Bursary2
        End Get
    End Property

    ''' <summary>
    ''' Caption falls back to "Bursary2", defaulting to "Bursary 2".
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Bursary2_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc("ProgressedFrom_Bursary2", str) = False Then
                str = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            End If
            Return str
        End Get
    End Property

    ''' <summary>
    ''' In Normal mode hidden when no Bursary2 Guid is present, whatever ProgressedFrom_Bursary2Amt
    ''' holds.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Bursary2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_Bursary2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.Normal
                            If ProgressedFrom_Bursary2.HasValue = False Then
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

#End Region

#Region "ProgressedFrom_Bursary1Amt"

    ''' <summary>
    ''' Decimal view of Bursary1Amt; never Nothing, because a missing value collapses to zero.
    ''' </summary>
    <VSEditor("tblGroupMember", "Bursary1Amt")>
    Public ReadOnly Property ProgressedFrom_Bursary1Amt As Decimal
        Get
            ' Design mode returns 1 rather than 0, so the amount passes the non-zero visibility
            ' test and shows in the designer.
            If Bootstrapper.IsDesignMode Then Return 1
            ' A missing linked record or a missing amount both become 0D, which is
            ' indistinguishable from a stored zero.
            Return If(ProgressedFrom_GroupMemberLK?.Bursary1Amt, 0D)
        End Get
    End Property
    ''' <summary>
    ''' Currency text for the first bursary amount: a hook-supplied string wins, otherwise "{0:c}"
    ''' is applied.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Bursary1Amt_Formatted As String
        Get
            Dim str As String = ""

            If UserGetFormattedValue("ProgressedFrom_Bursary1Amt", str) = False Then
                ' No provider is passed, so the current culture, not the UI culture used for the
                ' date above, picks the symbol; for example 12.5 under en-GB gives "£12.50".
                str = String.Format("{0:c}", ProgressedFrom_Bursary1Amt)
            End If
            Return str
        End Get
    End Property

    ''' <summary>
    ''' Caption falls back to "Bursary1Amt", defaulting to "Bursary 1 Amt".
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Bursary1Amt_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc("ProgressedFrom_Bursary1Amt", str) = False Then
                str = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
            End If
            Return str
        End Get
    End Property

    ''' <summary>
    ''' In Normal mode a zero amount hides the field, and a negative amount counts as non-zero and
    ''' is shown.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Bursary1Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_Bursary1Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.Normal
                            ' Because missing data becomes 0D above, a zero test here also covers
                            ' the case of no linked record.
                            If ProgressedFrom_Bursary1Amt = 0 Then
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

#End Region

#Region "ProgressedFrom_Bursary2Amt"

    ''' <summary>
    ''' Decimal view of Bursary2Amt with the same zero fallback and design-mode value of 1 as the
    ''' first amount.
    ''' </summary>
    <VSEditor("tblGroupMember", "Bursary2Amt")>
    Public ReadOnly Property ProgressedFrom_Bursary2Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return If(ProgressedFrom_GroupMemberLK?.Bursary2Amt, 0D)
        End Get
    End Property
    ''' <summary>
    ''' Currency text for the second bursary amount, formatted with the current culture when the
    ''' hook declines.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Bursary2Amt_Formatted As String
        Get
            Dim str As String = ""

            If UserGetFormattedValue("ProgressedFrom_Bursary2Amt", str) = False Then
                ' For example, a value of 250 under en-US renders as "$250.00".
                str = String.Format("{0:c}", ProgressedFrom_Bursary2Amt)
            End If
            Return str
        End Get
    End Property

    ''' <summary>
    ''' Caption falls back to "Bursary2Amt", defaulting to "Bursary 2 Amt".
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Bursary2Amt_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc("ProgressedFrom_Bursary2Amt", str) = False Then
                str = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
            End If
            Return str
        End Get
    End Property

    ''' <summary>
    ''' A zero amount, including one produced by a missing linked record, hides the field in Normal
    ''' mode.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Bursary2Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_Bursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.Normal
                            If ProgressedFrom_Bursary2Amt = 0 Then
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

#End Region

#Region "ProgressedFrom_Remission"

    ''' <summary>
    ''' Guid? view of the linked record's Remission column.
    ''' </summary>
    <VSEditor("tblGroupMember", "Remission")>
    Public ReadOnly Property ProgressedFrom_Remission As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return ProgressedFrom_GroupMemberLK?.Remission
        End Get
    End Property

    ''' <summary>
    ''' Caption falls back to the "Remission" language entry, defaulting to "Remission".
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Remission_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc("ProgressedFrom_Remission", str) = False Then
                str = XperiosLanguage.GetLanguageString("Remission", "Remission")
            End If
            Return str
        End Get
    End Property

    ''' <summary>
    ''' In Normal mode shown only when a remission Guid is present; other modes always show it.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Remission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_Remission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.Normal
                            If ProgressedFrom_Remission.HasValue = False Then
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

#End Region

#Region "ProgressedFrom_DiscountDsc"

    ''' <summary>
    ''' Bound to DiscountDsc with MaxLength 255 given to the editor attribute; holds descriptive
    ''' text, separate from the numeric ProgressedFrom_Discount.
    ''' </summary>
    <VSEditor("tblGroupMember", "DiscountDsc", MaxLength:=255)>
    Public ReadOnly Property ProgressedFrom_DiscountDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DiscountDsc Value)"
            Return ProgressedFrom_GroupMemberLK?.DiscountDsc
        End Get
    End Property

    ''' <summary>
    ''' The default caption "Discount" matches the default for ProgressedFrom_Discount, so only the
    ''' hook or the language entries distinguish the two labels.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_DiscountDsc_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc("ProgressedFrom_DiscountDsc", str) = False Then
                str = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            End If
            Return str
        End Get
    End Property

    ''' <summary>
    ''' In Normal mode hidden when the description is Nothing or "", independent of the numeric
    ''' discount.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_DiscountDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_DiscountDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.Normal
                            If ProgressedFrom_DiscountDsc = "" Then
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

#End Region

#Region "ProgressedFrom_Discount"

    ''' <summary>
    ''' Decimal view of the linked Discount column; a missing value becomes 0D and design mode
    ''' returns 1.
    ''' </summary>
    <VSEditor("tblGroupMember", "Discount")>
    Public ReadOnly Property ProgressedFrom_Discount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return If(ProgressedFrom_GroupMemberLK?.Discount, 0D)
        End Get
    End Property
    ''' <summary>
    ''' Currency text for the discount using the current culture, unless UserGetFormattedValue
    ''' supplies a string.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Discount_Formatted As String
        Get
            Dim str As String = ""

            If UserGetFormattedValue("ProgressedFrom_Discount", str) = False Then
                ' The value is always rendered as currency; for example 5 under en-GB becomes
                ' "£5.00", and a negative value gets the culture's negative currency pattern.
                str = String.Format("{0:c}", ProgressedFrom_Discount)
            End If
            Return str
        End Get
    End Property

    ''' <summary>
    ''' Caption falls back to the "Discount" language entry, defaulting to "Discount".
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Discount_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc("ProgressedFrom_Discount", str) = False Then
                str = XperiosLanguage.GetLanguageString("Discount", "Discount")
            End If
            Return str
        End Get
    End Property

    ''' <summary>
    ''' A zero discount hides the field in Normal mode, even when ProgressedFrom_DiscountDsc has
    ''' text.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Discount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_Discount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.Normal
                            If ProgressedFrom_Discount = 0 Then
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

#End Region

#Region "ProgressedFrom_Narrative"

    ''' <summary>
    ''' Bound to Narrative with MaxLength 255 given to the editor attribute; Nothing when there is
    ''' no linked record.
    ''' </summary>
    <VSEditor("tblGroupMember", "Narrative", MaxLength:=255)>
    Public ReadOnly Property ProgressedFrom_Narrative As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Narrative Value)"
            Return ProgressedFrom_GroupMemberLK?.Narrative
        End Get
    End Property

    ''' <summary>
    ''' Caption falls back to the "Narrative" language entry, defaulting to "Narrative".
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Narrative_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc("ProgressedFrom_Narrative", str) = False Then
                str = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            End If
            Return str
        End Get
    End Property

    ''' <summary>
    ''' Same empty-string rule as the other text fields: Nothing or "" hides the narrative in Normal
    ''' mode.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Narrative_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_Narrative")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.Normal
                            If ProgressedFrom_Narrative = "" Then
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

#End Region

#Region "ProgressedFrom_Experience"

    ''' <summary>
    ''' Bound to Experience with MaxLength 4000 given to the editor attribute; the raw text is
    ''' returned without formatting.
    ''' </summary>
    <VSEditor("tblGroupMember", "Experience", MaxLength:=4000)>
    Public ReadOnly Property ProgressedFrom_Experience As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Experience Value)"
            Return ProgressedFrom_GroupMemberLK?.Experience
        End Get
    End Property

    ''' <summary>
    ''' Caption falls back to the "Experience" language entry, defaulting to "Experience".
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Experience_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc("ProgressedFrom_Experience", str) = False Then
                str = XperiosLanguage.GetLanguageString("Experience", "Experience")
            End If
            Return str
        End Get
    End Property

    ''' <summary>
    ''' In Normal mode shown only when the experience text is non-empty; the hook can force Show or
    ''' Hide.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Experience_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_Experience")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.Normal
                            If ProgressedFrom_Experience = "" Then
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

#End Region

#Region "ProgressedFrom_Reason"

    ''' <summary>
    ''' Bound to Reason with MaxLength 4000 given to the editor attribute; returns Nothing when no
    ''' linked record exists and placeholder text in the designer.
    ''' </summary>
    <VSEditor("tblGroupMember", "Reason", MaxLength:=4000)>
    Public ReadOnly Property ProgressedFrom_Reason As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Reason Value)"
            Return ProgressedFrom_GroupMemberLK?.Reason
        End Get
    End Property

    ''' <summary>
    ''' Caption falls back to the "Reason" language entry, defaulting to "Reason", unless
    ''' UserGetLabelDsc reports that it supplied one.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Reason_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc("ProgressedFrom_Reason", str) = False Then
                str = XperiosLanguage.GetLanguageString("Reason", "Reason")
            End If
            Return str
        End Get
    End Property

#End Region

#End Region


End Class
