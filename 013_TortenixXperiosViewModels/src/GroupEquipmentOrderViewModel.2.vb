' Exposes read-only, display-ready views of fields from a related invoice record and from a group
' equipment record for the group equipment order screen. Each field usually comes as a set of
' properties: the raw value, sometimes a formatted text, a caption and a visibility flag. Raw
' values are read through the lookup view models `InvoiceTransID_DLInvoiceLK` and
' `GroupEquipment_GroupEquipmentLK`. In design mode the raw values are fixed samples instead.
' Captions, formatting and visibility each first ask a user hook keyed by the property name
' (without its suffix), and fall back to built-in rules only when the hook gives no answer.
' Because every property is recomputed on each read, the results always follow the current lookup
' and the current `ViewMode`.
Imports Tortenix.Xperios.Core

Partial Public Class GroupEquipmentOrderViewModel

    ''' <summary>
    ''' Visibility follows the same three-step rule used throughout this class: an explicit `Hide`
    ''' or `Show` from the user hook wins outright. With no preference, the field is shown in every
    ''' mode except `ViewTransaction`, where it is hidden when `TransNo` is 0, so an empty number is
    ''' not displayed on a read-only view.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_TransNo_Visible As Boolean
        Get
            ' The key passed to the hook is the property name without its `_Visible` suffix, which
            ' is how one field's visibility is told apart from another's.
            Dim crv = UserCodeCheckVisibility("InvoiceTransID_TransNo")
            Select Case crv
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                ' `Notspecified` means the hook had no opinion, so the built-in value test below
                ' decides.
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.ViewTransaction Then
                        If Me.InvoiceTransID_TransNo = 0 Then Return False
                        Return True
                    End If
                    Return True
            End Select
            ' Reached only for an enum value not handled above, in which case the field is hidden.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Returns the invoice's transaction date from the lookup. When no invoice is linked, `Nothing`
    ''' becomes the default `Date` (midnight, 1 January 0001) rather than a null.
    ''' </summary>
    <VSEditor("tblDLInvoice", "TransDate")>
    Public ReadOnly Property InvoiceTransID_TransDate As Date
        Get
            If IsDesignMode Then
                ' The designer gets a fixed sample date so layouts can be previewed without a data
                ' source or lookup.
                Return CDate("01-Jan-2000")
            Else
                Dim RLK As LKDLInvoiceViewModel = Me.InvoiceTransID_DLInvoiceLK
                If RLK Is Nothing Then Return Nothing
                Return RLK.TransDate
            End If
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_TransDate_Formatted As String
        Get
            Dim rtn As String = ""
            If UserGetFormattedValue("InvoiceTransID_TransDate", rtn) = True Then Return rtn
            ' Formatting falls back to the `dd-MMM-yy` pattern in the current UI culture. For
            ' example, 5 March 2021 under an English UI culture gives "05-Mar-21"; a missing
            ' invoice would show the 0001 default date, formatted the same way.
            Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", InvoiceTransID_TransDate)
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_TransDate_Label As String
        Get
            Dim rtn As String = ""
            ' A caption from the label hook takes priority; otherwise the language lookup is asked
            ' for the "TransDate" key, passing "Trans Date" as the second argument.
            If UserGetLabelDsc("InvoiceTransID_TransDate", rtn) = True Then Return rtn
            Return XperiosLanguage.GetLanguageString("TransDate", "Trans Date")
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_TransDate_Visible As Boolean
        Get
            Dim crv = UserCodeCheckVisibility("InvoiceTransID_TransDate")
            Select Case crv
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.ViewTransaction Then
                        ' In VB, comparing a `Date` to `Nothing` tests for the default date, so a
                        ' transaction view hides this field when no invoice is linked or the date
                        ' was never set.
                        If Me.InvoiceTransID_TransDate = Nothing Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Returns the invoice's debtor key. With no linked invoice, `Nothing` yields the default
    ''' `Guid` value instead of null, so callers cannot tell "no invoice" apart by a null check.
    ''' </summary>
    <VSEditor("tblDLInvoice", "Debtor")>
    Public ReadOnly Property InvoiceTransID_Debtor As Guid
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim RLK As LKDLInvoiceViewModel = Me.InvoiceTransID_DLInvoiceLK
                If RLK Is Nothing Then Return Nothing
                Return RLK.Debtor
            End If
        End Get
    End Property


    ''' <summary>
    ''' Only a caption and a visibility flag accompany this key field; the raw `Guid` is exposed as
    ''' is.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_Debtor_Label As String
        Get
            Dim rtn As String = ""
            If UserGetLabelDsc("InvoiceTransID_Debtor", rtn) = True Then Return rtn
            Return XperiosLanguage.GetLanguageString("Debtor", "Debtor")
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_Debtor_Visible As Boolean
        Get
            Dim crv = UserCodeCheckVisibility("InvoiceTransID_Debtor")
            Select Case crv
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Both branches return `True`, so with no hook preference the debtor field is
                    ' visible in every view mode, whatever its value.
                    If Me.ViewMode = ViewModeEnum.ViewTransaction Then Return True
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblDLInvoice", "TransValue")>
    Public ReadOnly Property InvoiceTransID_TransValue As Decimal
        Get
            If IsDesignMode Then
                ' A sample amount of 1 is shown in design mode.
                Return 1
            Else
                Dim RLK As LKDLInvoiceViewModel = Me.InvoiceTransID_DLInvoiceLK
                ' A missing invoice yields 0 here, because `Nothing` converts to the `Decimal`
                ' default.
                If RLK Is Nothing Then Return Nothing
                Return RLK.TransValue
            End If
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_TransValue_Formatted As String
        Get
            Dim rtn As String = ""
            If UserGetFormattedValue("InvoiceTransID_TransValue", rtn) = True Then Return rtn
            ' `{0:c}` is formatted without an explicit provider, so it follows the thread's
            ' current culture, not the UI culture used for the date. For example, 12.5 under en-GB
            ' gives "£12.50".
            Return String.Format("{0:c}", InvoiceTransID_TransValue)
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_TransValue_Label As String
        Get
            Dim rtn As String = ""
            If UserGetLabelDsc("InvoiceTransID_TransValue", rtn) = True Then Return rtn
            Return XperiosLanguage.GetLanguageString("TransValue", "Trans Value")
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_TransValue_Visible As Boolean
        Get
            Dim crv = UserCodeCheckVisibility("InvoiceTransID_TransValue")
            Select Case crv
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.ViewTransaction Then
                        ' Comparing a `Decimal` to `Nothing` tests for zero, so in a transaction
                        ' view a genuine zero value is hidden exactly like a missing invoice.
                        If Me.InvoiceTransID_TransValue = Nothing Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblDLInvoice", "PaidValue")>
    Public ReadOnly Property InvoiceTransID_PaidValue As Decimal
        Get
            If IsDesignMode Then
                Return 1
            Else
                Dim RLK As LKDLInvoiceViewModel = Me.InvoiceTransID_DLInvoiceLK
                If RLK Is Nothing Then Return Nothing
                ' The paid amount comes straight from the linked invoice lookup, with no
                ' calculation here.
                Return RLK.PaidValue
            End If
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_PaidValue_Formatted As String
        Get
            Dim rtn As String = ""
            If UserGetFormattedValue("InvoiceTransID_PaidValue", rtn) = True Then Return rtn
            ' Uses the same current-culture currency pattern as the transaction value, so both
            ' amounts line up in format.
            Return String.Format("{0:c}", InvoiceTransID_PaidValue)
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_PaidValue_Label As String
        Get
            Dim rtn As String = ""
            If UserGetLabelDsc("InvoiceTransID_PaidValue", rtn) = True Then Return rtn
            Return XperiosLanguage.GetLanguageString("PaidValue", "Paid Value")
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_PaidValue_Visible As Boolean
        Get
            Dim crv = UserCodeCheckVisibility("InvoiceTransID_PaidValue")
            Select Case crv
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.ViewTransaction Then
                        ' An invoice with nothing paid yet (`PaidValue` 0) therefore has this
                        ' field hidden when viewing a transaction, but shown in other modes.
                        If Me.InvoiceTransID_PaidValue = Nothing Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The status is a one-character code whose known values are decoded by
    ''' `InvoiceTransID_Status_Formatted` below.
    ''' </summary>
    <VSEditor("tblDLInvoice", "Status", MaxLength:=1)>
    Public ReadOnly Property InvoiceTransID_Status As String
        Get
            If IsDesignMode Then
                Return "D"
            Else
                Dim RLK As LKDLInvoiceViewModel = Me.InvoiceTransID_DLInvoiceLK
                ' For a string, a missing invoice returns a real null reference, unlike the
                ' value-type fields above.
                If RLK Is Nothing Then Return Nothing
                Return RLK.Status
            End If
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_Status_Formatted As String
        Get
            Dim rtn As String = ""
            If UserGetFormattedValue("InvoiceTransID_Status", rtn) = True Then Return rtn
            ' This guard turns a missing invoice or a null status into empty text before the code
            ' is matched.
            If Me.InvoiceTransID_Status Is Nothing Then Return ""

            ' Maps each known code to display text. For example, "P" gives "Pending", and any
            ' unrecognised code gives empty text rather than the raw code.
            Select Case Me.InvoiceTransID_Status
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
            Dim rtn As String = ""
            If UserGetLabelDsc("InvoiceTransID_Status", rtn) = True Then Return rtn
            Return XperiosLanguage.GetLanguageString("Status", "Status")
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_Status_Visible As Boolean
        Get
            Dim crv = UserCodeCheckVisibility("InvoiceTransID_Status")
            Select Case crv
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.ViewTransaction Then
                        ' VB string equality treats `Nothing` as equal to "", so this single test
                        ' hides the status both when it is blank and when no invoice is linked.
                        If Me.InvoiceTransID_Status = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Visibility for one status option rests only on the hook: there is no view-mode or value
    ''' test, and `Notspecified` shows it.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_Status_Disputed_Visible As Boolean
        Get
            Dim crv = UserCodeCheckVisibility("InvoiceTransID_Status_Disputed")
            Select Case crv
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified : Return True
            End Select
            ' Any other hook result hides the option, matching the fallback used by the
            ' field-level flags.
            Return False
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_Status_Normal_Visible As Boolean
        Get
            Dim crv = UserCodeCheckVisibility("InvoiceTransID_Status_Normal")
            Select Case crv
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_Status_Pending_Visible As Boolean
        Get
            Dim crv = UserCodeCheckVisibility("InvoiceTransID_Status_Pending")
            Select Case crv
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_Status_Review_Visible As Boolean
        Get
            Dim crv = UserCodeCheckVisibility("InvoiceTransID_Status_Review")
            Select Case crv
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The order number text, up to 50 characters by its editor attribute, read from the linked
    ''' invoice.
    ''' </summary>
    <VSEditor("tblDLInvoice", "OrderNo", MaxLength:=50)>
    Public ReadOnly Property InvoiceTransID_OrderNo As String
        Get
            If IsDesignMode Then
                Return "(OrderNo Value)"
            Else
                Dim RLK As LKDLInvoiceViewModel = Me.InvoiceTransID_DLInvoiceLK
                If RLK Is Nothing Then Return Nothing
                Return RLK.OrderNo
            End If
        End Get
    End Property

    ''' <summary>
    ''' The fallback caption for order numbers is "Order No".
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_OrderNo_Label As String
        Get
            Dim rtn As String = ""
            If UserGetLabelDsc("InvoiceTransID_OrderNo", rtn) = True Then Return rtn
            Return XperiosLanguage.GetLanguageString("OrderNo", "Order No")
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_OrderNo_Visible As Boolean
        Get
            Dim crv = UserCodeCheckVisibility("InvoiceTransID_OrderNo")
            Select Case crv
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.ViewTransaction Then
                        ' As with status, this hides a blank order number and a missing invoice
                        ' alike when viewing a transaction.
                        If Me.InvoiceTransID_OrderNo = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The invoice heading text, up to 255 characters, has the same design-mode, lookup and null
    ''' behaviour as the other string fields.
    ''' </summary>
    <VSEditor("tblDLInvoice", "InvoiceHeading", MaxLength:=255)>
    Public ReadOnly Property InvoiceTransID_InvoiceHeading As String
        Get
            If IsDesignMode Then
                Return "(InvoiceHeading Value)"
            Else
                Dim RLK As LKDLInvoiceViewModel = Me.InvoiceTransID_DLInvoiceLK
                If RLK Is Nothing Then Return Nothing
                Return RLK.InvoiceHeading
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_InvoiceHeading_Label As String
        Get
            Dim rtn As String = ""
            If UserGetLabelDsc("InvoiceTransID_InvoiceHeading", rtn) = True Then Return rtn
            Return XperiosLanguage.GetLanguageString("InvoiceHeading", "Invoice Heading")
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_InvoiceHeading_Visible As Boolean
        Get
            Dim crv = UserCodeCheckVisibility("InvoiceTransID_InvoiceHeading")
            Select Case crv
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.ViewTransaction Then
                        ' A blank or missing heading is hidden only in `ViewTransaction`; the
                        ' other modes show it whatever its content.
                        If Me.InvoiceTransID_InvoiceHeading = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The academic year key; a missing invoice yields the default `Guid`, as for the debtor.
    ''' </summary>
    <VSEditor("tblDLInvoice", "AcademicYear")>
    Public ReadOnly Property InvoiceTransID_AcademicYear As Guid
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim RLK As LKDLInvoiceViewModel = Me.InvoiceTransID_DLInvoiceLK
                If RLK Is Nothing Then Return Nothing
                Return RLK.AcademicYear
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_AcademicYear_Label As String
        Get
            Dim rtn As String = ""
            If UserGetLabelDsc("InvoiceTransID_AcademicYear", rtn) = True Then Return rtn
            Return XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_AcademicYear_Visible As Boolean
        Get
            Dim crv = UserCodeCheckVisibility("InvoiceTransID_AcademicYear")
            Select Case crv
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    ' As with the debtor key, both branches show the field, so only the hook can
                    ' hide it.
                    If Me.ViewMode = ViewModeEnum.ViewTransaction Then Return True
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Unlike the academic year, the term is a nullable `Guid`, so a missing invoice or an unset
    ''' term both come back as null.
    ''' </summary>
    <VSEditor("tblDLInvoice", "AcademicYearTerm")>
    Public ReadOnly Property InvoiceTransID_AcademicYearTerm As System.Guid?
        Get
            If IsDesignMode Then
                ' Design mode returns a non-null sample, so the field always appears when
                ' previewed in the designer.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim RLK As LKDLInvoiceViewModel = Me.InvoiceTransID_DLInvoiceLK
                If RLK Is Nothing Then Return Nothing
                Return RLK.AcademicYearTerm
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_AcademicYearTerm_Label As String
        Get
            Dim rtn As String = ""
            If UserGetLabelDsc("InvoiceTransID_AcademicYearTerm", rtn) = True Then Return rtn
            Return XperiosLanguage.GetLanguageString("AcademicYearTerm", "Academic Year Term")
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_AcademicYearTerm_Visible As Boolean
        Get
            Dim crv = UserCodeCheckVisibility("InvoiceTransID_AcademicYearTerm")
            Select Case crv
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.ViewTransaction Then
                        ' A nullable can be tested with `Is Nothing`, so only an absent term is
                        ' hidden; any actual key counts as present.
                        If Me.InvoiceTransID_AcademicYearTerm Is Nothing Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The invoice type is stored as a byte, and the formatted property below compares it with
    ''' `DLInvoiceModel.InvoiceTypeEnum` members.
    ''' </summary>
    <VSEditor("tblDLInvoice", "InvoiceType")>
    Public ReadOnly Property InvoiceTransID_InvoiceType As Byte
        Get
            If IsDesignMode Then
                Return 1
            Else
                Dim RLK As LKDLInvoiceViewModel = Me.InvoiceTransID_DLInvoiceLK
                ' A missing invoice gives the byte 0, which is then passed through the same
                ' mapping as a real type.
                If RLK Is Nothing Then Return Nothing
                Return RLK.InvoiceType
            End If
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_InvoiceType_Formatted As String
        Get
            Dim rtn As String = ""
            If UserGetFormattedValue("InvoiceTransID_InvoiceType", rtn) = True Then Return rtn
            ' Each byte is compared with the enum members in turn. A value matching a member
            ' returns its display text (the exam session type, for example, reads "Exams
            ' Sessions"), and a byte matching none of them gives empty text.
            Select Case Me.InvoiceTransID_InvoiceType
                Case DLInvoiceModel.InvoiceTypeEnum.YearlyInvoice : Return "Yearly Invoice"
                Case DLInvoiceModel.InvoiceTypeEnum.AuditionInvoice : Return "Audition"
                Case DLInvoiceModel.InvoiceTypeEnum.EventInvoice : Return "Event"
                Case DLInvoiceModel.InvoiceTypeEnum.StudyInvoice : Return "Study"
                Case DLInvoiceModel.InvoiceTypeEnum.ExamSessionInvoice : Return "Exams Sessions"
                Case DLInvoiceModel.InvoiceTypeEnum.ResourcePurchase : Return "Resource Purchase"
                Case DLInvoiceModel.InvoiceTypeEnum.TermlyInvoice : Return "Termly Invoice"
                Case Else : Return ""
            End Select
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_InvoiceType_Label As String
        Get
            Dim rtn As String = ""
            If UserGetLabelDsc("InvoiceTransID_InvoiceType", rtn) = True Then Return rtn
            Return XperiosLanguage.GetLanguageString("InvoiceType", "Invoice Type")
        End Get
    End Property
    ''' <summary>
    ''' No value test applies here: when the hook gives no preference, the type field is shown in
    ''' every mode.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_InvoiceType_Visible As Boolean
        Get
            Dim crv = UserCodeCheckVisibility("InvoiceTransID_InvoiceType")
            Select Case crv
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.ViewTransaction Then Return True
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' These per-type flags repeat the status-option pattern: each invoice type option can be
    ''' hidden through its own hook key, and is shown by default.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_InvoiceType_YearlyInvoice_Visible As Boolean
        Get
            Dim crv = UserCodeCheckVisibility("InvoiceTransID_InvoiceType_YearlyInvoice")
            Select Case crv
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_InvoiceType_AuditionInvoice_Visible As Boolean
        Get
            Dim crv = UserCodeCheckVisibility("InvoiceTransID_InvoiceType_AuditionInvoice")
            Select Case crv
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_InvoiceType_EventInvoice_Visible As Boolean
        Get
            Dim crv = UserCodeCheckVisibility("InvoiceTransID_InvoiceType_EventInvoice")
            Select Case crv
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_InvoiceType_StudyInvoice_Visible As Boolean
        Get
            Dim crv = UserCodeCheckVisibility("InvoiceTransID_InvoiceType_StudyInvoice")
            Select Case crv
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_InvoiceType_ExamSessionInvoice_Visible As Boolean
        Get
            Dim crv = UserCodeCheckVisibility("InvoiceTransID_InvoiceType_ExamSessionInvoice")
            Select Case crv
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_InvoiceType_ResourcePurchase_Visible As Boolean
        Get
            Dim crv = UserCodeCheckVisibility("InvoiceTransID_InvoiceType_ResourcePurchase")
            Select Case crv
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_InvoiceType_TermlyInvoice_Visible As Boolean
        Get
            Dim crv = UserCodeCheckVisibility("InvoiceTransID_InvoiceType_TermlyInvoice")
            Select Case crv
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The payment schedule key is nullable, so it follows the same null rules as the academic year
    ''' term.
    ''' </summary>
    <VSEditor("tblDLInvoice", "PaymentSchedule")>
    Public ReadOnly Property InvoiceTransID_PaymentSchedule As System.Guid?
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim RLK As LKDLInvoiceViewModel = Me.InvoiceTransID_DLInvoiceLK
                If RLK Is Nothing Then Return Nothing
                Return RLK.PaymentSchedule
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_PaymentSchedule_Label As String
        Get
            Dim rtn As String = ""
            If UserGetLabelDsc("InvoiceTransID_PaymentSchedule", rtn) = True Then Return rtn
            Return XperiosLanguage.GetLanguageString("PaymentSchedule", "Payment Schedule")
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_PaymentSchedule_Visible As Boolean
        Get
            Dim crv = UserCodeCheckVisibility("InvoiceTransID_PaymentSchedule")
            Select Case crv
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.ViewTransaction Then
                        ' When viewing a transaction, an invoice without a payment schedule has
                        ' this field hidden; every other mode shows it.
                        If Me.InvoiceTransID_PaymentSchedule Is Nothing Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The key of the record's creator; like the other non-nullable keys, a missing invoice gives
    ''' the default `Guid`.
    ''' </summary>
    <VSEditor("tblDLInvoice", "CreatedBy")>
    Public ReadOnly Property InvoiceTransID_CreatedBy As Guid
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim RLK As LKDLInvoiceViewModel = Me.InvoiceTransID_DLInvoiceLK
                If RLK Is Nothing Then Return Nothing
                Return RLK.CreatedBy
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_CreatedBy_Label As String
        Get
            Dim rtn As String = ""
            If UserGetLabelDsc("InvoiceTransID_CreatedBy", rtn) = True Then Return rtn
            Return XperiosLanguage.GetLanguageString("CreatedBy", "Created By")
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_CreatedBy_Visible As Boolean
        Get
            Dim crv = UserCodeCheckVisibility("InvoiceTransID_CreatedBy")
            Select Case crv
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    ' As with the other non-nullable keys, there is no emptiness test, so the
                    ' field shows unless the hook hides it.
                    If Me.ViewMode = ViewModeEnum.ViewTransaction Then Return True
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Tags are free text of up to 4000 characters, read from the invoice without any parsing here.
    ''' </summary>
    <VSEditor("tblDLInvoice", "Tags", MaxLength:=4000)>
    Public ReadOnly Property InvoiceTransID_Tags As String
        Get
            If IsDesignMode Then
                Return "(Tags Value)"
            Else
                Dim RLK As LKDLInvoiceViewModel = Me.InvoiceTransID_DLInvoiceLK
                If RLK Is Nothing Then Return Nothing
                Return RLK.Tags
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_Tags_Label As String
        Get
            Dim rtn As String = ""
            If UserGetLabelDsc("InvoiceTransID_Tags", rtn) = True Then Return rtn
            Return XperiosLanguage.GetLanguageString("Tags", "Tags")
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_Tags_Visible As Boolean
        Get
            Dim crv = UserCodeCheckVisibility("InvoiceTransID_Tags")
            Select Case crv
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.ViewTransaction Then
                        ' Empty or missing tags are hidden in `ViewTransaction` through the same
                        ' `Nothing`-equals-"" string comparison.
                        If Me.InvoiceTransID_Tags = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' This property reads from the group equipment lookup instead of the invoice lookup, so its
    ''' value depends on which equipment is linked, not on the invoice.
    ''' </summary>
    <VSEditor("tblGroupEquipment", "GroupEquipmentDsc", MaxLength:=50)>
    Public ReadOnly Property GroupEquipment_GroupEquipmentDsc As String
        Get
            If IsDesignMode Then
                Return "(GroupEquipmentDsc Value)"
            Else
                Dim RLK As LKGroupEquipmentViewModel = Me.GroupEquipment_GroupEquipmentLK
                ' With no equipment linked, the description is null rather than empty text.
                If RLK Is Nothing Then Return Nothing
                Return RLK.GroupEquipmentDsc
            End If
        End Get
    End Property

    Public ReadOnly Property GroupEquipment_GroupEquipmentDsc_Label As String
        Get
            Dim rtn As String = ""
            If UserGetLabelDsc("GroupEquipment_GroupEquipmentDsc", rtn) = True Then Return rtn
            ' The fallback caption is "Group Equipment", not a spaced form of the column name,
            ' unless the label hook supplies its own caption.
            Return XperiosLanguage.GetLanguageString("GroupEquipmentDsc", "Group Equipment")
        End Get
    End Property

End Class
