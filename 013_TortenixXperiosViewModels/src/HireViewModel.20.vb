' Exposes fields of the hire record reached through ProgressedFrom_HireLK as read-only,
' display-ready properties on this part of HireViewModel. Each field has a raw value getter, a
' label, sometimes a formatted text, and a visibility flag. Every getter asks a user hook first
' (UserCodeCheckVisibility, UserGetLabelDsc, UserGetFormattedValue) and only falls back to
' built-in behaviour when the hook does not decide. In design mode, value getters return fixed
' samples instead of touching the hire link, so designers have something to render. Visibility in
' Entity view mode depends on the value getter, so both read the same null-safe source.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels.ViewModelsHelpersClass

Partial Public Class HireViewModel

#Region "LeaveRequestNotificationDate"

    ''' <summary>
    ''' Uses the same visibility rule as the other _Visible properties below, but the value it tests
    ''' is declared outside this file.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_LeaveRequestNotificationDate_Visible As Boolean
        Get
            ' The property name is the key passed to the hook. Hide and Show decide outright, and
            ' Notspecified falls back to the value-based rule below.
            Select Case UserCodeCheckVisibility("ProgressedFrom_LeaveRequestNotificationDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only Entity view mode hides empty fields. Every other view mode shows the
                    ' field even when there is no value, for example so it can still be filled in
                    ' or laid out.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Entity Then
                        Return If(ProgressedFrom_LeaveRequestNotificationDate Is Nothing, False, True)
                    Else
                        Return True
                    End If
            End Select

            ' Reached only when the hook returns an enum member not listed above, so any such
            ' value hides the field.
            Return False
        End Get
    End Property

#End Region

#Region "LeaveRequestDate"

    ''' <summary>
    ''' Nullable because ProgressedFrom_HireLK may be Nothing. The null-conditional read then yields
    ''' Nothing rather than throwing.
    ''' </summary>
    <VSEditor("tblHire", "LeaveRequestDate")>
    Public ReadOnly Property ProgressedFrom_LeaveRequestDate As Date?
        Get
            ' The string literal is implicitly converted to the Date? return type, giving the
            ' designer a fixed non-null sample date.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            Return ProgressedFrom_HireLK?.LeaveRequestDate
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_LeaveRequestDate_Formatted As String
        Get
            Dim ReturnStr As String = ""
            ' The hook gets the first chance to supply the text through ReturnStr. Built-in
            ' formatting runs only when the hook declines and a date exists.
            If Not UserGetFormattedValue("ProgressedFrom_LeaveRequestDate", ReturnStr) AndAlso ProgressedFrom_LeaveRequestDate IsNot Nothing Then
                ' Uses the UI culture for month names. For example, 1 January 2000 under an
                ' English UI culture becomes "01-Jan-00".
                Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ProgressedFrom_LeaveRequestDate)
            End If
            ' Returns whatever the hook left in ReturnStr. When the hook declined and the date was
            ' Nothing, that is the initial empty string, unless the hook changed it.
            Return ReturnStr
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_LeaveRequestDate_Label As String
        Get
            Dim ReturnStr As String = ""
            ' A label supplied by the hook wins. Otherwise the language lookup is used, with the
            ' plain-English caption as its second argument.
            If Not UserGetLabelDsc("ProgressedFrom_LeaveRequestDate", ReturnStr) Then
                Return XperiosLanguage.GetLanguageString("LeaveRequestDate", "Leave Request Date")
            End If
            Return ReturnStr
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_LeaveRequestDate_Visible As Boolean
        Get
            ' Same Hide/Show/Notspecified resolution as the notification-date flag, keyed on this
            ' property's own name.
            Select Case UserCodeCheckVisibility("ProgressedFrom_LeaveRequestDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Entity Then
                        ' Goes through ProgressedFrom_LeaveRequestDate, so in design mode the
                        ' sample date makes the field visible.
                        Return If(ProgressedFrom_LeaveRequestDate Is Nothing, False, True)
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "LeaveRequestInfo"

    ''' <summary>
    ''' The attribute records the table, the column and a 1000-character MaxLength for this text
    ''' field.
    ''' </summary>
    <VSEditor("tblHire", "LeaveRequestInfo", MaxLength:=1000)>
    Public ReadOnly Property ProgressedFrom_LeaveRequestInfo As String
        Get
            ' The placeholder text is shown in the designer instead of reading the hire link.
            If Bootstrapper.IsDesignMode Then Return "(LeaveRequestInfo Value)"
            ' Yields Nothing both when the link is missing and when the stored text is Nothing.
            Return ProgressedFrom_HireLK?.LeaveRequestInfo
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_LeaveRequestInfo_Label As String
        Get
            Dim ReturnStr As String = ""
            If Not UserGetLabelDsc("ProgressedFrom_LeaveRequestInfo", ReturnStr) Then
                Return XperiosLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")
            End If
            Return ReturnStr
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_LeaveRequestInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_LeaveRequestInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Entity Then
                        ' VB's string equality treats Nothing as equal to "", so a missing link, a
                        ' null value and an empty string all hide the field in Entity mode.
                        Return If(ProgressedFrom_LeaveRequestInfo = "", False, True)
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "LeaveReasonInfo"

    ''' <summary>
    ''' Text field limited to 1000 characters by the attribute. Its getters mirror those of
    ''' LeaveRequestInfo.
    ''' </summary>
    <VSEditor("tblHire", "LeaveReasonInfo", MaxLength:=1000)>
    Public ReadOnly Property ProgressedFrom_LeaveReasonInfo As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LeaveReasonInfo Value)"
            ' Same null-conditional read as the other fields, so there is no exception when no
            ' hire is linked.
            Return ProgressedFrom_HireLK?.LeaveReasonInfo
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_LeaveReasonInfo_Label As String
        Get
            Dim ReturnStr As String = ""
            If Not UserGetLabelDsc("ProgressedFrom_LeaveReasonInfo", ReturnStr) Then
                Return XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
            End If
            Return ReturnStr
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_LeaveReasonInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_LeaveReasonInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Entity Then
                        ' As with LeaveRequestInfo, Nothing and "" both count as empty here.
                        Return If(ProgressedFrom_LeaveReasonInfo = "", False, True)
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "ActivityRate"

    ''' <summary>
    ''' Typed as Guid? because the value is a reference held as an identifier. Nothing means no link
    ''' or no value set.
    ''' </summary>
    <VSEditor("tblHire", "ActivityRate")>
    Public ReadOnly Property ProgressedFrom_ActivityRate As Guid?
        Get
            ' Returns a parsed placeholder Guid so that design-time bindings receive a non-null
            ' value.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return ProgressedFrom_HireLK?.ActivityRate
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_ActivityRate_Label As String
        Get
            Dim ReturnStr As String = ""
            If Not UserGetLabelDsc("ProgressedFrom_ActivityRate", ReturnStr) Then
                Return XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
            Return ReturnStr
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_ActivityRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_ActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Entity Then
                        ' Any non-null Guid, whatever its value, counts as present and shows the
                        ' field in Entity mode.
                        Return If(ProgressedFrom_ActivityRate Is Nothing, False, True)
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "Remission"

    ''' <summary>
    ''' Same Guid? pattern as ActivityRate, read from the Remission member of the linked hire.
    ''' </summary>
    <VSEditor("tblHire", "Remission")>
    Public ReadOnly Property ProgressedFrom_Remission As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return ProgressedFrom_HireLK?.Remission
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Remission_Label As String
        Get
            Dim ReturnStr As String = ""
            If Not UserGetLabelDsc("ProgressedFrom_Remission", ReturnStr) Then
                Return XperiosLanguage.GetLanguageString("Remission", "Remission")
            End If
            Return ReturnStr
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Remission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_Remission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Entity Then
                        ' Visibility turns only on whether the Guid is Nothing. Nothing here
                        ' resolves the Guid to anything displayable.
                        Return If(ProgressedFrom_Remission Is Nothing, False, True)
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "Bursary1"

    ''' <summary>
    ''' First of two parallel bursary references. Each is read independently from the linked hire.
    ''' </summary>
    <VSEditor("tblHire", "Bursary1")>
    Public ReadOnly Property ProgressedFrom_Bursary1 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return ProgressedFrom_HireLK?.Bursary1
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Bursary1_Label As String
        Get
            Dim ReturnStr As String = ""
            If Not UserGetLabelDsc("ProgressedFrom_Bursary1", ReturnStr) Then
                Return XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            End If
            Return ReturnStr
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Bursary1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_Bursary1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Entity Then
                        ' Bursary1 is shown in Entity mode whenever it holds any Guid, independent
                        ' of the Bursary1Amt field below.
                        Return If(ProgressedFrom_Bursary1 Is Nothing, False, True)
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "Bursary2"

    ''' <summary>
    ''' Mirrors Bursary1, reading the Bursary2 member of the linked hire.
    ''' </summary>
    <VSEditor("tblHire", "Bursary2")>
    Public ReadOnly Property ProgressedFrom_Bursary2 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return ProgressedFrom_HireLK?.Bursary2
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Bursary2_Label As String
        Get
            Dim ReturnStr As String = ""
            If Not UserGetLabelDsc("ProgressedFrom_Bursary2", ReturnStr) Then
                Return XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            End If
            Return ReturnStr
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Bursary2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_Bursary2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Entity Then
                        ' As with Bursary1, presence of the Guid alone drives Entity-mode
                        ' visibility.
                        Return If(ProgressedFrom_Bursary2 Is Nothing, False, True)
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "Bursary1Amt"

    ''' <summary>
    ''' Unlike the reference fields, this is a plain Decimal, not a nullable one. Missing data is
    ''' folded into zero by the getter.
    ''' </summary>
    <VSEditor("tblHire", "Bursary1Amt")>
    Public ReadOnly Property ProgressedFrom_Bursary1Amt As Decimal
        Get
            ' The design-time sample of 1 keeps the amount non-zero, so the field renders as
            ' visible in the designer.
            If Bootstrapper.IsDesignMode Then Return 1
            ' When the link is Nothing or the stored amount is Nothing, the result is 0D. Callers
            ' therefore cannot tell "no hire" from a genuine zero amount.
            Return If(ProgressedFrom_HireLK?.Bursary1Amt, 0D)
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Bursary1Amt_Formatted As String
        Get
            Dim ReturnStr As String = ""
            ' Unlike the date, there is no null check before formatting, because the value is
            ' never Nothing.
            If Not UserGetFormattedValue("ProgressedFrom_Bursary1Amt", ReturnStr) Then
                ' Currency format uses the thread's current culture, not the UI culture used for
                ' dates. For example, 1250.5 under en-GB becomes "£1,250.50".
                Return String.Format("{0:c}", ProgressedFrom_Bursary1Amt)
            End If
            Return ReturnStr
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Bursary1Amt_Label As String
        Get
            Dim ReturnStr As String = ""
            If Not UserGetLabelDsc("ProgressedFrom_Bursary1Amt", ReturnStr) Then
                Return XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
            End If
            Return ReturnStr
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Bursary1Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_Bursary1Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Entity Then
                        ' Because missing amounts become 0, a real amount of exactly zero also
                        ' hides the field in Entity mode.
                        Return If(ProgressedFrom_Bursary1Amt = 0, False, True)
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "Bursary2Amt"

    ''' <summary>
    ''' Same Decimal pattern as Bursary1Amt, with null folded to zero.
    ''' </summary>
    <VSEditor("tblHire", "Bursary2Amt")>
    Public ReadOnly Property ProgressedFrom_Bursary2Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' As with Bursary1Amt, a missing link and a null amount both give 0D.
            Return If(ProgressedFrom_HireLK?.Bursary2Amt, 0D)
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Bursary2Amt_Formatted As String
        Get
            Dim ReturnStr As String = ""
            If Not UserGetFormattedValue("ProgressedFrom_Bursary2Amt", ReturnStr) Then
                ' Formatted the same way as Bursary1Amt, so 0 renders as a zero currency amount
                ' rather than an empty string.
                Return String.Format("{0:c}", ProgressedFrom_Bursary2Amt)
            End If
            Return ReturnStr
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Bursary2Amt_Label As String
        Get
            Dim ReturnStr As String = ""
            If Not UserGetLabelDsc("ProgressedFrom_Bursary2Amt", ReturnStr) Then
                Return XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
            End If
            Return ReturnStr
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Bursary2Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_Bursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Entity Then
                        ' Zero, whether stored or defaulted, hides the amount in Entity mode.
                        Return If(ProgressedFrom_Bursary2Amt = 0, False, True)
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "Subsidy"

    ''' <summary>
    ''' Another Guid? reference. Nothing when there is no linked hire or no subsidy set.
    ''' </summary>
    <VSEditor("tblHire", "Subsidy")>
    Public ReadOnly Property ProgressedFrom_Subsidy As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return ProgressedFrom_HireLK?.Subsidy
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Subsidy_Label As String
        Get
            Dim ReturnStr As String = ""
            If Not UserGetLabelDsc("ProgressedFrom_Subsidy", ReturnStr) Then
                Return XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            End If
            Return ReturnStr
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Subsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_Subsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Entity Then
                        ' Shown in Entity mode whenever a subsidy Guid is present.
                        Return If(ProgressedFrom_Subsidy Is Nothing, False, True)
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "DiscountDsc"

    ''' <summary>
    ''' Text limited to 255 characters by the attribute. The hook key and the language key are both
    ''' DiscountDsc, but the fallback caption reads "Discount".
    ''' </summary>
    <VSEditor("tblHire", "DiscountDsc", MaxLength:=255)>
    Public ReadOnly Property ProgressedFrom_DiscountDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DiscountDsc Value)"
            Return ProgressedFrom_HireLK?.DiscountDsc
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_DiscountDsc_Label As String
        Get
            Dim ReturnStr As String = ""
            If Not UserGetLabelDsc("ProgressedFrom_DiscountDsc", ReturnStr) Then
                Return XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            End If
            Return ReturnStr
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_DiscountDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_DiscountDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Entity Then
                        ' Nothing and "" are both treated as empty by VB's string comparison,
                        ' hiding the description in Entity mode.
                        Return If(ProgressedFrom_DiscountDsc = "", False, True)
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "Discount"

    ''' <summary>
    ''' Decimal amount with nulls mapped to zero, paired with the DiscountDsc text above.
    ''' </summary>
    <VSEditor("tblHire", "Discount")>
    Public ReadOnly Property ProgressedFrom_Discount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' A missing link or null discount gives 0D, which the formatted and visibility getters
            ' then treat as zero.
            Return If(ProgressedFrom_HireLK?.Discount, 0D)
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Discount_Formatted As String
        Get
            Dim ReturnStr As String = ""
            If Not UserGetFormattedValue("ProgressedFrom_Discount", ReturnStr) Then
                ' Current-culture currency format. For example, 15 under en-US becomes "$15.00".
                Return String.Format("{0:c}", ProgressedFrom_Discount)
            End If
            Return ReturnStr
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Discount_Label As String
        Get
            Dim ReturnStr As String = ""
            If Not UserGetLabelDsc("ProgressedFrom_Discount", ReturnStr) Then
                Return XperiosLanguage.GetLanguageString("Discount", "Discount")
            End If
            Return ReturnStr
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Discount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_Discount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Entity Then
                        ' A zero discount, stored or defaulted, hides the field in Entity mode
                        ' even if DiscountDsc has text.
                        Return If(ProgressedFrom_Discount = 0, False, True)
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "Narrative"

    ''' <summary>
    ''' Free-text field capped at 255 characters by the attribute. It follows the same value, label
    ''' and visibility pattern as the other text fields.
    ''' </summary>
    <VSEditor("tblHire", "Narrative", MaxLength:=255)>
    Public ReadOnly Property ProgressedFrom_Narrative As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Narrative Value)"
            Return ProgressedFrom_HireLK?.Narrative
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Narrative_Label As String
        Get
            Dim ReturnStr As String = ""
            If Not UserGetLabelDsc("ProgressedFrom_Narrative", ReturnStr) Then
                Return XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            End If
            Return ReturnStr
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Narrative_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_Narrative")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Entity Then
                        ' Nothing and "" both count as empty for Entity-mode visibility.
                        Return If(ProgressedFrom_Narrative = "", False, True)
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "Status"

    ''' <summary>
    ''' Single-character status code (MaxLength 1). The formatted getter below turns it into display
    ''' text.
    ''' </summary>
    <VSEditor("tblHire", "Status", MaxLength:=1)>
    Public ReadOnly Property ProgressedFrom_Status As String
        Get
            ' The design-time sample "A" maps to "Active" in the formatted getter.
            If Bootstrapper.IsDesignMode Then Return "A"
            Return ProgressedFrom_HireLK?.Status
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Status_Formatted As String
        Get
            Dim ReturnStr As String = ""
            ' The hook can replace the built-in code-to-text mapping entirely. The table below
            ' runs only when it declines.
            If Not UserGetFormattedValue("ProgressedFrom_Status", ReturnStr) Then
                ' In Select Case on a string, Case Nothing compares equal to both Nothing and "",
                ' so a missing link or empty status gives "".
                Select Case ProgressedFrom_Status
                    Case Nothing
                        Return ""
                    Case "A"
                        Return "Active"
                    Case "C"
                        Return "Cancelled Application"
                    Case "D"
                        Return "Offer Declined"
                    Case "E"
                        Return "Evaluating"
                    Case "L"
                        Return "Considering"
                    Case "M"
                        Return "Modification Requested"
                    Case "O"
                        Return "Offered"
                    Case "R"
                        Return "RequestedCancellation"
                    Case "V"
                        Return "Validation Required"
                    Case "W"
                        Return "Waiting List"
                    ' Any code not listed, including lower-case letters, falls back to an empty
                    ' display string rather than the raw code.
                    Case Else
                        Return ""
                End Select
            End If
            ' Reached only when the hook supplied the text.
            Return ReturnStr
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Status_Label As String
        Get
            Dim ReturnStr As String = ""
            If Not UserGetLabelDsc("ProgressedFrom_Status", ReturnStr) Then
                Return XperiosLanguage.GetLanguageString("Status", "Status")
            End If
            Return ReturnStr
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Entity Then
                        ' Tests the raw code, not the formatted text. An unrecognised code still
                        ' shows the field in Entity mode even though its formatted text is "".
                        Return If(ProgressedFrom_Status = "", False, True)
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' Per-option flag for the Active status choice. It is decided by the hook alone.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Status_Active_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_Status_Active")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Unlike the field-level flags, Notspecified always shows the option,
                    ' regardless of view mode or current status.
                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' Cancelled option flag. It follows the same hook-only rule, defaulting to visible.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Status_Cancelled_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_Status_Cancelled")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' Offer Declined option flag. Hide from the hook is the only built-in way to remove it.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Status_OfferDeclined_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_Status_OfferDeclined")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' Evaluating option flag. Like its siblings, it does not depend on the record's current status
    ''' value.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Status_Evaluating_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_Status_Evaluating")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' Considering option flag, keyed on its own name for the hook.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Status_Considering_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_Status_Considering")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

End Class
