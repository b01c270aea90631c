' Exposes the fields of the invoice record linked through InvoiceTransID_DLInvoiceLK as read-only
' view-model properties. Most fields come as a group: a value getter, a label getter, a visibility
' getter and, for some fields, a formatted-text getter or per-option visibility getters. Each
' value getter returns a placeholder when IsDesignMode is set, returns Nothing when the linked
' record is absent, and otherwise copies one member of that record. Label, formatted and
' visibility getters first ask a user hook (UserGetLabelDsc, UserGetFormattedValue,
' UserCodeCheckVisibility) keyed by the property name, and only fall back to built-in text or
' ViewMode rules when the hook gives no answer. With Option Strict Off, some returns rely on
' implicit conversions, such as a string placeholder returned from a DateTime property.
Option Explicit On
Option Strict Off

Imports System.ComponentModel
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports SkiaSharp

Imports Tortenix.XperiosDataProxyEX

Partial Public Class StudyMemberViewModel
    Implements ITaskPanelViewModel


#Region " Properties : Non-General Fields "

#Region " Debtor_Archive "

    ''' <summary>
    ''' The user hook decides first. When it reports Notspecified, every view-mode branch returns
    ''' True, so this field is hidden only by an explicit Hide or by a hook result outside the three
    ''' named values.
    ''' </summary>
    Public ReadOnly Property Debtor_Archive_Visible As Boolean
        Get
            ' The string key must match the name the hook expects. A key the hook does not
            ' recognise presumably yields Notspecified and falls through to the view-mode
            ' defaults.
            Select Case UserCodeCheckVisibility("Debtor_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.create
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.update
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.view
                            Return True
                        Case Else
                            Return True
                    End Select

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Any hook result other than Notspecified, Hide or Show hides the field rather
                ' than showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region " Ensure Loaded : DLInvoiceLK "

#End Region
#Region " Property : TransNo "

    ''' <summary>
    ''' Reads TransNo from the linked invoice lookup record. The attribute ties the property to the
    ''' tblDLInvoice table and its TransNo column.
    ''' </summary>
    <VSEditor("tblDLInvoice", "TransNo")>
    Public ReadOnly Property InvoiceTransID_TransNo As Global.System.Int32
        Get
            ' Design mode returns a fixed value before the lookup is touched, so the designer can
            ' render without a loaded invoice record.
            If IsDesignMode = True Then Return 1

            Dim i_Record As LKDLInvoiceViewModel

            ' The lookup property is read again on every call. Visibility getters that test this
            ' value therefore trigger a fresh read each time they are evaluated.
            i_Record = Me.InvoiceTransID_DLInvoiceLK
            ' For an Int32, Return Nothing yields 0, so a missing record cannot be told apart from
            ' a record whose TransNo is 0.
            If i_Record Is Nothing Then Return Nothing

            Return i_Record.TransNo
        End Get

    End Property

    ''' <summary>
    ''' UserGetLabelDsc fills i_Label through its second argument and returns True when it supplies
    ''' a label. Otherwise the language lookup is asked for the "TransNo" key, with "Trans No" as
    ''' the default text.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_TransNo_Label As String
        Get
            Dim i_Label As String = ""

            If UserGetLabelDsc("InvoiceTransID_TransNo", i_Label) = False Then
                i_Label = XperiosLanguage.GetLanguageString("TransNo", "Trans No")
            End If

            Return i_Label
        End Get
    End Property

    ''' <summary>
    ''' Visibility is decided by the hook result first, then by ViewMode when the hook gives no
    ''' answer. Only create mode depends on the field's own value.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_TransNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_TransNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.create
                            ' Comparing an Int32 with Nothing compares it with 0. In create mode,
                            ' a missing record or a TransNo of 0 hides the field, and any other
                            ' number shows it.
                            Return (InvoiceTransID_TransNo <> Nothing)
                        Case TortenixCoreEnums.ViewModeEnum.update
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.view
                            Return True
                        Case Else
                            Return True
                    End Select

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    ' Unrecognised hook results hide the field; this is the same fallback used by
                    ' every visibility getter here.
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region " Property : TransDate "

    ''' <summary>
    ''' Reads TransDate from the linked invoice record, typed as DateTime and bound to the
    ''' tblDLInvoice TransDate column.
    ''' </summary>
    <VSEditor("tblDLInvoice", "TransDate")>
    Public ReadOnly Property InvoiceTransID_TransDate As Global.System.DateTime
        Get
            ' The property is DateTime but returns a string; this compiles only because Option
            ' Strict is Off, and the text is converted to a date at run time.
            If IsDesignMode = True Then Return "01-Jan-2000"

            Dim i_Record As LKDLInvoiceViewModel

            i_Record = Me.InvoiceTransID_DLInvoiceLK
            ' Return Nothing in a DateTime property yields the type's default value, which is
            ' midnight on the first day of year 1. The create-mode visibility test below relies on
            ' this.
            If i_Record Is Nothing Then Return Nothing

            Return i_Record.TransDate
        End Get

    End Property


    ''' <summary>
    ''' Formats the date. A user formatter's result is used only when UserGetFormattedValue returns
    ''' True; otherwise the built-in pattern is applied.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_TransDate_Formatted As String
        Get
            Dim i_Result As String = ""

            If UserGetFormattedValue("InvoiceTransID_TransDate", i_Result) = False Then
                ' The pattern gives a two-digit day, an abbreviated month name and a two-digit
                ' year. Month names come from CurrentUICulture, not CurrentCulture, so they follow
                ' the UI language. A missing record formats the DateTime default date.
                i_Result = String.Format(Globalization.CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", InvoiceTransID_TransDate)
            End If

            Return i_Result

        End Get
    End Property

    ''' <summary>
    ''' Label fallback uses the "TransDate" language key with "Trans Date" as the default text.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_TransDate_Label As String
        Get
            Dim i_Label As String = ""
            If UserGetLabelDsc("InvoiceTransID_TransDate", i_Label) = False Then
                i_Label = XperiosLanguage.GetLanguageString("TransDate", "Trans Date")
            End If

            Return i_Label
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_TransDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_TransDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.create
                            ' Comparing with Nothing compares with the DateTime default value. In
                            ' create mode the field shows only when a record exists and carries a
                            ' date other than that default.
                            Return (InvoiceTransID_TransDate <> Nothing)
                        Case TortenixCoreEnums.ViewModeEnum.update
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.view
                            Return True
                        Case Else
                            Return True
                    End Select

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region " Property : Debtor "

    ''' <summary>
    ''' Reads the Debtor identifier from the linked invoice record as a non-nullable Guid.
    ''' </summary>
    <VSEditor("tblDLInvoice", "Debtor")>
    Public ReadOnly Property InvoiceTransID_Debtor As Global.System.Guid
        Get
            If IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim i_Record As LKDLInvoiceViewModel

            i_Record = Me.InvoiceTransID_DLInvoiceLK
            ' For a Guid, Return Nothing yields the default Guid value, so callers see a value
            ' rather than a null when the record is missing.
            If i_Record Is Nothing Then Return Nothing

            Return i_Record.Debtor
        End Get

    End Property

    ''' <summary>
    ''' The label falls back to the "Debtor" language key, whose default text is the same word.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_Debtor_Label As String
        Get
            Dim i_Label As String = ""

            If UserGetLabelDsc("InvoiceTransID_Debtor", i_Label) = False Then
                i_Label = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If

            Return i_Label
        End Get
    End Property

    ''' <summary>
    ''' Unlike most fields in this group, the Debtor field has no value test in create mode. When
    ''' the hook reports Notspecified, every view mode shows it.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.create
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.update
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.view
                            Return True
                        Case Else
                            Return True
                    End Select

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region " Property : TransValue "

    ''' <summary>
    ''' Reads the invoice's TransValue as a Decimal from the linked record.
    ''' </summary>
    <VSEditor("tblDLInvoice", "TransValue")>
    Public ReadOnly Property InvoiceTransID_TransValue As Global.System.Decimal
        Get
            ' The design-time placeholder 1 is implicitly widened to Decimal.
            If IsDesignMode = True Then Return 1

            Dim i_Record As LKDLInvoiceViewModel

            i_Record = Me.InvoiceTransID_DLInvoiceLK
            ' A missing record gives Decimal zero, which matches a genuine zero amount.
            If i_Record Is Nothing Then Return Nothing

            Return i_Record.TransValue
        End Get

    End Property


    ''' <summary>
    ''' Currency text is built only when the user formatter declines. A hook result is returned as
    ''' given, even when the hook sets it to an empty string.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_TransValue_Formatted As String
        Get
            Dim i_Result As String = ""

            If UserGetFormattedValue("InvoiceTransID_TransValue", i_Result) = False Then
                ' No format provider is passed, so the "c" format uses CurrentCulture for the
                ' currency symbol and separators, whereas TransDate uses CurrentUICulture. Under
                ' en-US, 1234.5 becomes "$1,234.50".
                i_Result = String.Format("{0:c}", InvoiceTransID_TransValue)
            End If

            Return i_Result

        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_TransValue_Label As String
        Get
            Dim i_Label As String = ""
            If UserGetLabelDsc("InvoiceTransID_TransValue", i_Label) = False Then
                i_Label = XperiosLanguage.GetLanguageString("TransValue", "Trans Value")
            End If

            Return i_Label
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_TransValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_TransValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.create
                            ' In create mode the amount shows only when it is non-zero, so both a
                            ' missing record and a zero-value invoice hide it.
                            Return (InvoiceTransID_TransValue <> Nothing)
                        Case TortenixCoreEnums.ViewModeEnum.update
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.view
                            Return True
                        Case Else
                            Return True
                    End Select

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region " Property : PaidValue "

    ''' <summary>
    ''' Reads PaidValue as a Decimal from the linked invoice record; the pattern matches TransValue.
    ''' </summary>
    <VSEditor("tblDLInvoice", "PaidValue")>
    Public ReadOnly Property InvoiceTransID_PaidValue As Global.System.Decimal
        Get
            If IsDesignMode = True Then Return 1

            Dim i_Record As LKDLInvoiceViewModel

            i_Record = Me.InvoiceTransID_DLInvoiceLK
            If i_Record Is Nothing Then Return Nothing

            Return i_Record.PaidValue
        End Get

    End Property


    ''' <summary>
    ''' Same two-step formatting as TransValue: the user formatter is tried first, then the culture
    ''' currency format.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_PaidValue_Formatted As String
        Get
            Dim i_Result As String = ""

            If UserGetFormattedValue("InvoiceTransID_PaidValue", i_Result) = False Then
                ' Uses CurrentCulture through String.Format's default provider. Under en-US, a
                ' paid amount of 50 renders as "$50.00".
                i_Result = String.Format("{0:c}", InvoiceTransID_PaidValue)
            End If

            Return i_Result

        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_PaidValue_Label As String
        Get
            Dim i_Label As String = ""
            If UserGetLabelDsc("InvoiceTransID_PaidValue", i_Label) = False Then
                i_Label = XperiosLanguage.GetLanguageString("PaidValue", "Paid Value")
            End If

            Return i_Label
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_PaidValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_PaidValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.create
                            ' An invoice with nothing paid has PaidValue 0, so in create mode the
                            ' field is hidden, exactly as when no record is linked.
                            Return (InvoiceTransID_PaidValue <> Nothing)
                        Case TortenixCoreEnums.ViewModeEnum.update
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.view
                            Return True
                        Case Else
                            Return True
                    End Select

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region " Property : Status "

    ''' <summary>
    ''' Reads the one-character Status code; the attribute declares MaxLength 1 for the column.
    ''' </summary>
    <VSEditor("tblDLInvoice", "Status", MaxLength:=1)>
    Public ReadOnly Property InvoiceTransID_Status As String
        Get
            ' The design-time code "D" is one of the codes the formatter maps, so the designer
            ' shows "Disputed".
            If IsDesignMode = True Then Return "D"

            Dim i_Record As LKDLInvoiceViewModel

            i_Record = Me.InvoiceTransID_DLInvoiceLK
            ' A missing record gives a null string here, not an empty one. The formatter and the
            ' visibility test both handle that case.
            If i_Record Is Nothing Then Return Nothing

            Return i_Record.Status
        End Get

    End Property


    ''' <summary>
    ''' Maps the status code to display text when no user formatter answers. On that path every
    ''' branch returns directly, so i_Result is returned only when the hook supplied it.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_Status_Formatted As String
        Get
            Dim i_Result As String = ""

            If UserGetFormattedValue("InvoiceTransID_Status", i_Result) = False Then
                ' Checking for Nothing first makes the null case explicit. VB string comparison
                ' treats Nothing as "", so a null would otherwise also reach Case Else and give
                ' "".
                If InvoiceTransID_Status Is Nothing Then
                    Return ""
                End If

                ' Matches single letters D, N, P and R; any other code, including an empty string
                ' or a longer string, yields "". For example, "P" becomes "Pending".
                Select Case (InvoiceTransID_Status)
                    Case "D"
                        Return "Disputed"
                    Case "N"
                        Return "Normal"
                    Case "P"
                        Return "Pending"
                    Case "R"
                        Return "Review"
                    Case Else
                        Return ""
                End Select
            End If

            Return i_Result

        End Get
    End Property

    ''' <summary>
    ''' Label fallback uses the "Status" language key with "Status" as the default text.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_Status_Label As String
        Get
            Dim i_Label As String = ""
            If UserGetLabelDsc("InvoiceTransID_Status", i_Label) = False Then
                i_Label = XperiosLanguage.GetLanguageString("Status", "Status")
            End If

            Return i_Label
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.create
                            ' VB's <> on strings treats Nothing as equal to "", so in create mode
                            ' both a missing record and an empty code hide the field.
                            Return (InvoiceTransID_Status <> "")
                        Case TortenixCoreEnums.ViewModeEnum.update
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.view
                            Return True
                        Case Else
                            Return True
                    End Select

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Per-option visibility for the "D" status choice. Only the hook is consulted and there is no
    ''' ViewMode rule, so the option shows unless the hook returns Hide or an unrecognised result.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_Status_Disputed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_Status_Disputed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same rule for the Normal ("N") option, keyed "InvoiceTransID_Status_Normal".
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_Status_Normal_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_Status_Normal")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same rule for the Pending ("P") option; the key suffix matches the display text.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_Status_Pending_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_Status_Pending")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same rule for the Review ("R") option, the last of the four codes the formatter maps.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_Status_Review_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_Status_Review")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region " Property : OrderNo "

    ''' <summary>
    ''' Reads the order number string, declared with a MaxLength of 50 for its column.
    ''' </summary>
    <VSEditor("tblDLInvoice", "OrderNo", MaxLength:=50)>
    Public ReadOnly Property InvoiceTransID_OrderNo As String
        Get
            ' The design-time text is a visible placeholder, so an unbound layout is recognisable
            ' in the designer.
            If IsDesignMode = True Then Return "(OrderNo Value)"

            Dim i_Record As LKDLInvoiceViewModel

            i_Record = Me.InvoiceTransID_DLInvoiceLK
            ' Returns a null string when no invoice record is linked.
            If i_Record Is Nothing Then Return Nothing

            Return i_Record.OrderNo
        End Get

    End Property

    ''' <summary>
    ''' Label fallback uses the "OrderNo" key with "Order No" as the default text.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_OrderNo_Label As String
        Get
            Dim i_Label As String = ""

            If UserGetLabelDsc("InvoiceTransID_OrderNo", i_Label) = False Then
                i_Label = XperiosLanguage.GetLanguageString("OrderNo", "Order No")
            End If

            Return i_Label
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_OrderNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_OrderNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.create
                            ' Null and empty order numbers are treated alike by VB's string
                            ' inequality, so in create mode the field shows only when it has text.
                            Return (InvoiceTransID_OrderNo <> "")
                        Case TortenixCoreEnums.ViewModeEnum.update
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.view
                            Return True
                        Case Else
                            Return True
                    End Select

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region " Property : InvoiceHeading "

    ''' <summary>
    ''' Reads the invoice heading string, declared with a MaxLength of 255.
    ''' </summary>
    <VSEditor("tblDLInvoice", "InvoiceHeading", MaxLength:=255)>
    Public ReadOnly Property InvoiceTransID_InvoiceHeading As String
        Get
            If IsDesignMode = True Then Return "(InvoiceHeading Value)"

            Dim i_Record As LKDLInvoiceViewModel

            i_Record = Me.InvoiceTransID_DLInvoiceLK
            If i_Record Is Nothing Then Return Nothing

            Return i_Record.InvoiceHeading
        End Get

    End Property

    ''' <summary>
    ''' Label fallback uses the "InvoiceHeading" key with "Invoice Heading" as the default text.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_InvoiceHeading_Label As String
        Get
            Dim i_Label As String = ""

            If UserGetLabelDsc("InvoiceTransID_InvoiceHeading", i_Label) = False Then
                i_Label = XperiosLanguage.GetLanguageString("InvoiceHeading", "Invoice Heading")
            End If

            Return i_Label
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_InvoiceHeading_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceHeading")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.create
                            ' In create mode a blank or missing heading hides the field; the other
                            ' view modes show it regardless.
                            Return (InvoiceTransID_InvoiceHeading <> "")
                        Case TortenixCoreEnums.ViewModeEnum.update
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.view
                            Return True
                        Case Else
                            Return True
                    End Select

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region " Property : AcademicYear "

    ''' <summary>
    ''' Reads the AcademicYear identifier as a non-nullable Guid; a missing record gives the Guid
    ''' default.
    ''' </summary>
    <VSEditor("tblDLInvoice", "AcademicYear")>
    Public ReadOnly Property InvoiceTransID_AcademicYear As Global.System.Guid
        Get
            If IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim i_Record As LKDLInvoiceViewModel

            i_Record = Me.InvoiceTransID_DLInvoiceLK
            If i_Record Is Nothing Then Return Nothing

            Return i_Record.AcademicYear
        End Get

    End Property

    ''' <summary>
    ''' Label fallback uses the "AcademicYear" key with "Academic Year" as the default text.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_AcademicYear_Label As String
        Get
            Dim i_Label As String = ""

            If UserGetLabelDsc("InvoiceTransID_AcademicYear", i_Label) = False Then
                i_Label = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If

            Return i_Label
        End Get
    End Property

    ''' <summary>
    ''' No value test applies. Like Debtor, this field is visible in every view mode unless the hook
    ''' hides it.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.create
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.update
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.view
                            Return True
                        Case Else
                            Return True
                    End Select

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region " Property : AcademicYearTerm "

    ''' <summary>
    ''' AcademicYearTerm is nullable, unlike AcademicYear, so an absent term can be told apart from
    ''' a set one.
    ''' </summary>
    <VSEditor("tblDLInvoice", "AcademicYearTerm")>
    Public ReadOnly Property InvoiceTransID_AcademicYearTerm As Global.System.Nullable(Of Global.System.Guid)
        Get
            ' The design-time value is a real Guid, so HasValue is True in the designer and the
            ' create-mode visibility test shows the field.
            If IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim i_Record As LKDLInvoiceViewModel

            i_Record = Me.InvoiceTransID_DLInvoiceLK
            ' In a nullable property, Nothing is an empty Nullable whose HasValue is False, not a
            ' default Guid.
            If i_Record Is Nothing Then Return Nothing

            Return i_Record.AcademicYearTerm
        End Get

    End Property

    ''' <summary>
    ''' Label fallback uses the "AcademicYearTerm" key with "Academic Year Term" as the default
    ''' text.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_AcademicYearTerm_Label As String
        Get
            Dim i_Label As String = ""

            If UserGetLabelDsc("InvoiceTransID_AcademicYearTerm", i_Label) = False Then
                i_Label = XperiosLanguage.GetLanguageString("AcademicYearTerm", "Academic Year Term")
            End If

            Return i_Label
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_AcademicYearTerm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_AcademicYearTerm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.create
                            ' In create mode the field shows only when a term is present. Both a
                            ' missing record and a record without a term hide it.
                            Return InvoiceTransID_AcademicYearTerm.HasValue
                        Case TortenixCoreEnums.ViewModeEnum.update
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.view
                            Return True
                        Case Else
                            Return True
                    End Select

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region " Property : InvoiceType "

    ''' <summary>
    ''' Reads InvoiceType as a Byte code from the linked invoice record.
    ''' </summary>
    <VSEditor("tblDLInvoice", "InvoiceType")>
    Public ReadOnly Property InvoiceTransID_InvoiceType As Global.System.Byte
        Get
            If IsDesignMode = True Then Return 1

            Dim i_Record As LKDLInvoiceViewModel

            i_Record = Me.InvoiceTransID_DLInvoiceLK
            ' A missing record yields Byte 0, which is not in the formatter's table and so formats
            ' as "".
            If i_Record Is Nothing Then Return Nothing

            Return i_Record.InvoiceType
        End Get

    End Property


    ''' <summary>
    ''' Turns the numeric invoice type into text when no user formatter answers. As with Status, the
    ''' built-in branches return directly.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_InvoiceType_Formatted As String
        Get
            Dim i_Result As String = ""

            If UserGetFormattedValue("InvoiceTransID_InvoiceType", i_Result) = False Then
                ' The cases are listed out of numeric order, but each value is distinct, so order
                ' does not change the result. For example, 2 gives "Termly Invoice", 15 gives
                ' "Exams Sessions", and an unlisted value such as 3 gives "".
                Select Case (InvoiceTransID_InvoiceType)
                    Case 1
                        Return "Yearly Invoice"
                    Case 11
                        Return "Audition"
                    Case 12
                        Return "Event"
                    Case 13
                        Return "Study"
                    Case 15
                        Return "Exams Sessions"
                    Case 16
                        Return "Resource Purchase"
                    Case 2
                        Return "Termly Invoice"
                    Case Else
                        Return ""
                End Select
            End If

            Return i_Result

        End Get
    End Property

    ''' <summary>
    ''' Label fallback uses the "InvoiceType" key with "Invoice Type" as the default text.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_InvoiceType_Label As String
        Get
            Dim i_Label As String = ""
            If UserGetLabelDsc("InvoiceTransID_InvoiceType", i_Label) = False Then
                i_Label = XperiosLanguage.GetLanguageString("InvoiceType", "Invoice Type")
            End If

            Return i_Label
        End Get
    End Property

    ''' <summary>
    ''' This field is visible in every view mode when the hook does not decide, whatever the type
    ''' code.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_InvoiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.create
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.update
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.view
                            Return True
                        Case Else
                            Return True
                    End Select

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Per-option visibility for the type code 1 choice. Its key ends in "YearlyInvoice", and only
    ''' the hook can hide it.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_InvoiceType_YearlyInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceType_YearlyInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The hook key ends in "AuditionInvoice" while the formatted text for code 11 is just
    ''' "Audition". The key must be matched exactly as written here.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_InvoiceType_AuditionInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceType_AuditionInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The option for code 12 uses the "EventInvoice" key suffix; by default it is visible.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_InvoiceType_EventInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceType_EventInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The option for code 13 uses the "StudyInvoice" key suffix; it is hidden only by the hook.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_InvoiceType_StudyInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceType_StudyInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The key suffix is "ExamSessionInvoice", which differs from the "Exams Sessions" text shown
    ''' for code 15.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_InvoiceType_ExamSessionInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceType_ExamSessionInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The option for code 16 uses the "ResourcePurchase" key suffix, which matches its display
    ''' text apart from spacing.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_InvoiceType_ResourcePurchase_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceType_ResourcePurchase")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The option for code 2 uses the "TermlyInvoice" key suffix; it is visible unless the hook
    ''' returns Hide or an unrecognised result.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_InvoiceType_TermlyInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceType_TermlyInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region " Property : PaymentSchedule "

    ''' <summary>
    ''' Reads the optional PaymentSchedule identifier; it is nullable, so an unset schedule is
    ''' distinct from a set one.
    ''' </summary>
    <VSEditor("tblDLInvoice", "PaymentSchedule")>
    Public ReadOnly Property InvoiceTransID_PaymentSchedule As Global.System.Nullable(Of Global.System.Guid)
        Get
            If IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim i_Record As LKDLInvoiceViewModel

            i_Record = Me.InvoiceTransID_DLInvoiceLK
            ' A missing record gives an empty Nullable, which the visibility getter reads as
            ' HasValue False.
            If i_Record Is Nothing Then Return Nothing

            Return i_Record.PaymentSchedule
        End Get

    End Property

    ''' <summary>
    ''' Label fallback uses the "PaymentSchedule" key with "Payment Schedule" as the default text.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_PaymentSchedule_Label As String
        Get
            Dim i_Label As String = ""

            If UserGetLabelDsc("InvoiceTransID_PaymentSchedule", i_Label) = False Then
                i_Label = XperiosLanguage.GetLanguageString("PaymentSchedule", "Payment Schedule")
            End If

            Return i_Label
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_PaymentSchedule_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_PaymentSchedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.create
                            ' In create mode the schedule shows only when the linked invoice has
                            ' one; the other view modes show it regardless.
                            Return InvoiceTransID_PaymentSchedule.HasValue
                        Case TortenixCoreEnums.ViewModeEnum.update
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.view
                            Return True
                        Case Else
                            Return True
                    End Select

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region " Property : CreatedBy "

    ''' <summary>
    ''' Reads CreatedBy as a non-nullable Guid from the linked record; a missing record gives the
    ''' Guid default.
    ''' </summary>
    <VSEditor("tblDLInvoice", "CreatedBy")>
    Public ReadOnly Property InvoiceTransID_CreatedBy As Global.System.Guid
        Get
            If IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim i_Record As LKDLInvoiceViewModel

            i_Record = Me.InvoiceTransID_DLInvoiceLK
            If i_Record Is Nothing Then Return Nothing

            Return i_Record.CreatedBy
        End Get

    End Property

    ''' <summary>
    ''' Label fallback uses the "CreatedBy" key with "Created By" as the default text.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_CreatedBy_Label As String
        Get
            Dim i_Label As String = ""

            If UserGetLabelDsc("InvoiceTransID_CreatedBy", i_Label) = False Then
                i_Label = XperiosLanguage.GetLanguageString("CreatedBy", "Created By")
            End If

            Return i_Label
        End Get
    End Property

    ''' <summary>
    ''' There is no value test. When the hook does not decide, the field is visible in every view
    ''' mode.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_CreatedBy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_CreatedBy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.create
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.update
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.view
                            Return True
                        Case Else
                            Return True
                    End Select

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region " Property : Tags "

    ''' <summary>
    ''' Reads the Tags string, declared with a MaxLength of 4000.
    ''' </summary>
    <VSEditor("tblDLInvoice", "Tags", MaxLength:=4000)>
    Public ReadOnly Property InvoiceTransID_Tags As String
        Get
            If IsDesignMode = True Then Return "(Tags Value)"

            Dim i_Record As LKDLInvoiceViewModel

            i_Record = Me.InvoiceTransID_DLInvoiceLK
            ' A missing record gives a null string; callers that concatenate or measure the value
            ' must allow for that.
            If i_Record Is Nothing Then Return Nothing

            Return i_Record.Tags
        End Get

    End Property

#End Region

#End Region


End Class
