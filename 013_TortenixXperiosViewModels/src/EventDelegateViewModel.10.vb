' Read-only view-model properties expose fields of a linked deposit invoice
' (DepositInvoiceTransID_DLInvoiceLK) and a linked event (EventID_EventLK) to the UI. Each field
' can have up to four companions. The value getter returns a placeholder in design mode and
' otherwise reads the lookup object through ?. operators. The _Label getter lets UserGetLabelDsc
' override the text before falling back to XperiosLanguage, and the _Formatted getter lets
' UserGetFormattedValue override before a built-in format applies. The _Visible getter asks
' UserCodeCheckVisibility first; only a Notspecified answer triggers the built-in rule, which in
' Edit mode hides many empty fields. Nothing is cached: every getter recomputes on each read from
' the lookups, IsDesignMode and ViewMode.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.TortenixCoreEnums
Imports Tortenix.Xperios.Core.XperiosModuleEnums
Partial Public Class EventDelegateViewModel
#Region "Field Properties"

    ''' <summary>
    ''' The Disputed, Normal, Pending and Review flags carry no content rule of their own. Each is
    ''' shown unless the UserCodeCheckVisibility hook answers Hide for its key.
    ''' </summary>
    Public ReadOnly Property DepositInvoiceTransID_Status_Disputed_Visible As Boolean
        Get
            ' The key passed is the property name without the _Visible suffix. Renaming the
            ' property without changing this string would leave hook code keyed on the old name.
            Select Case UserCodeCheckVisibility("DepositInvoiceTransID_Status_Disputed")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            ' This line is reached only when the hook returns something other than Hide, Show or
            ' Notspecified, and that case hides the field.
            Return False
        End Get
    End Property
    ''' <summary>
    ''' This follows the same hook-only pattern as Disputed, under its own key.
    ''' </summary>
    Public ReadOnly Property DepositInvoiceTransID_Status_Normal_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DepositInvoiceTransID_Status_Normal")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' This follows the same hook-only pattern, keyed by "DepositInvoiceTransID_Status_Pending".
    ''' </summary>
    Public ReadOnly Property DepositInvoiceTransID_Status_Pending_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DepositInvoiceTransID_Status_Pending")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' This follows the same hook-only pattern, keyed by "DepositInvoiceTransID_Status_Review".
    ''' </summary>
    Public ReadOnly Property DepositInvoiceTransID_Status_Review_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DepositInvoiceTransID_Status_Review")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' The VSEditor attribute records table tblDLInvoice, column OrderNo and a MaxLength of 50 for
    ''' this value. The getter itself does not trim or check length.
    ''' </summary>
    <VSEditor("tblDLInvoice", "OrderNo", MaxLength:=50)>
    Public ReadOnly Property DepositInvoiceTransID_OrderNo As String
        Get
            ' The design-mode test runs first, so a designer shows the fixed text "(OrderNo
            ' Value)" and the lookup object is never read at design time.
            If IsDesignMode = True Then Return "(OrderNo Value)"
            ' The ?. operator yields Nothing when DepositInvoiceTransID_DLInvoiceLK is Nothing, so
            ' callers must accept a Nothing string as well as an empty one.
            Return DepositInvoiceTransID_DLInvoiceLK?.OrderNo
        End Get
    End Property
    Public ReadOnly Property DepositInvoiceTransID_OrderNo_Label As String
        Get
            Dim vsLabel As String = ""
            ' UserGetLabelDsc gets the first chance. When it returns True, whatever is then in
            ' vsLabel is returned as the label without consulting the language table, so an
            ' override that returns True but supplies no text gives "".
            If UserGetLabelDsc("DepositInvoiceTransID_OrderNo", vsLabel) = False Then

                ' This is the fallback when no override applies. The first argument is the lookup
                ' key and the second the default English text, here "Order No".
                vsLabel = XperiosLanguage.GetLanguageString("OrderNo", "Order No")
            End If
            Return vsLabel
        End Get
    End Property
    Public ReadOnly Property DepositInvoiceTransID_OrderNo_Visible As Boolean
        Get
            ' Only a Notspecified answer reaches the built-in rule below, so a hook returning Show
            ' keeps the field visible even when it is empty.
            Select Case UserCodeCheckVisibility("DepositInvoiceTransID_OrderNo")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In any view mode other than Edit the field is always shown; only Edit mode
                    ' hides empty content.
                    If ViewMode = ViewModeEnum.Edit Then
                        ' In VB a Nothing string compares equal to "". This test therefore hides
                        ' the field both when OrderNo is blank and when the invoice lookup is
                        ' Nothing. For example, a missing invoice in Edit mode gives False, while
                        ' OrderNo "A1" gives True.
                        If DepositInvoiceTransID_OrderNo = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' The attribute records column InvoiceHeading with a MaxLength of 255. Like OrderNo, the value
    ''' is read straight from the invoice lookup.
    ''' </summary>
    <VSEditor("tblDLInvoice", "InvoiceHeading", MaxLength:=255)>
    Public ReadOnly Property DepositInvoiceTransID_InvoiceHeading As String
        Get
            If IsDesignMode = True Then Return "(InvoiceHeading Value)"
            ' This returns Nothing when there is no invoice lookup, which the Visible rule below
            ' treats the same as "".
            Return DepositInvoiceTransID_DLInvoiceLK?.InvoiceHeading
        End Get
    End Property
    Public ReadOnly Property DepositInvoiceTransID_InvoiceHeading_Label As String
        Get
            Dim vsLabel As String = ""
            ' The override-then-language pattern is the same as for OrderNo; the default text is
            ' "Invoice Heading".
            If UserGetLabelDsc("DepositInvoiceTransID_InvoiceHeading", vsLabel) = False Then

                vsLabel = XperiosLanguage.GetLanguageString("InvoiceHeading", "Invoice Heading")
            End If
            Return vsLabel
        End Get
    End Property
    Public ReadOnly Property DepositInvoiceTransID_InvoiceHeading_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DepositInvoiceTransID_InvoiceHeading")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then
                        ' In Edit mode the heading is hidden when it is empty or Nothing, and
                        ' shown otherwise.
                        If DepositInvoiceTransID_InvoiceHeading = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property
    <VSEditor("tblDLInvoice", "AcademicYear")>
    Public ReadOnly Property DepositInvoiceTransID_AcademicYear As System.Guid
        Get
            If IsDesignMode = True Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' AcademicYear is declared as a non-nullable Guid, unlike AcademicYearTerm. Its
            ' Visible rule therefore has no Nothing test.
            Return DepositInvoiceTransID_DLInvoiceLK?.AcademicYear
        End Get
    End Property
    Public ReadOnly Property DepositInvoiceTransID_AcademicYear_Label As String
        Get
            Dim vsLabel As String = ""
            If UserGetLabelDsc("DepositInvoiceTransID_AcademicYear", vsLabel) = False Then

                vsLabel = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return vsLabel
        End Get
    End Property
    Public ReadOnly Property DepositInvoiceTransID_AcademicYear_Visible As Boolean
        Get
            ' The hook can still hide or force-show this field. Without a hook answer it is
            ' displayed in every view mode.
            Select Case UserCodeCheckVisibility("DepositInvoiceTransID_AcademicYear")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so the Edit/other split has no effect on
                    ' AcademicYear. Only the hook can hide it.
                    If ViewMode = ViewModeEnum.Edit Then
                        'Display
                        Return True
                    Else
                        'Display
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property
    <VSEditor("tblDLInvoice", "AcademicYearTerm")>
    Public ReadOnly Property DepositInvoiceTransID_AcademicYearTerm As System.Nullable(Of System.Guid)
        Get
            If IsDesignMode = True Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The term is a Nullable(Of Guid), so a missing lookup and an invoice without a term
            ' both come back as Nothing.
            Return DepositInvoiceTransID_DLInvoiceLK?.AcademicYearTerm
        End Get
    End Property
    Public ReadOnly Property DepositInvoiceTransID_AcademicYearTerm_Label As String
        Get
            Dim vsLabel As String = ""
            If UserGetLabelDsc("DepositInvoiceTransID_AcademicYearTerm", vsLabel) = False Then

                vsLabel = XperiosLanguage.GetLanguageString("AcademicYearTerm", "Academic Year Term")
            End If
            Return vsLabel
        End Get
    End Property
    Public ReadOnly Property DepositInvoiceTransID_AcademicYearTerm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DepositInvoiceTransID_AcademicYearTerm")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then
                        ' In Edit mode the field is hidden when there is no term or no invoice
                        ' lookup. Any term value present shows it.
                        If DepositInvoiceTransID_AcademicYearTerm Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property
    <VSEditor("tblDLInvoice", "InvoiceType")>
    Public ReadOnly Property DepositInvoiceTransID_InvoiceType As System.Byte
        Get
            ' The design-mode value 1 makes the _Formatted property below render "Yearly Invoice"
            ' in the designer.
            If IsDesignMode = True Then Return 1
            ' InvoiceType is a Byte code. Its text form comes from
            ' DepositInvoiceTransID_InvoiceType_Formatted, not from this getter.
            Return DepositInvoiceTransID_DLInvoiceLK?.InvoiceType
        End Get
    End Property
    Public ReadOnly Property DepositInvoiceTransID_InvoiceType_Formatted As String
        Get
            Dim vsDsc As String = ""
            ' UserGetFormattedValue can supply the display text. The built-in code table below
            ' runs only when it returns False.
            If UserGetFormattedValue("DepositInvoiceTransID_InvoiceType", vsDsc) = False Then

                ' Select Case matches by value, so the listing order (2 and 14 placed last) does
                ' not matter. For example, a code of 15 gives "Exams Sessions" and a code of 2
                ' gives "Termly Invoice".
                Select Case DepositInvoiceTransID_InvoiceType
                    Case 1
                        vsDsc = "Yearly Invoice"
                    Case 11
                        vsDsc = "Audition"
                    Case 12
                        vsDsc = "Event"
                    Case 13
                        vsDsc = "Study"
                    Case 15
                        vsDsc = "Exams Sessions"
                    Case 16
                        vsDsc = "Resource Purchase"
                    Case 2
                        vsDsc = "Termly Invoice"
                    ' Code 14 and any code not listed, such as 3, both produce an empty display
                    ' text. Case 14 and Case Else give the same result.
                    Case 14
                        vsDsc = ""
                    Case Else
                        vsDsc = ""
                End Select
            End If
            Return vsDsc
        End Get
    End Property
    Public ReadOnly Property DepositInvoiceTransID_InvoiceType_Label As String
        Get
            Dim vsLabel As String = ""
            ' The label follows the usual override-then-language order, with default text "Invoice
            ' Type".
            If UserGetLabelDsc("DepositInvoiceTransID_InvoiceType", vsLabel) = False Then

                vsLabel = XperiosLanguage.GetLanguageString("InvoiceType", "Invoice Type")
            End If
            Return vsLabel
        End Get
    End Property
    Public ReadOnly Property DepositInvoiceTransID_InvoiceType_Visible As Boolean
        Get
            ' The InvoiceType field itself is shown in every mode unless the hook hides it,
            ' whatever code it holds.
            Select Case UserCodeCheckVisibility("DepositInvoiceTransID_InvoiceType")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then
                        'Display
                        Return True
                    Else
                        'Display
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' The per-type flags from YearlyInvoice through TermlyInvoice do not look at the current
    ''' InvoiceType. Each depends only on its own hook key and defaults to shown.
    ''' </summary>
    Public ReadOnly Property DepositInvoiceTransID_InvoiceType_YearlyInvoice_Visible As Boolean
        Get
            ' The key suffix here is YearlyInvoice, not the display text "Yearly Invoice". Hook
            ' code must use these exact key strings.
            Select Case UserCodeCheckVisibility("DepositInvoiceTransID_InvoiceType_YearlyInvoice")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property
    Public ReadOnly Property DepositInvoiceTransID_InvoiceType_AuditionInvoice_Visible As Boolean
        Get
            ' The Audition type flag is keyed "..._AuditionInvoice" and is shown unless the hook
            ' says Hide.
            Select Case UserCodeCheckVisibility("DepositInvoiceTransID_InvoiceType_AuditionInvoice")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property
    Public ReadOnly Property DepositInvoiceTransID_InvoiceType_EventInvoice_Visible As Boolean
        Get
            ' The Event type flag is keyed "..._EventInvoice" and is shown unless the hook says
            ' Hide.
            Select Case UserCodeCheckVisibility("DepositInvoiceTransID_InvoiceType_EventInvoice")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property
    Public ReadOnly Property DepositInvoiceTransID_InvoiceType_StudyInvoice_Visible As Boolean
        Get
            ' The Study type flag is keyed "..._StudyInvoice" and follows the same default-shown
            ' rule.
            Select Case UserCodeCheckVisibility("DepositInvoiceTransID_InvoiceType_StudyInvoice")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property
    Public ReadOnly Property DepositInvoiceTransID_InvoiceType_ExamSessionInvoice_Visible As Boolean
        Get
            ' The key uses ExamSessionInvoice, while code 15 displays as "Exams Sessions"; the two
            ' strings are independent of each other.
            Select Case UserCodeCheckVisibility("DepositInvoiceTransID_InvoiceType_ExamSessionInvoice")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property
    Public ReadOnly Property DepositInvoiceTransID_InvoiceType_ResourcePurchase_Visible As Boolean
        Get
            ' The Resource Purchase type flag is keyed "..._ResourcePurchase", without an Invoice
            ' suffix.
            Select Case UserCodeCheckVisibility("DepositInvoiceTransID_InvoiceType_ResourcePurchase")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property
    Public ReadOnly Property DepositInvoiceTransID_InvoiceType_TermlyInvoice_Visible As Boolean
        Get
            ' The Termly type flag, for code 2, is keyed "..._TermlyInvoice" and defaults to
            ' shown.
            Select Case UserCodeCheckVisibility("DepositInvoiceTransID_InvoiceType_TermlyInvoice")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property
    <VSEditor("tblDLInvoice", "PaymentSchedule")>
    Public ReadOnly Property DepositInvoiceTransID_PaymentSchedule As System.Nullable(Of System.Guid)
        Get
            If IsDesignMode = True Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' PaymentSchedule is nullable, so Nothing means either no invoice lookup or no
            ' schedule on the invoice.
            Return DepositInvoiceTransID_DLInvoiceLK?.PaymentSchedule
        End Get
    End Property
    Public ReadOnly Property DepositInvoiceTransID_PaymentSchedule_Label As String
        Get
            Dim vsLabel As String = ""
            If UserGetLabelDsc("DepositInvoiceTransID_PaymentSchedule", vsLabel) = False Then

                vsLabel = XperiosLanguage.GetLanguageString("PaymentSchedule", "Payment Schedule")
            End If
            Return vsLabel
        End Get
    End Property
    Public ReadOnly Property DepositInvoiceTransID_PaymentSchedule_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DepositInvoiceTransID_PaymentSchedule")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then
                        ' In Edit mode the schedule field is hidden when it is Nothing. Outside
                        ' Edit mode it is shown even when empty.
                        If DepositInvoiceTransID_PaymentSchedule Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property
    <VSEditor("tblDLInvoice", "CreatedBy")>
    Public ReadOnly Property DepositInvoiceTransID_CreatedBy As System.Guid
        Get
            If IsDesignMode = True Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' CreatedBy is a non-nullable Guid read from the invoice lookup. Its Visible rule has
            ' no emptiness test.
            Return DepositInvoiceTransID_DLInvoiceLK?.CreatedBy
        End Get
    End Property
    Public ReadOnly Property DepositInvoiceTransID_CreatedBy_Label As String
        Get
            Dim vsLabel As String = ""
            If UserGetLabelDsc("DepositInvoiceTransID_CreatedBy", vsLabel) = False Then

                vsLabel = XperiosLanguage.GetLanguageString("CreatedBy", "Created By")
            End If
            Return vsLabel
        End Get
    End Property
    Public ReadOnly Property DepositInvoiceTransID_CreatedBy_Visible As Boolean
        Get
            ' Without a hook answer, CreatedBy is displayed in both Edit and non-Edit modes.
            Select Case UserCodeCheckVisibility("DepositInvoiceTransID_CreatedBy")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then
                        'Display
                        Return True
                    Else
                        'Display
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' The attribute records column Tags with a MaxLength of 4000. The getter passes the stored
    ''' text through unchanged.
    ''' </summary>
    <VSEditor("tblDLInvoice", "Tags", MaxLength:=4000)>
    Public ReadOnly Property DepositInvoiceTransID_Tags As String
        Get
            If IsDesignMode = True Then Return "(Tags Value)"
            Return DepositInvoiceTransID_DLInvoiceLK?.Tags
        End Get
    End Property
    Public ReadOnly Property DepositInvoiceTransID_Tags_Label As String
        Get
            Dim vsLabel As String = ""
            If UserGetLabelDsc("DepositInvoiceTransID_Tags", vsLabel) = False Then

                vsLabel = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return vsLabel
        End Get
    End Property
    Public ReadOnly Property DepositInvoiceTransID_Tags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DepositInvoiceTransID_Tags")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then
                        ' Because a Nothing string equals "" in VB, Tags are hidden in Edit mode
                        ' when blank or when the invoice lookup is missing.
                        If DepositInvoiceTransID_Tags = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property
    <VSEditor("tblDLInvoice", "ExportedDate")>
    Public ReadOnly Property DepositInvoiceTransID_ExportedDate As System.Nullable(Of System.DateTime)
        Get
            If IsDesignMode = True Then Return CDate("01-Jan-2000")
            ' ExportedDate is nullable; Nothing covers both an invoice never marked exported and a
            ' missing lookup.
            Return DepositInvoiceTransID_DLInvoiceLK?.ExportedDate
        End Get
    End Property
    Public ReadOnly Property DepositInvoiceTransID_ExportedDate_Formatted As String
        Get
            Dim vsDsc As String = ""
            ' A hook-supplied text wins. Otherwise the date is formatted below, and the result
            ' stays "" when there is no date.
            If UserGetFormattedValue("DepositInvoiceTransID_ExportedDate", vsDsc) = False Then

                ' The HasValue guard leaves vsDsc as "" for a missing date instead of formatting
                ' an empty value. The empty Else branch does nothing.
                If DepositInvoiceTransID_ExportedDate.HasValue Then
                    ' The "dd-MMM-yy" pattern uses the current UI culture for the month
                    ' abbreviation. Under an English culture the design-mode value 01-Jan-2000
                    ' renders as "01-Jan-00".
                    vsDsc = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DepositInvoiceTransID_ExportedDate)
                Else
                End If
            End If
            Return vsDsc
        End Get
    End Property
    Public ReadOnly Property DepositInvoiceTransID_ExportedDate_Label As String
        Get
            Dim vsLabel As String = ""
            If UserGetLabelDsc("DepositInvoiceTransID_ExportedDate", vsLabel) = False Then

                vsLabel = XperiosLanguage.GetLanguageString("ExportedDate", "Exported Date")
            End If
            Return vsLabel
        End Get
    End Property
    Public ReadOnly Property DepositInvoiceTransID_ExportedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DepositInvoiceTransID_ExportedDate")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then
                        ' In Edit mode the exported date is hidden when it is Nothing. In other
                        ' modes it is always shown.
                        If DepositInvoiceTransID_ExportedDate Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' From here on, the fields come from a second lookup, EventID_EventLK, mapped to table
    ''' tblEvent. They follow the same design-mode, label and visibility patterns.
    ''' </summary>
    <VSEditor("tblEvent", "EventDsc", MaxLength:=100)>
    Public ReadOnly Property EventID_EventDsc As String
        Get
            If IsDesignMode = True Then Return "(EventDsc Value)"
            ' This returns Nothing when EventID_EventLK is Nothing, so an unset event leaves the
            ' description empty.
            Return EventID_EventLK?.EventDsc
        End Get
    End Property
    Public ReadOnly Property EventID_EventDsc_Label As String
        Get
            Dim vsLabel As String = ""
            ' The label key is "EventID_EventDsc"; the language default is the shorter text
            ' "Event".
            If UserGetLabelDsc("EventID_EventDsc", vsLabel) = False Then

                vsLabel = XperiosLanguage.GetLanguageString("EventDsc", "Event")
            End If
            Return vsLabel
        End Get
    End Property
    Public ReadOnly Property EventID_EventDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_EventDsc")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then
                        ' In Edit mode the event description is hidden when it is blank or when
                        ' there is no event lookup, since Nothing equals "" here.
                        If EventID_EventDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property
    <VSEditor("tblEvent", "CentreID")>
    Public ReadOnly Property EventID_CentreID As System.Guid
        Get
            If IsDesignMode = True Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' CentreID is a non-nullable Guid from the event lookup. The Visible rule below does
            ' not test its value.
            Return EventID_EventLK?.CentreID
        End Get
    End Property
    Public ReadOnly Property EventID_CentreID_Label As String
        Get
            Dim vsLabel As String = ""
            If UserGetLabelDsc("EventID_CentreID", vsLabel) = False Then

                ' The language fallback uses key "CentreID" with default text "Centre ID".
                vsLabel = XperiosLanguage.GetLanguageString("CentreID", "Centre ID")
            End If
            Return vsLabel
        End Get
    End Property
    Public ReadOnly Property EventID_CentreID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_CentreID")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches display the field, so CentreID is hidden only when the hook
                    ' returns Hide or an unexpected value.
                    If ViewMode = ViewModeEnum.Edit Then
                        'Display
                        Return True
                    Else
                        'Display
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property
    <VSEditor("tblEvent", "VenueDsc", MaxLength:=255)>
    Public ReadOnly Property EventID_VenueDsc As String
        Get
            If IsDesignMode = True Then Return "(VenueDsc Value)"
            ' The venue text is read from the event lookup and is Nothing when that lookup is
            ' missing.
            Return EventID_EventLK?.VenueDsc
        End Get
    End Property
    Public ReadOnly Property EventID_VenueDsc_Label As String
        Get
            Dim vsLabel As String = ""
            If UserGetLabelDsc("EventID_VenueDsc", vsLabel) = False Then

                ' The label default is "Venue", even though the column is named VenueDsc.
                vsLabel = XperiosLanguage.GetLanguageString("VenueDsc", "Venue")
            End If
            Return vsLabel
        End Get
    End Property
    Public ReadOnly Property EventID_VenueDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_VenueDsc")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then
                        ' In Edit mode the venue is hidden when it is blank or when there is no
                        ' event lookup.
                        If EventID_VenueDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property
    <VSEditor("tblEvent", "VenueRoom")>
    Public ReadOnly Property EventID_VenueRoom As System.Nullable(Of System.Guid)
        Get
            If IsDesignMode = True Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' VenueRoom is nullable, so Nothing marks either no room on the event or no event
            ' lookup.
            Return EventID_EventLK?.VenueRoom
        End Get
    End Property
    Public ReadOnly Property EventID_VenueRoom_Label As String
        Get
            Dim vsLabel As String = ""
            If UserGetLabelDsc("EventID_VenueRoom", vsLabel) = False Then

                vsLabel = XperiosLanguage.GetLanguageString("VenueRoom", "Venue Room")
            End If
            Return vsLabel
        End Get
    End Property
    Public ReadOnly Property EventID_VenueRoom_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_VenueRoom")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then
                        ' In Edit mode a Nothing room hides the field. Any room value present
                        ' shows it.
                        If EventID_VenueRoom Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property
    <VSEditor("tblEvent", "StartDate")>
    Public ReadOnly Property EventID_StartDate As System.DateTime
        Get
            If IsDesignMode = True Then Return CDate("01-Jan-2000")
            ' StartDate is a non-nullable DateTime, unlike ExportedDate. The Visible rule
            ' therefore compares it to Date.MinValue instead of testing for Nothing.
            Return EventID_EventLK?.StartDate
        End Get
    End Property
    Public ReadOnly Property EventID_StartDate_Formatted As String
        Get
            Dim vsDsc As String = ""
            If UserGetFormattedValue("EventID_StartDate", vsDsc) = False Then

                ' There is no HasValue guard here because the type is not nullable, so some date
                ' text is always produced unless the hook overrides it.
                vsDsc = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventID_StartDate)
            End If
            Return vsDsc
        End Get
    End Property
    Public ReadOnly Property EventID_StartDate_Label As String
        Get
            Dim vsLabel As String = ""
            If UserGetLabelDsc("EventID_StartDate", vsLabel) = False Then

                vsLabel = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            End If
            Return vsLabel
        End Get
    End Property
    Public ReadOnly Property EventID_StartDate_Visible As Boolean
        Get
            ' The hook decides first. The Date.MinValue test below applies only when the hook
            ' returns Notspecified.
            Select Case UserCodeCheckVisibility("EventID_StartDate")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then
                        ' Date.MinValue serves as the "no date" marker in Edit mode. Any other
                        ' start date, such as the design-mode 01-Jan-2000, makes the field
                        ' visible.
                        If EventID_StartDate = Date.MinValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property
    <VSEditor("tblEvent", "EndDate")>
    Public ReadOnly Property EventID_EndDate As System.DateTime
        Get
            If IsDesignMode = True Then Return CDate("01-Jan-2000")
            ' EndDate mirrors StartDate as a non-nullable DateTime read from the event lookup.
            Return EventID_EventLK?.EndDate
        End Get
    End Property
    Public ReadOnly Property EventID_EndDate_Formatted As String
        Get
            Dim vsDsc As String = ""
            If UserGetFormattedValue("EventID_EndDate", vsDsc) = False Then

                ' The end date is formatted with the same "dd-MMM-yy" pattern and UI culture as
                ' the start date, so the two always render alike.
                vsDsc = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventID_EndDate)
            End If
            Return vsDsc
        End Get
    End Property
    Public ReadOnly Property EventID_EndDate_Label As String
        Get
            Dim vsLabel As String = ""
            If UserGetLabelDsc("EventID_EndDate", vsLabel) = False Then

                ' The label uses the override-then-language order with default text "End Date".
                vsLabel = XperiosLanguage.GetLanguageString("EndDate", "End Date")
            End If
            Return vsLabel
        End Get
    End Property
#End Region


End Class
