Imports Tortenix.Core
Imports Tortenix.Xperios.ClientServices
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.DataProxy
Imports Zendevio.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Core.ViewModels
Imports Zendevio.ViewModels

Partial Public Class DLJournalViewModel
    Inherits ContactLedgerViewModel
#Region "Exposed Fields"


#Region "Inherited Properties"
    ''' <summary>
    ''' Every invoice detail below follows one pattern: a value read through
    ''' InvoiceTransID_DLInvoiceLK, then an optional Formatted, Label and Visible property. All
    ''' of them pass the same key ("InvoiceTransID_" plus the field name) to the user-code
    ''' hooks, so renaming a property silently detaches any user overrides keyed on the old
    ''' name. MaxLength 1 matches the single-letter status codes decoded in
    ''' InvoiceTransID_Status_Formatted.
    ''' </summary>
    <VSEditor("tblDLInvoice", "Status", MaxLength:=1)>
    Public ReadOnly Property InvoiceTransID_Status As String
        Get
            ' In the designer no invoice is loaded, so a fixed code is returned. "D" makes the
            ' designer show "Disputed" through the formatter below.
            If Bootstrapper.IsDesignMode = True Then Return "D"
            ' The null-conditional makes this Nothing whenever no linked invoice is loaded.
            Return Me.InvoiceTransID_DLInvoiceLK?.Status
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_Status_Formatted As String
        Get
            Dim dsc As String = ""
            ' User code is asked first and wins when it returns True; the built-in mapping is
            ' only the fallback.
            If Me.UserGetFormattedValue("InvoiceTransID_Status", dsc) Then Return dsc
            ' Returns an empty string, not Nothing, for a missing status, so bindings always
            ' get a string.
            If (Me.InvoiceTransID_Status Is Nothing) Then Return ""
            ' These texts are returned as written and are not passed through XperiosLanguage,
            ' so only UserGetFormattedValue can change their wording. An unknown code such as
            ' "X" gives "".
            Select Case (Me.InvoiceTransID_Status)
                Case "D" : Return "Disputed"
                Case "N" : Return "Normal"
                Case "P" : Return "Pending"
                Case "R" : Return "Review"
                Case Else : Return ""
            End Select
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_Status_Label As String
        Get
            Dim dsc As String = ""
            If Me.UserGetLabelDsc("InvoiceTransID_Status", dsc) Then Return dsc
            ' The translation key ("Status") is not the user-override key
            ' ("InvoiceTransID_Status"). Keep both in step when renaming.
            Return XperiosLanguage.GetLanguageString("Status", "Status")
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_Status_Visible As Boolean
        Get
            ' User code decides first. Only Default falls through to the built-in rule, and
            ' any enum value other than the three listed hides the field.
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID_Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.SimpleView Then
                        ' In VB, comparing a string with "" using = is also True for Nothing.
                        ' So in SimpleView the field is hidden both when the status is empty
                        ' and when no invoice is linked.
                        If (Me.InvoiceTransID_Status = "") Then Return False
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Each status option has its own key ("InvoiceTransID_Status_" plus the option name), so
    ''' user code can hide single choices. Under Default every option is shown.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_Status_Disputed_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID_Status_Disputed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_Status_Normal_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID_Status_Normal")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_Status_Pending_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID_Status_Pending")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_Status_Review_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID_Status_Review")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblDLInvoice", "OrderNo", MaxLength:=50)>
    Public ReadOnly Property InvoiceTransID_OrderNo As String
        Get
            ' This placeholder is for the designer only. It is never returned at run time.
            If Bootstrapper.IsDesignMode = True Then Return "(OrderNo Value)"
            Return Me.InvoiceTransID_DLInvoiceLK?.OrderNo
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_OrderNo_Label As String
        Get
            Dim dsc As String = ""
            If Me.UserGetLabelDsc("InvoiceTransID_OrderNo", dsc) Then Return dsc
            Return XperiosLanguage.GetLanguageString("OrderNo", "Order No")
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_OrderNo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID_OrderNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.SimpleView Then
                        ' As with Status, = "" also catches Nothing, so a missing order number
                        ' hides the field in SimpleView.
                        If (Me.InvoiceTransID_OrderNo = "") Then Return False
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblDLInvoice", "InvoiceHeading", MaxLength:=255)>
    Public ReadOnly Property InvoiceTransID_InvoiceHeading As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(InvoiceHeading Value)"
            Return Me.InvoiceTransID_DLInvoiceLK?.InvoiceHeading
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_InvoiceHeading_Label As String
        Get
            Dim dsc As String = ""
            If Me.UserGetLabelDsc("InvoiceTransID_InvoiceHeading", dsc) Then Return dsc
            Return XperiosLanguage.GetLanguageString("InvoiceHeading", "Invoice Heading")
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_InvoiceHeading_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID_InvoiceHeading")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.SimpleView Then
                        ' Hidden in SimpleView when the heading is empty or no invoice is
                        ' linked, because of VB's = "" rule.
                        If (Me.InvoiceTransID_InvoiceHeading = "") Then Return False
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblDLInvoice", "AcademicYear")>
    Public ReadOnly Property InvoiceTransID_AcademicYear As Guid
        Get
            ' Designer placeholder only. At run time the value comes from the linked invoice.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.InvoiceTransID_DLInvoiceLK?.AcademicYear
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_AcademicYear_Label As String
        Get
            Dim dsc As String = ""
            If Me.UserGetLabelDsc("InvoiceTransID_AcademicYear", dsc) Then Return dsc
            Return XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_AcademicYear_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID_AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                ' Unlike the string and nullable fields, nothing here hides the field in
                ' SimpleView. Under Default it is always visible.
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.SimpleView Then
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblDLInvoice", "AcademicYearTerm")>
    Public ReadOnly Property InvoiceTransID_AcademicYearTerm As Guid?
        Get
            ' Designer placeholder only. At run time the value comes from the linked invoice.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The property is nullable, so a term that is not set, or an invoice that is not
            ' linked, comes through as Nothing.
            Return Me.InvoiceTransID_DLInvoiceLK?.AcademicYearTerm
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_AcademicYearTerm_Label As String
        Get
            Dim dsc As String = ""
            If Me.UserGetLabelDsc("InvoiceTransID_AcademicYearTerm", dsc) Then Return dsc
            Return XperiosLanguage.GetLanguageString("AcademicYearTerm", "Academic Year Term")
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_AcademicYearTerm_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID_AcademicYearTerm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.SimpleView Then
                        ' A nullable Guid has no "" form, so emptiness is tested with Is
                        ' Nothing.
                        If (Me.InvoiceTransID_AcademicYearTerm Is Nothing) Then Return False
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblDLInvoice", "InvoiceType")>
    Public ReadOnly Property InvoiceTransID_InvoiceType As Byte
        Get
            ' 1 is one of the codes the formatter knows, so the designer shows "Yearly
            ' Invoice".
            If Bootstrapper.IsDesignMode = True Then Return 1
            Return Me.InvoiceTransID_DLInvoiceLK?.InvoiceType
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_InvoiceType_Formatted As String
        Get
            Dim dsc As String = ""
            ' User code is asked first. When it returns True, the mapping below is skipped.
            If Me.UserGetFormattedValue("InvoiceTransID_InvoiceType", dsc) Then Return dsc
            ' The codes are not contiguous: 1, 2, 11, 12, 13 and 15 are mapped, and anything
            ' else, for example 3 or 14, gives "". A new type must be added here and also get
            ' its own _Visible property below.
            Select Case (Me.InvoiceTransID_InvoiceType)
                Case 1 : Return "Yearly Invoice"
                Case 2 : Return "Termly Invoice"
                Case 11 : Return "Audition"
                Case 12 : Return "Event"
                Case 13 : Return "Study"
                Case 15 : Return "Exams Sessions"
                Case Else : Return ""
            End Select
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_InvoiceType_Label As String
        Get
            Dim dsc As String = ""
            If Me.UserGetLabelDsc("InvoiceTransID_InvoiceType", dsc) Then Return dsc
            Return XperiosLanguage.GetLanguageString("InvoiceType", "Invoice Type")
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_InvoiceType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID_InvoiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                ' No emptiness check applies in SimpleView. Under Default this field is always
                ' visible.
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.SimpleView Then
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The option keys (YearlyInvoice, TermlyInvoice, AuditionInvoice, EventInvoice,
    ''' StudyInvoice, ExamSessionInvoice) do not match the display texts in
    ''' InvoiceTransID_InvoiceType_Formatted. User code must use these key names.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_InvoiceType_YearlyInvoice_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID_InvoiceType_YearlyInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_InvoiceType_AuditionInvoice_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID_InvoiceType_AuditionInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_InvoiceType_EventInvoice_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID_InvoiceType_EventInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_InvoiceType_StudyInvoice_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID_InvoiceType_StudyInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_InvoiceType_ExamSessionInvoice_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID_InvoiceType_ExamSessionInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_InvoiceType_TermlyInvoice_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID_InvoiceType_TermlyInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblDLInvoice", "PaymentSchedule")>
    Public ReadOnly Property InvoiceTransID_PaymentSchedule As Guid?
        Get
            ' Designer placeholder only. At run time the value comes from the linked invoice.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.InvoiceTransID_DLInvoiceLK?.PaymentSchedule
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_PaymentSchedule_Label As String
        Get
            Dim dsc As String = ""
            If Me.UserGetLabelDsc("InvoiceTransID_PaymentSchedule", dsc) Then Return dsc
            Return XperiosLanguage.GetLanguageString("PaymentSchedule", "Payment Schedule")
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_PaymentSchedule_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID_PaymentSchedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.SimpleView Then
                        ' Hidden in SimpleView when no schedule is set or no invoice is
                        ' linked.
                        If (Me.InvoiceTransID_PaymentSchedule Is Nothing) Then Return False
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblDLInvoice", "CreatedBy")>
    Public ReadOnly Property InvoiceTransID_CreatedBy As Guid
        Get
            ' Designer placeholder only. At run time the value comes from the linked invoice.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.InvoiceTransID_DLInvoiceLK?.CreatedBy
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_CreatedBy_Label As String
        Get
            Dim dsc As String = ""
            If Me.UserGetLabelDsc("InvoiceTransID_CreatedBy", dsc) Then Return dsc
            Return XperiosLanguage.GetLanguageString("CreatedBy", "Created By")
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_CreatedBy_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID_CreatedBy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                ' As with AcademicYear, SimpleView adds no condition, so under Default this
                ' field is always visible.
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.SimpleView Then
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Tags are kept as a single string of up to 4000 characters. This view model neither
    ''' splits nor parses them.
    ''' </summary>
    <VSEditor("tblDLInvoice", "Tags", MaxLength:=4000)>
    Public ReadOnly Property InvoiceTransID_Tags As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(Tags Value)"
            Return Me.InvoiceTransID_DLInvoiceLK?.Tags
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_Tags_Label As String
        Get
            Dim dsc As String = ""
            If Me.UserGetLabelDsc("InvoiceTransID_Tags", dsc) Then Return dsc
            Return XperiosLanguage.GetLanguageString("Tags", "Tags")
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_Tags_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.SimpleView Then
                        ' Hidden in SimpleView when Tags is empty or Nothing, because of VB's
                        ' = "" rule.
                        If (Me.InvoiceTransID_Tags = "") Then Return False
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region


    ''' <summary>
    ''' Overridden to return TransNo alone, with no line number appended.
    ''' </summary>
    Public Overrides ReadOnly Property TransNoLineNo As String
        Get
            Return Me.TransNo
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Adds nothing to the base load. The override only makes this class the place where that
    ''' behaviour would be changed.
    ''' </summary>
    Public Overrides Function EnsureLedgerItemLoadedAsync() As Task(Of ServerReplyContext)
        Return MyBase.EnsureLedgerItemLoadedAsync
    End Function
End Class
