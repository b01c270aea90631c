' Exposes fields of a linked invoice record, reached through InvoiceTransID_DLInvoiceLK, as
' read-only properties that a view can bind to on the applicant view model. Each invoice field has
' a value getter and a label getter, and some also have a formatted-text getter, a visibility
' getter and per-option visibility getters. Value getters return a fixed sample in design mode,
' the type's default when no lookup is loaded, and otherwise the lookup's field. Label, formatted
' and visibility getters first ask the UserGetLabelDsc, UserGetFormattedValue or
' UserCodeCheckVisibility hook, keyed by the full property name, and use the built-in rule only
' when the hook gives no answer. Nothing is stored here; every getter recomputes from the lookup
' on each read.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels.LKDLInvoiceViewModel
Imports VelneNor.SDK.Extensions


Partial Public Class AuditionApplicantViewModel

#Region "LKDLInvoiceViewModel Properties"
#Region "Property TransNo"

    ''' <summary>
    ''' The design-mode check comes before the lookup check, so a designer host gets the sample 1
    ''' without ever reading InvoiceTransID_DLInvoiceLK. At runtime a missing lookup yields 0, and
    ''' the Edit-mode rule in InvoiceTransID_TransNo_Visible treats that 0 as having no value.
    ''' </summary>
    <VSEditor("tblDLInvoice", "TransNo")>
    Public ReadOnly Property InvoiceTransID_TransNo As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' Every value getter in this file reads InvoiceTransID_DLInvoiceLK again on each call,
            ' so if the lookup object is replaced, the next read returns the new record's field
            ' without any refresh here.
            If InvoiceTransID_DLInvoiceLK Is Nothing Then Return 0
            Return InvoiceTransID_DLInvoiceLK.TransNo
        End Get
    End Property
    ''' <summary>
    ''' When UserGetLabelDsc returns True, whatever _result holds after the call is returned as is.
    ''' Otherwise the label comes from XperiosLanguage, keyed by the bare column name "TransNo" with
    ''' "Trans No" as the default text. The override key carries the InvoiceTransID_ prefix, but the
    ''' language key does not.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_TransNo_Label As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_TransNo", _result) Then
                _result = XperiosLanguage.GetLanguageString("TransNo", "Trans No")
            End If
            Return _result
        End Get
    End Property
    ''' <summary>
    ''' The hook's answer decides first: Hide gives False and Show gives True. Only Notspecified
    ''' falls through to the built-in rule, and any other enum value hides the field. The other
    ''' visibility getters below follow the same shape and differ only in their built-in rule.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_TransNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_TransNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Outside Edit mode the field always shows. In Edit mode it hides when the
                    ' number is 0, so both a missing lookup and a stored TransNo of 0 hide it.
                    If ViewMode = TortenixCoreEnums.FormViewModeEnum.Edit Then
                        If InvoiceTransID_TransNo = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Reached only by an enum value other than Hide, Show or Notspecified, and it
                ' hides the field rather than guessing.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region "Property TransDate"

    ''' <summary>
    ''' In design mode a fixed sample date, written as a string literal, is converted to Date. With
    ''' no lookup, Nothing becomes Date's default value (Date.MinValue), not an empty value.
    ''' </summary>
    <VSEditor("tblDLInvoice", "TransDate")>
    Public ReadOnly Property InvoiceTransID_TransDate As Date
        Get
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            If InvoiceTransID_DLInvoiceLK Is Nothing Then Return Nothing
            Return InvoiceTransID_DLInvoiceLK.TransDate
        End Get
    End Property
    ''' <summary>
    ''' The fallback formats with CurrentUICulture and the pattern dd-MMM-yy, so the month
    ''' abbreviation follows the UI language. With no lookup it still formats Date.MinValue, which
    ''' gives "01-Jan-01" under an English culture rather than an empty string.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_TransDate_Formatted As String
        Get
            Dim _result As String = ""
            If Not UserGetFormattedValue("InvoiceTransID_TransDate", _result) Then
                _result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", InvoiceTransID_TransDate)
            End If
            Return _result
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_TransDate_Label As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_TransDate", _result) Then
                _result = XperiosLanguage.GetLanguageString("TransDate", "Trans Date")
            End If
            Return _result
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_TransDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_TransDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.FormViewModeEnum.Edit Then
                        ' For a Date, "= Nothing" compares against Date.MinValue. So in Edit mode
                        ' the field hides exactly when the getter fell back to its default, which
                        ' happens when no lookup is loaded or the stored date is that minimum.
                        If InvoiceTransID_TransDate = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region "Property Debtor"

    ''' <summary>
    ''' With no lookup, Nothing converts to the default Guid. The visibility getter never tests this
    ''' value, so a missing debtor is still shown.
    ''' </summary>
    <VSEditor("tblDLInvoice", "Debtor")>
    Public ReadOnly Property InvoiceTransID_Debtor As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If InvoiceTransID_DLInvoiceLK Is Nothing Then Return Nothing
            Return InvoiceTransID_DLInvoiceLK.Debtor
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_Debtor_Label As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_Debtor", _result) Then
                _result = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return _result
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so under Notspecified the Debtor field shows in
                    ' every mode and whatever its value. Only a Hide from the hook, or an
                    ' unexpected enum value, hides it.
                    If ViewMode = TortenixCoreEnums.FormViewModeEnum.Edit Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region "Property TransValue"

    ''' <summary>
    ''' With no lookup the getter returns 0D. The formatted getter then renders that 0 as currency,
    ''' and the Edit-mode rule hides it.
    ''' </summary>
    <VSEditor("tblDLInvoice", "TransValue")>
    Public ReadOnly Property InvoiceTransID_TransValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1D
            If InvoiceTransID_DLInvoiceLK Is Nothing Then Return Nothing
            Return InvoiceTransID_DLInvoiceLK.TransValue
        End Get
    End Property
    ''' <summary>
    ''' "{0:c}" has no format provider, so it uses the thread's CurrentCulture rather than the UI
    ''' culture used for the date. Under en-US, 1234.5 gives "$1,234.50", and a missing lookup gives
    ''' "$0.00" rather than an empty string.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_TransValue_Formatted As String
        Get
            Dim _result As String = ""
            If Not UserGetFormattedValue("InvoiceTransID_TransValue", _result) Then
                _result = String.Format("{0:c}", InvoiceTransID_TransValue)
            End If
            Return _result
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_TransValue_Label As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_TransValue", _result) Then
                _result = XperiosLanguage.GetLanguageString("TransValue", "Trans Value")
            End If
            Return _result
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_TransValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_TransValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.FormViewModeEnum.Edit Then
                        ' The test is on the value alone, so in Edit mode an invoice whose
                        ' TransValue really is 0 hides just like a missing lookup.
                        If InvoiceTransID_TransValue = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region "Property PaidValue"

    ''' <summary>
    ''' Same shape as TransValue. The sample 1D is returned in design mode, and 0D is returned when
    ''' no lookup is loaded.
    ''' </summary>
    <VSEditor("tblDLInvoice", "PaidValue")>
    Public ReadOnly Property InvoiceTransID_PaidValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1D
            If InvoiceTransID_DLInvoiceLK Is Nothing Then Return Nothing
            Return InvoiceTransID_DLInvoiceLK.PaidValue
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_PaidValue_Formatted As String
        Get
            Dim _result As String = ""
            If Not UserGetFormattedValue("InvoiceTransID_PaidValue", _result) Then
                ' Uses the same currency format and culture source as TransValue, so the two
                ' amounts always render in matching form unless the hook overrides one of them.
                _result = String.Format("{0:c}", InvoiceTransID_PaidValue)
            End If
            Return _result
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_PaidValue_Label As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_PaidValue", _result) Then
                _result = XperiosLanguage.GetLanguageString("PaidValue", "Paid Value")
            End If
            Return _result
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_PaidValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_PaidValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.FormViewModeEnum.Edit Then
                        ' In Edit mode a PaidValue of 0 hides the field, which covers both an
                        ' invoice with nothing paid and a missing lookup.
                        If InvoiceTransID_PaidValue = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region "Property Status"

    ''' <summary>
    ''' Status is a single-character code, which matches MaxLength 1 and the one-letter cases in the
    ''' formatted getter. The design-mode sample "D" formats as "Disputed". A missing lookup returns
    ''' Nothing, not an empty string.
    ''' </summary>
    <VSEditor("tblDLInvoice", "Status", MaxLength:=1)>
    Public ReadOnly Property InvoiceTransID_Status As String
        Get
            If Bootstrapper.IsDesignMode Then Return "D"
            If InvoiceTransID_DLInvoiceLK Is Nothing Then Return Nothing
            Return InvoiceTransID_DLInvoiceLK.Status
        End Get
    End Property
    ''' <summary>
    ''' Turns the stored code into display text. For example, "P" gives "Pending" and "R" gives
    ''' "Review". A Nothing status or any code outside D, N, P and R gives an empty string. These
    ''' display texts are fixed literals here, not language lookups.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_Status_Formatted As String
        Get
            Dim _result As String = ""
            If Not UserGetFormattedValue("InvoiceTransID_Status", _result) Then
                ' The Nothing check happens before the Select, so a missing lookup produces ""
                ' directly.
                If InvoiceTransID_Status Is Nothing Then
                    _result = ""
                Else
                    Select Case InvoiceTransID_Status
                        Case "D"
                            _result = "Disputed"
                        Case "N"
                            _result = "Normal"
                        Case "P"
                            _result = "Pending"
                        Case "R"
                            _result = "Review"
                        ' An unrecognised code shows as blank rather than as the raw letter, so a
                        ' new status code needs a new case here before it appears.
                        Case Else
                            _result = ""
                    End Select
                End If
            End If
            Return _result
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_Status_Label As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_Status", _result) Then
                _result = XperiosLanguage.GetLanguageString("Status", "Status")
            End If
            Return _result
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.FormViewModeEnum.Edit Then
                        ' VB's string "=" treats Nothing and "" as equal. So a Nothing status from
                        ' a missing lookup hides the field in Edit mode, as an empty string would.
                        If InvoiceTransID_Status = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Controls whether the Disputed option is offered. It depends only on the hook key
    ''' "InvoiceTransID_Status_Disputed" and, under Notspecified, shows regardless of view mode or
    ''' the current Status value.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_Status_Disputed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_Status_Disputed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same rule for the Normal option, under its own hook key. It does not depend on the Status
    ''' value.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_Status_Normal_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_Status_Normal")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same rule for the Pending option. Hiding it through the hook leaves the stored code and its
    ''' formatted text unaffected.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_Status_Pending_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_Status_Pending")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same rule for the Review option, which completes one visibility getter for each code handled
    ''' in the formatted getter.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_Status_Review_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_Status_Review")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region "Property OrderNo"

    ''' <summary>
    ''' OrderNo is free text of up to 50 characters. The design-mode sample is a fixed placeholder
    ''' string. A missing lookup returns Nothing.
    ''' </summary>
    <VSEditor("tblDLInvoice", "OrderNo", MaxLength:=50)>
    Public ReadOnly Property InvoiceTransID_OrderNo As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(OrderNo Value)"
            If InvoiceTransID_DLInvoiceLK Is Nothing Then Return Nothing
            Return InvoiceTransID_DLInvoiceLK.OrderNo
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_OrderNo_Label As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_OrderNo", _result) Then
                ' The language key is the bare column name "OrderNo", with "Order No" as its
                ' default text.
                _result = XperiosLanguage.GetLanguageString("OrderNo", "Order No")
            End If
            Return _result
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_OrderNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_OrderNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.FormViewModeEnum.Edit Then
                        ' Nothing and "" compare equal here, so in Edit mode the field hides both
                        ' for a missing lookup and for an order number stored as empty.
                        If InvoiceTransID_OrderNo = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region "Property InvoiceHeading"

    ''' <summary>
    ''' InvoiceHeading is free text of up to 255 characters. It follows the same
    ''' Nothing-on-missing-lookup rule as OrderNo.
    ''' </summary>
    <VSEditor("tblDLInvoice", "InvoiceHeading", MaxLength:=255)>
    Public ReadOnly Property InvoiceTransID_InvoiceHeading As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(InvoiceHeading Value)"
            If InvoiceTransID_DLInvoiceLK Is Nothing Then Return Nothing
            Return InvoiceTransID_DLInvoiceLK.InvoiceHeading
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_InvoiceHeading_Label As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_InvoiceHeading", _result) Then
                _result = XperiosLanguage.GetLanguageString("InvoiceHeading", "Invoice Heading")
            End If
            Return _result
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_InvoiceHeading_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceHeading")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.FormViewModeEnum.Edit Then
                        ' An empty or Nothing heading hides the field in Edit mode. In other modes
                        ' it shows even when empty.
                        If InvoiceTransID_InvoiceHeading = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region "Property AcademicYear"

    ''' <summary>
    ''' AcademicYear is a non-nullable Guid, so a missing lookup yields the default Guid rather than
    ''' a missing value.
    ''' </summary>
    <VSEditor("tblDLInvoice", "AcademicYear")>
    Public ReadOnly Property InvoiceTransID_AcademicYear As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If InvoiceTransID_DLInvoiceLK Is Nothing Then Return Nothing
            Return InvoiceTransID_DLInvoiceLK.AcademicYear
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_AcademicYear_Label As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_AcademicYear", _result) Then
                _result = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return _result
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so AcademicYear is never hidden by its value,
                    ' only by the hook.
                    If ViewMode = TortenixCoreEnums.FormViewModeEnum.Edit Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region "Property AcademicYearTerm"

    ''' <summary>
    ''' Unlike AcademicYear this is a Guid?. A missing lookup returns a Guid? with no value, while
    ''' the design-mode sample is a real Guid, so HasValue is True in the designer.
    ''' </summary>
    <VSEditor("tblDLInvoice", "AcademicYearTerm")>
    Public ReadOnly Property InvoiceTransID_AcademicYearTerm As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If InvoiceTransID_DLInvoiceLK Is Nothing Then Return Nothing
            Return InvoiceTransID_DLInvoiceLK.AcademicYearTerm
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_AcademicYearTerm_Label As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_AcademicYearTerm", _result) Then
                _result = XperiosLanguage.GetLanguageString("AcademicYearTerm", "Academic Year Term")
            End If
            Return _result
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_AcademicYearTerm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_AcademicYearTerm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.FormViewModeEnum.Edit Then
                        ' Tests HasValue rather than comparing to a default Guid. In Edit mode the
                        ' field hides when the term is unset or no lookup is loaded, and a term
                        ' whose value equals the default Guid still shows.
                        If Not InvoiceTransID_AcademicYearTerm.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region "Property InvoiceType"

    ''' <summary>
    ''' InvoiceType is a Byte whose values are compared with DLInvoiceModel.InvoiceTypeEnum members
    ''' in the formatted getter. The design sample is 1, and a missing lookup gives 0.
    ''' </summary>
    <VSEditor("tblDLInvoice", "InvoiceType")>
    Public ReadOnly Property InvoiceTransID_InvoiceType As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If InvoiceTransID_DLInvoiceLK Is Nothing Then Return Nothing
            Return InvoiceTransID_DLInvoiceLK.InvoiceType
        End Get
    End Property
    ''' <summary>
    ''' Matches the Byte against seven InvoiceTypeEnum members and returns a fixed English text for
    ''' each. An unmatched value, including the 0 from a missing lookup unless a member equals 0,
    ''' gives an empty string.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_InvoiceType_Formatted As String
        Get
            Dim _result As String = ""
            If Not UserGetFormattedValue("InvoiceTransID_InvoiceType", _result) Then
                Select Case InvoiceTransID_InvoiceType
                    Case DLInvoiceModel.InvoiceTypeEnum.YearlyInvoice
                        _result = "Yearly Invoice"
                    Case DLInvoiceModel.InvoiceTypeEnum.AuditionInvoice
                        _result = "Audition"
                    Case DLInvoiceModel.InvoiceTypeEnum.EventInvoice
                        _result = "Event"
                    Case DLInvoiceModel.InvoiceTypeEnum.StudyInvoice
                        _result = "Study"
                    Case DLInvoiceModel.InvoiceTypeEnum.ExamSessionInvoice
                        _result = "Exams Sessions"
                    Case DLInvoiceModel.InvoiceTypeEnum.ResourcePurchase
                        _result = "Resource Purchase"
                    Case DLInvoiceModel.InvoiceTypeEnum.TermlyInvoice
                        _result = "Termly Invoice"
                    ' A new enum member stays blank in the display until a case for it is added
                    ' here.
                    Case Else
                        _result = ""
                End Select
            End If
            Return _result
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_InvoiceType_Label As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_InvoiceType", _result) Then
                _result = XperiosLanguage.GetLanguageString("InvoiceType", "Invoice Type")
            End If
            Return _result
        End Get
    End Property
    ''' <summary>
    ''' Both branches return True, so under Notspecified the invoice type always shows, even when it
    ''' is 0.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_InvoiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.FormViewModeEnum.Edit Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Per-option visibility for YearlyInvoice. Only the hook key
    ''' "InvoiceTransID_InvoiceType_YearlyInvoice" can hide it, and Notspecified shows it whatever
    ''' the current type.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_InvoiceType_YearlyInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceType_YearlyInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same rule for the AuditionInvoice option, under its own hook key.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_InvoiceType_AuditionInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceType_AuditionInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same rule for the EventInvoice option. It is independent of the stored InvoiceType.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_InvoiceType_EventInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceType_EventInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same rule for the StudyInvoice option.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_InvoiceType_StudyInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceType_StudyInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same rule for the ExamSessionInvoice option. Its hook key spells the enum member name, while
    ''' the formatted text reads "Exams Sessions".
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_InvoiceType_ExamSessionInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceType_ExamSessionInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same rule for the ResourcePurchase option.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_InvoiceType_ResourcePurchase_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceType_ResourcePurchase")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same rule for the TermlyInvoice option, which completes one visibility getter for each enum
    ''' member handled in the formatted getter.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_InvoiceType_TermlyInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceType_TermlyInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region "Property PaymentSchedule"

    ''' <summary>
    ''' PaymentSchedule is a Guid?, so a missing lookup and an unset schedule both yield no value.
    ''' The design-mode sample has a value.
    ''' </summary>
    <VSEditor("tblDLInvoice", "PaymentSchedule")>
    Public ReadOnly Property InvoiceTransID_PaymentSchedule As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If InvoiceTransID_DLInvoiceLK Is Nothing Then Return Nothing
            Return InvoiceTransID_DLInvoiceLK.PaymentSchedule
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_PaymentSchedule_Label As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_PaymentSchedule", _result) Then
                _result = XperiosLanguage.GetLanguageString("PaymentSchedule", "Payment Schedule")
            End If
            Return _result
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_PaymentSchedule_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_PaymentSchedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.FormViewModeEnum.Edit Then
                        ' In Edit mode the field hides whenever the schedule has no value. In
                        ' other modes it shows even when unset.
                        If Not InvoiceTransID_PaymentSchedule.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region "Property CreatedBy"

    ''' <summary>
    ''' CreatedBy is a non-nullable Guid. A missing lookup yields the default Guid, and the
    ''' visibility getter does not test it.
    ''' </summary>
    <VSEditor("tblDLInvoice", "CreatedBy")>
    Public ReadOnly Property InvoiceTransID_CreatedBy As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If InvoiceTransID_DLInvoiceLK Is Nothing Then Return Nothing
            Return InvoiceTransID_DLInvoiceLK.CreatedBy
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_CreatedBy_Label As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_CreatedBy", _result) Then
                _result = XperiosLanguage.GetLanguageString("CreatedBy", "Created By")
            End If
            Return _result
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_CreatedBy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_CreatedBy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so under Notspecified CreatedBy shows in every
                    ' mode.
                    If ViewMode = TortenixCoreEnums.FormViewModeEnum.Edit Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region "Property Tags"

    ''' <summary>
    ''' Tags is free text of up to 4000 characters. A missing lookup returns Nothing.
    ''' </summary>
    <VSEditor("tblDLInvoice", "Tags", MaxLength:=4000)>
    Public ReadOnly Property InvoiceTransID_Tags As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Tags Value)"
            If InvoiceTransID_DLInvoiceLK Is Nothing Then Return Nothing
            Return InvoiceTransID_DLInvoiceLK.Tags
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_Tags_Label As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_Tags", _result) Then
                _result = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return _result
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_Tags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.FormViewModeEnum.Edit Then
                        ' Because Nothing equals "" in VB string comparison, in Edit mode empty
                        ' tags and a missing lookup both hide the field.
                        If InvoiceTransID_Tags = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region



#End Region

End Class
