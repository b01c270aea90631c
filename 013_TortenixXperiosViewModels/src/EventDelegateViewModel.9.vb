' Provides read-only display properties for the fields of two invoice records, reached through the
' InvoiceTransID_DLInvoiceLK and DepositInvoiceTransID_DLInvoiceLK lookup properties. Each field
' has a value getter that returns a design-time placeholder or reads the looked-up record. It also
' has a label getter that asks the UserGetLabelDsc hook before falling back to XperiosLanguage,
' and a visibility getter that asks UserCodeCheckVisibility before applying a ViewMode rule. Some
' fields also have a formatted getter that asks UserGetFormattedValue before applying fixed
' formatting, and the label, visibility and formatted getters call the value getter, so each
' evaluation goes back through the lookup property. The class body is compiled only when
' ModelTarget is not defined, and in that case the imports bring in the Client namespace instead
' of DataProxy.
Imports Tortenix.Xperios.Core
#If ModelTarget Then
Imports Tortenix.Xperios.DataProxy
#Else
Imports Tortenix.Xperios.Client

#End If
Imports Tortenix.Xperios.Models

Partial Public Class EventDelegateViewModel
#If ModelTarget Then
#Else

    '# tblDLInvoice -------------------------------------------------------------


    <VSEditor("tblDLInvoice", "OrderNo", MaxLength:=50)>
    Public ReadOnly Property InvoiceTransID_OrderNo As String
        Get
            ' Design mode returns before the lookup is touched, so a designer sees bracketed
            ' placeholder text, and because the Visible getter reads this value, OrderNo counts as
            ' non-empty while designing.
            If IsDesignMode Then Return "(OrderNo Value)"
            ' Retrieve the LK_DLInvoice looked up record

            Dim Rec = Me.InvoiceTransID_DLInvoiceLK
            ' Check if anything was returned
            If Not Rec Is Nothing Then
                ' Retrieve the required field value of OrderNo
                Return Rec.OrderNo
            End If
            ' With no looked-up record the result is Nothing, which the Visible getter's
            ' comparison with an empty string treats as empty, since VB string equality treats
            ' Nothing and an empty string alike.
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_OrderNo_Label As String
        Get
            Dim lbl As String = ""
            ' UserGetLabelDsc receives the property name and lbl, and only when it returns False
            ' is the label taken from XperiosLanguage by the key OrderNo with Order No as the
            ' default text; every Label getter below keeps this hook-then-fallback order, so a
            ' user hook always takes precedence over the language table.
            If Not Me.UserGetLabelDsc(NameOf(InvoiceTransID_OrderNo), lbl) Then lbl = XperiosLanguage.GetLanguageString("OrderNo", "Order No")
            Return lbl
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_OrderNo_Visible As Boolean
        Get
            ' The user hook decides first, and Hide and Show are final; any result other than the
            ' three handled values falls through to the closing Return False, so an unexpected
            ' result hides the field.
            Select Case Me.UserCodeCheckVisibility(NameOf(InvoiceTransID_OrderNo))
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' Only in ReadRecord mode is an empty order number hidden; for example,
                        ' with no looked-up record the value is Nothing, compares equal to an
                        ' empty string and gives False, while every other view mode reaches Return
                        ' True below.
                        Case ViewMode.ReadRecord : Return (If(Me.InvoiceTransID_OrderNo = "", False, True))
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblDLInvoice", "InvoiceHeading", MaxLength:=255)>
    Public ReadOnly Property InvoiceTransID_InvoiceHeading As String
        Get
            ' Same placeholder pattern as OrderNo, so the heading counts as filled while
            ' designing.
            If IsDesignMode Then Return "(InvoiceHeading Value)"
            ' Retrieve the LK_DLInvoice looked up record

            Dim Rec = Me.InvoiceTransID_DLInvoiceLK
            ' Check if anything was returned
            If Not Rec Is Nothing Then
                ' Retrieve the required field value of InvoiceHeading
                Return Rec.InvoiceHeading
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_InvoiceHeading_Label As String
        Get
            Dim lbl As String = ""
            If Not Me.UserGetLabelDsc(NameOf(InvoiceTransID_InvoiceHeading), lbl) Then lbl = XperiosLanguage.GetLanguageString("InvoiceHeading", "Invoice Heading")
            Return lbl
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_InvoiceHeading_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(InvoiceTransID_InvoiceHeading))
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' The heading follows the same ReadRecord emptiness rule, and a Nothing
                        ' heading is treated as empty.
                        Case ViewMode.ReadRecord : Return (If(Me.InvoiceTransID_InvoiceHeading = "", False, True))
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblDLInvoice", "AcademicYear")>
    Public ReadOnly Property InvoiceTransID_AcademicYear As Guid
        Get
            ' AcademicYear is a non-nullable Guid, so design mode returns a fixed parsed
            ' placeholder GUID rather than text.
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Retrieve the LK_DLInvoice looked up record

            Dim Rec = Me.InvoiceTransID_DLInvoiceLK
            ' Check if anything was returned
            If Not Rec Is Nothing Then
                ' Retrieve the required field value of AcademicYear
                Return Rec.AcademicYear
            End If
            ' Because the property type is a non-nullable Guid, Nothing here converts to the
            ' type's default value instead of a null, so callers cannot tell a missing record from
            ' a record holding that default value.
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_AcademicYear_Label As String
        Get
            Dim lbl As String = ""
            If Not Me.UserGetLabelDsc(NameOf(InvoiceTransID_AcademicYear), lbl) Then lbl = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            Return lbl
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_AcademicYear_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(InvoiceTransID_AcademicYear))
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    ' The inner Select has no case at all, so when the hook leaves AcademicYear
                    ' unspecified it is always visible, even in ReadRecord with no record.
                    Select Case Me.ViewMode

                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblDLInvoice", "AcademicYearTerm")>
    Public ReadOnly Property InvoiceTransID_AcademicYearTerm As Guid?
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Retrieve the LK_DLInvoice looked up record

            Dim Rec = Me.InvoiceTransID_DLInvoiceLK
            ' Check if anything was returned
            If Not Rec Is Nothing Then
                ' Retrieve the required field value of AcademicYearTerm
                Return Rec.AcademicYearTerm
            End If
            ' Guid? lets Nothing stay a real null here, which is what the ReadRecord check in the
            ' Visible getter tests for.
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_AcademicYearTerm_Label As String
        Get
            Dim lbl As String = ""
            If Not Me.UserGetLabelDsc(NameOf(InvoiceTransID_AcademicYearTerm), lbl) Then lbl = XperiosLanguage.GetLanguageString("AcademicYearTerm", "Academic Year Term")
            Return lbl
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_AcademicYearTerm_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(InvoiceTransID_AcademicYearTerm))
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' In ReadRecord the term is shown only when a record exists and its
                        ' AcademicYearTerm has a value.
                        Case ViewMode.ReadRecord : Return (If(Me.InvoiceTransID_AcademicYearTerm Is Nothing, False, True))
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblDLInvoice", "InvoiceType")>
    Public ReadOnly Property InvoiceTransID_InvoiceType As Byte
        Get
            ' Design mode returns 1, which the Formatted getter maps to Yearly Invoice.
            If IsDesignMode Then Return 1
            ' Retrieve the LK_DLInvoice looked up record

            Dim Rec = Me.InvoiceTransID_DLInvoiceLK
            ' Check if anything was returned
            If Not Rec Is Nothing Then
                ' Retrieve the required field value of InvoiceType
                Return Rec.InvoiceType
            End If
            ' Byte cannot hold null, so a missing record returns 0, which matches no case in the
            ' Formatted getter and formats as an empty string.
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_InvoiceType_Formatted As String
        Get
            Dim fmtvalue As String = ""
            ' The hook gets first claim on the text; only if it returns False is the numeric code
            ' mapped to a fixed English description. For example, InvoiceType 15 gives Exams
            ' Sessions, while 14, or 0 from a missing record, gives an empty string.
            If Not Me.UserGetFormattedValue(NameOf(InvoiceTransID_InvoiceType), fmtvalue) Then
                Select Case Me.InvoiceTransID_InvoiceType
                    Case 1 : Return "Yearly Invoice"
                    Case 11 : Return "Audition"
                    Case 12 : Return "Event"
                    Case 13 : Return "Study"
                    Case 15 : Return "Exams Sessions"
                    Case 16 : Return "Resource Purchase"
                    Case 2 : Return "Termly Invoice"
                End Select
                ' Any code without a case above ends here, so new codes show as blank until a case
                ' is added.
                Return ""

            End If
            ' Reached only when the hook returned True, so the hook's text is returned unchanged.
            Return fmtvalue
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_InvoiceType_Label As String
        Get
            Dim lbl As String = ""
            If Not Me.UserGetLabelDsc(NameOf(InvoiceTransID_InvoiceType), lbl) Then lbl = XperiosLanguage.GetLanguageString("InvoiceType", "Invoice Type")
            Return lbl
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_InvoiceType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(InvoiceTransID_InvoiceType))
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    ' No view-mode case, so InvoiceType is shown whenever the hook leaves it
                    ' unspecified.
                    Select Case Me.ViewMode

                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the Yearly Invoice option of the invoice type; unlike the field getters it has
    ''' no view-mode rule, so Notspecified always means visible, and the six getters that follow
    ''' repeat this pattern with their own keys.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_InvoiceType_YearlyInvoice_Visible As Boolean
        Get
            ' The key is a literal string rather than NameOf, so renaming this property does not
            ' change the key passed to the hook.
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID_InvoiceType_YearlyInvoice")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified : Return True
            End Select
            ' Only a result outside the three handled values reaches this line and hides the
            ' option.
            Return False
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_InvoiceType_AuditionInvoice_Visible As Boolean
        Get
            ' Same hook-only rule, keyed for the Audition option.
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID_InvoiceType_AuditionInvoice")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_InvoiceType_EventInvoice_Visible As Boolean
        Get
            ' Same hook-only rule, keyed for the Event option.
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID_InvoiceType_EventInvoice")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_InvoiceType_StudyInvoice_Visible As Boolean
        Get
            ' Same hook-only rule, keyed for the Study option.
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID_InvoiceType_StudyInvoice")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_InvoiceType_ExamSessionInvoice_Visible As Boolean
        Get
            ' Same hook-only rule, keyed for the exam session option.
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID_InvoiceType_ExamSessionInvoice")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_InvoiceType_ResourcePurchase_Visible As Boolean
        Get
            ' Same hook-only rule, keyed for the resource purchase option.
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID_InvoiceType_ResourcePurchase")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_InvoiceType_TermlyInvoice_Visible As Boolean
        Get
            ' Same hook-only rule, keyed for the Termly Invoice option.
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID_InvoiceType_TermlyInvoice")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblDLInvoice", "PaymentSchedule")>
    Public ReadOnly Property InvoiceTransID_PaymentSchedule As Guid?
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Retrieve the LK_DLInvoice looked up record

            Dim Rec = Me.InvoiceTransID_DLInvoiceLK
            ' Check if anything was returned
            If Not Rec Is Nothing Then
                ' Retrieve the required field value of PaymentSchedule
                Return Rec.PaymentSchedule
            End If
            ' PaymentSchedule is Guid?, so a missing record yields null rather than a default
            ' Guid.
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_PaymentSchedule_Label As String
        Get
            Dim lbl As String = ""
            If Not Me.UserGetLabelDsc(NameOf(InvoiceTransID_PaymentSchedule), lbl) Then lbl = XperiosLanguage.GetLanguageString("PaymentSchedule", "Payment Schedule")
            Return lbl
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_PaymentSchedule_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(InvoiceTransID_PaymentSchedule))
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' In ReadRecord the schedule is hidden when null, whether no record was
                        ' found or the record holds no schedule.
                        Case ViewMode.ReadRecord : Return (If(Me.InvoiceTransID_PaymentSchedule Is Nothing, False, True))
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblDLInvoice", "CreatedBy")>
    Public ReadOnly Property InvoiceTransID_CreatedBy As Guid
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Retrieve the LK_DLInvoice looked up record

            Dim Rec = Me.InvoiceTransID_DLInvoiceLK
            ' Check if anything was returned
            If Not Rec Is Nothing Then
                ' Retrieve the required field value of CreatedBy
                Return Rec.CreatedBy
            End If
            ' CreatedBy is a non-nullable Guid, so a missing record gives the type's default
            ' value, and the Visible getter has no rule that would hide it.
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_CreatedBy_Label As String
        Get
            Dim lbl As String = ""
            If Not Me.UserGetLabelDsc(NameOf(InvoiceTransID_CreatedBy), lbl) Then lbl = XperiosLanguage.GetLanguageString("CreatedBy", "Created By")
            Return lbl
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_CreatedBy_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(InvoiceTransID_CreatedBy))
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    ' No view-mode case, so CreatedBy is visible whenever the hook leaves it
                    ' unspecified.
                    Select Case Me.ViewMode

                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblDLInvoice", "Tags", MaxLength:=4000)>
    Public ReadOnly Property InvoiceTransID_Tags As String
        Get
            If IsDesignMode Then Return "(Tags Value)"
            ' Retrieve the LK_DLInvoice looked up record

            Dim Rec = Me.InvoiceTransID_DLInvoiceLK
            ' Check if anything was returned
            If Not Rec Is Nothing Then
                ' Retrieve the required field value of Tags
                Return Rec.Tags
            End If
            ' The attribute declares a MaxLength of 4000 for Tags; a missing record returns
            ' Nothing, which the Visible getter treats as empty.
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_Tags_Label As String
        Get
            Dim lbl As String = ""
            If Not Me.UserGetLabelDsc(NameOf(InvoiceTransID_Tags), lbl) Then lbl = XperiosLanguage.GetLanguageString("Tags", "Tags")
            Return lbl
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_Tags_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(InvoiceTransID_Tags))
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' Same ReadRecord emptiness rule as the other text fields, so Nothing and
                        ' an empty string both hide Tags.
                        Case ViewMode.ReadRecord : Return (If(Me.InvoiceTransID_Tags = "", False, True))
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblDLInvoice", "ExportedDate")>
    Public ReadOnly Property InvoiceTransID_ExportedDate As Date?
        Get
            ' ExportedDate is Date?, and design mode returns a date converted from text so the
            ' Formatted getter has a value to render.
            If IsDesignMode Then Return CType("01-Jan-2000", Date)
            ' Retrieve the LK_DLInvoice looked up record

            Dim Rec = Me.InvoiceTransID_DLInvoiceLK
            ' Check if anything was returned
            If Not Rec Is Nothing Then
                ' Retrieve the required field value of ExportedDate
                Return Rec.ExportedDate
            End If
            ' Date? keeps Nothing as a real null here, and the Formatted and Visible getters both
            ' test for that null.
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_ExportedDate_Formatted As String
        Get
            Dim fmtvalue As String = ""
            ' Hook first; if it declines, a null date returns fmtvalue, which was initialised to
            ' an empty string before the hook call, and any other date is written as dd-MMM-yy.
            ' For example, 5 March 2021 under an English UI culture gives 05-Mar-21.
            If Not Me.UserGetFormattedValue(NameOf(InvoiceTransID_ExportedDate), fmtvalue) Then
                If Me.InvoiceTransID_ExportedDate Is Nothing Then
                    Return fmtvalue
                Else
                    ' CurrentUICulture, not CurrentCulture, decides the month abbreviation here;
                    ' the value getter is read a second time for the formatting, so the lookup
                    ' runs again.
                    Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.InvoiceTransID_ExportedDate)
                End If
            End If
            Return fmtvalue
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_ExportedDate_Label As String
        Get
            Dim lbl As String = ""
            If Not Me.UserGetLabelDsc(NameOf(InvoiceTransID_ExportedDate), lbl) Then lbl = XperiosLanguage.GetLanguageString("ExportedDate", "Exported Date")
            Return lbl
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_ExportedDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(InvoiceTransID_ExportedDate))
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' Hidden in ReadRecord when no export date is recorded or no record was
                        ' found.
                        Case ViewMode.ReadRecord : Return If(Me.InvoiceTransID_ExportedDate Is Nothing, False, True)
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property


    '# tblDLInvoice -------------------------------------------------------------


    <VSEditor("tblDLInvoice", "TransNo")>
    Public ReadOnly Property DepositInvoiceTransID_TransNo As Integer
        Get
            ' This group reads the deposit invoice through DepositInvoiceTransID_DLInvoiceLK, a
            ' separate lookup from the one used above; design mode returns 1 for TransNo.
            If IsDesignMode Then Return 1
            ' Retrieve the LK_DLInvoice looked up record

            Dim Rec = Me.DepositInvoiceTransID_DLInvoiceLK
            ' Check if anything was returned
            If Not Rec Is Nothing Then
                ' Retrieve the required field value of TransNo
                Return Rec.TransNo
            End If
            ' Integer cannot be null, so a missing record returns 0, the same value the ReadRecord
            ' rule in the Visible getter treats as empty.
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property DepositInvoiceTransID_TransNo_Label As String
        Get
            Dim lbl As String = ""
            If Not Me.UserGetLabelDsc(NameOf(DepositInvoiceTransID_TransNo), lbl) Then lbl = XperiosLanguage.GetLanguageString("TransNo", "Trans No")
            Return lbl
        End Get
    End Property

    Public ReadOnly Property DepositInvoiceTransID_TransNo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(DepositInvoiceTransID_TransNo))
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' For example, in ReadRecord with no deposit record TransNo is 0 and the
                        ' field is hidden, and a real record whose TransNo is 0 is hidden the same
                        ' way.
                        Case ViewMode.ReadRecord : Return (If(Me.DepositInvoiceTransID_TransNo = 0, False, True))
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblDLInvoice", "TransDate")>
    Public ReadOnly Property DepositInvoiceTransID_TransDate As Date
        Get
            ' Design mode returns a date converted from text so the Formatted getter has a value
            ' to render.
            If IsDesignMode Then Return CType("01-Jan-2000", Date)
            ' Retrieve the LK_DLInvoice looked up record

            Dim Rec = Me.DepositInvoiceTransID_DLInvoiceLK
            ' Check if anything was returned
            If Not Rec Is Nothing Then
                ' Retrieve the required field value of TransDate
                Return Rec.TransDate
            End If
            ' Date is not nullable, so a missing record returns the default Date, which is
            ' Date.MinValue, exactly the value the Visible getter compares against.
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property DepositInvoiceTransID_TransDate_Formatted As String
        Get
            Dim fmtvalue As String = ""
            If Not Me.UserGetFormattedValue(NameOf(DepositInvoiceTransID_TransDate), fmtvalue) Then
                ' No null test is needed because Date cannot be null; a missing record therefore
                ' formats Date.MinValue, giving 01-Jan-01 under an English UI culture, unless the
                ' hook supplies text.
                Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.DepositInvoiceTransID_TransDate)
            End If
            Return fmtvalue
        End Get
    End Property

    Public ReadOnly Property DepositInvoiceTransID_TransDate_Label As String
        Get
            Dim lbl As String = ""
            If Not Me.UserGetLabelDsc(NameOf(DepositInvoiceTransID_TransDate), lbl) Then lbl = XperiosLanguage.GetLanguageString("TransDate", "Trans Date")
            Return lbl
        End Get
    End Property

    Public ReadOnly Property DepositInvoiceTransID_TransDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(DepositInvoiceTransID_TransDate))
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' Hides the date in ReadRecord when it equals Date.MinValue, which covers
                        ' the missing-record case; every other view mode shows it.
                        Case ViewMode.ReadRecord : Return (If(Me.DepositInvoiceTransID_TransDate = Date.MinValue, False, True))
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblDLInvoice", "Debtor")>
    Public ReadOnly Property DepositInvoiceTransID_Debtor As Guid
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Retrieve the LK_DLInvoice looked up record

            Dim Rec = Me.DepositInvoiceTransID_DLInvoiceLK
            ' Check if anything was returned
            If Not Rec Is Nothing Then
                ' Retrieve the required field value of Debtor
                Return Rec.Debtor
            End If
            ' Non-nullable Guid again, so a missing record gives the type's default value.
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property DepositInvoiceTransID_Debtor_Label As String
        Get
            Dim lbl As String = ""
            If Not Me.UserGetLabelDsc(NameOf(DepositInvoiceTransID_Debtor), lbl) Then lbl = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            Return lbl
        End Get
    End Property

    Public ReadOnly Property DepositInvoiceTransID_Debtor_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(DepositInvoiceTransID_Debtor))
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    ' No view-mode case, so Debtor is always visible when the hook does not
                    ' specify.
                    Select Case Me.ViewMode

                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblDLInvoice", "TransValue")>
    Public ReadOnly Property DepositInvoiceTransID_TransValue As Decimal
        Get
            ' Design mode returns 1 so the currency formatting has a non-zero amount to show.
            If IsDesignMode Then Return 1
            ' Retrieve the LK_DLInvoice looked up record

            Dim Rec = Me.DepositInvoiceTransID_DLInvoiceLK
            ' Check if anything was returned
            If Not Rec Is Nothing Then
                ' Retrieve the required field value of TransValue
                Return Rec.TransValue
            End If
            ' Decimal cannot be null, so a missing record gives 0, which the ReadRecord rule in
            ' the Visible getter hides.
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property DepositInvoiceTransID_TransValue_Formatted As String
        Get
            Dim fmtvalue As String = ""
            If Not Me.UserGetFormattedValue(NameOf(DepositInvoiceTransID_TransValue), fmtvalue) Then
                ' The c format is applied with no provider, so the currency symbol and separators
                ' come from the thread's current culture, not the UI culture used for dates; for
                ' example, 1 under en-GB gives £1.00.
                Return String.Format("{0:c}", DepositInvoiceTransID_TransValue)
            End If
            Return fmtvalue
        End Get
    End Property

    Public ReadOnly Property DepositInvoiceTransID_TransValue_Label As String
        Get
            Dim lbl As String = ""
            If Not Me.UserGetLabelDsc(NameOf(DepositInvoiceTransID_TransValue), lbl) Then lbl = XperiosLanguage.GetLanguageString("TransValue", "Trans Value")
            Return lbl
        End Get
    End Property

    Public ReadOnly Property DepositInvoiceTransID_TransValue_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(DepositInvoiceTransID_TransValue))
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' In ReadRecord a zero amount is hidden, so a real record with an amount
                        ' of exactly 0 is hidden just like a missing record.
                        Case ViewMode.ReadRecord : Return (If(Me.DepositInvoiceTransID_TransValue = 0, False, True))
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblDLInvoice", "PaidValue")>
    Public ReadOnly Property DepositInvoiceTransID_PaidValue As Decimal
        Get
            ' Design mode returns 1 so the paid amount renders as a non-zero currency value.
            If IsDesignMode Then Return 1
            ' Retrieve the LK_DLInvoice looked up record

            Dim Rec = Me.DepositInvoiceTransID_DLInvoiceLK
            ' Check if anything was returned
            If Not Rec Is Nothing Then
                ' Retrieve the required field value of PaidValue
                Return Rec.PaidValue
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property DepositInvoiceTransID_PaidValue_Formatted As String
        Get
            Dim fmtvalue As String = ""
            If Not Me.UserGetFormattedValue(NameOf(DepositInvoiceTransID_PaidValue), fmtvalue) Then
                ' Same current-culture currency formatting as TransValue, used only when the hook
                ' returns False.
                Return String.Format("{0:c}", DepositInvoiceTransID_PaidValue)
            End If
            Return fmtvalue
        End Get
    End Property

    Public ReadOnly Property DepositInvoiceTransID_PaidValue_Label As String
        Get
            Dim lbl As String = ""
            If Not Me.UserGetLabelDsc(NameOf(DepositInvoiceTransID_PaidValue), lbl) Then lbl = XperiosLanguage.GetLanguageString("PaidValue", "Paid Value")
            Return lbl
        End Get
    End Property

    Public ReadOnly Property DepositInvoiceTransID_PaidValue_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(DepositInvoiceTransID_PaidValue))
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' Zero paid amounts, including the 0 from a missing record, are hidden in
                        ' ReadRecord.
                        Case ViewMode.ReadRecord : Return (If(Me.DepositInvoiceTransID_PaidValue = 0, False, True))
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblDLInvoice", "Status", MaxLength:=1)>
    Public ReadOnly Property DepositInvoiceTransID_Status As String
        Get
            ' Design mode returns D, which the Formatted getter shows as Disputed; the attribute
            ' limits Status to one character.
            If IsDesignMode Then Return CType("D", String)
            ' Retrieve the LK_DLInvoice looked up record

            Dim Rec = Me.DepositInvoiceTransID_DLInvoiceLK
            ' Check if anything was returned
            If Not Rec Is Nothing Then
                ' Retrieve the required field value of Status
                Return Rec.Status
            End If
            ' A missing record returns Nothing, which the Formatted and Visible getters both treat
            ' as empty.
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property DepositInvoiceTransID_Status_Formatted As String
        Get
            Dim fmtvalue As String = ""
            If Not Me.UserGetFormattedValue(NameOf(DepositInvoiceTransID_Status), fmtvalue) Then
                ' A null status returns an empty string before the code lookup; otherwise each
                ' known one-letter code maps to a fixed word, so N gives Normal and an unlisted
                ' letter such as X gives an empty string.
                If Me.DepositInvoiceTransID_Status Is Nothing Then
                    Return ""
                Else
                    Select Case Me.DepositInvoiceTransID_Status
                        Case "D" : Return "Disputed"
                        Case "N" : Return "Normal"
                        Case "P" : Return "Pending"
                        Case "R" : Return "Review"
                        Case Else : Return ""
                    End Select
                End If
            End If
            ' Only reached when the hook returned True, so its text is returned as given.
            Return fmtvalue
        End Get
    End Property

    Public ReadOnly Property DepositInvoiceTransID_Status_Label As String
        Get
            Dim lbl As String = ""
            If Not Me.UserGetLabelDsc(NameOf(DepositInvoiceTransID_Status), lbl) Then lbl = XperiosLanguage.GetLanguageString("Status", "Status")
            Return lbl
        End Get
    End Property

    Public ReadOnly Property DepositInvoiceTransID_Status_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(DepositInvoiceTransID_Status))
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' The empty-string comparison also catches Nothing, so in ReadRecord a
                        ' missing record hides the status while other view modes still show it.
                        Case ViewMode.ReadRecord : Return (If(Me.DepositInvoiceTransID_Status = "", False, True))
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

#End If
End Class
