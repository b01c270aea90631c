' Exposes, read-only, the columns of the invoice line reached through
' SubsidyTransLineID_DLInvoiceLineLK, so a view can bind to that linked line's VAT, cost, subsidy,
' bursary, remission and discount values. Each column comes as a group of properties. A value
' getter returns a sample in design mode and a default when there is no linked line. A label first
' asks UserGetLabelDsc and otherwise falls back to a language string, and decimal columns add a
' formatted string that first asks UserGetFormattedValue and otherwise uses String.Format. A
' Visible flag takes the per-field answer from UserCodeCheckVisibility and consults ViewMode only
' when that answer is Notspecified; nothing is cached, so every getter re-reads the link on each
' access.
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core

Partial Public Class DLInvoiceLineViewModel
    Inherits ContactLedgerViewModel

#Region "Subsidy"

#Region "SubsidyTransLineID"

    ''' <summary>
    ''' Visibility of the linked line's TransID has no value test, so a Notspecified answer gives
    ''' True in every view mode, while Hide and any unlisted answer give False.
    ''' </summary>
    Public ReadOnly Property SubsidyTransLineID_TransID_Visible As Boolean
        Get
            ' Secondary... If Hidden or Shown, use that. If Empty/Null/Dont Care... Then Check the View Mode
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_TransID")
                ' A Hide answer from the user-code hook wins outright and ViewMode is never
                ' consulted.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Only Notspecified defers to ViewMode; here Create and Details both reach the
                ' same True below.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case DataViewModes.Create
                        Case DataViewModes.Details
                    End Select
                    Return True
                ' Any enum value other than Hide, Show or Notspecified hides the field, so the
                ' result is False unless one of those three is returned.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Line number of the linked invoice line; the attribute ties it to column TransLineNo of
    ''' tblDLInvoiceLine, and there is no setter, so the value can only be shown.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "TransLineNo")>
    Public ReadOnly Property SubsidyTransLineID_TransLineNo As Integer
        Get
            ' In the designer the link is never touched; 1 is returned so bound controls have a
            ' sample number to show.
            If Bootstrapper.IsDesignMode Then Return 1
            ' The link is read once into vTmp, so the Nothing check and the field read use the
            ' same object, even if the link would return a different one on a second call.
            Dim vTmp = SubsidyTransLineID_DLInvoiceLineLK
            ' With no linked line the number reads as 0, which the Create-mode test in the Visible
            ' flag treats as empty.
            If vTmp Is Nothing Then Return 0
            Return vTmp.TransLineNo
        End Get
    End Property

    ''' <summary>
    ''' The hook is asked with the prefixed property name; when it returns False the language lookup
    ''' runs with the bare key "TransLineNo" and default text "Trans Line No", otherwise vLabel is
    ''' returned as the call left it.
    ''' </summary>
    Public ReadOnly Property SubsidyTransLineID_TransLineNo_Label As String
        Get
            ' Starting from "" means that a hook returning True without setting a text yields an
            ' empty label rather than Nothing.
            Dim vLabel As String = ""
            If Not UserGetLabelDsc("SubsidyTransLineID_TransLineNo", vLabel) Then Return XperiosLanguage.GetLanguageString("TransLineNo", "Trans Line No")
            Return vLabel
        End Get
    End Property

    ''' <summary>
    ''' Same precedence as the other flags, but in Create mode the field is also hidden when the
    ''' line number is empty.
    ''' </summary>
    Public ReadOnly Property SubsidyTransLineID_TransLineNo_Visible As Boolean
        Get
            ' Secondary... If Hidden or Shown, use that. If Empty/Null/Dont Care... Then Check the View Mode
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_TransLineNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case DataViewModes.Create
                            ' Comparing an Integer to Nothing compares it to 0, so in Create mode
                            ' a missing link and a stored 0 both hide the field, while for example
                            ' 3 keeps it visible.
                            If SubsidyTransLineID_TransLineNo = Nothing Then
                                Return False
                            End If
                        ' Details, like any view mode not listed, falls through to True.
                        Case DataViewModes.Details
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' VAT code of the linked line as a non-nullable Guid, tied to column VATCode.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "VATCode")>
    Public ReadOnly Property SubsidyTransLineID_VATCode As System.Guid
        Get
            ' Design mode returns a fixed placeholder GUID parsed from a literal instead of
            ' reading the link.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim vTmp = SubsidyTransLineID_DLInvoiceLineLK
            ' Returning Nothing from a Guid property gives the default Guid, so by value alone a
            ' missing link looks the same as a line whose code holds that default.
            If vTmp Is Nothing Then Return Nothing
            Return vTmp.VATCode
        End Get
    End Property

    Public ReadOnly Property SubsidyTransLineID_VATCode_Label As String
        Get
            Dim vLabel As String = ""
            ' Both the lookup key and the default text are "VATCode", so without a language entry
            ' the label shows the column name as written.
            If Not UserGetLabelDsc("SubsidyTransLineID_VATCode", vLabel) Then Return XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            Return vLabel
        End Get
    End Property

    ''' <summary>
    ''' No Create-mode value test here, so a default Guid never hides the VAT code; with
    ''' Notspecified the answer is always True.
    ''' </summary>
    Public ReadOnly Property SubsidyTransLineID_VATCode_Visible As Boolean
        Get
            ' Secondary... If Hidden or Shown, use that. If Empty/Null/Dont Care... Then Check the View Mode
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case DataViewModes.Create
                        Case DataViewModes.Details
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' VAT rate of the linked line as a Decimal.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "VATRate")>
    Public ReadOnly Property SubsidyTransLineID_VATRate As Decimal
        Get
            ' Design-mode sample is 1, which is non-zero and so also keeps the field visible in
            ' Create mode.
            If Bootstrapper.IsDesignMode Then Return 1
            Dim vTmp = SubsidyTransLineID_DLInvoiceLineLK
            ' Nothing converts to 0D for a Decimal, so a missing link reads as a zero rate.
            If vTmp Is Nothing Then Return Nothing
            Return vTmp.VATRate
        End Get
    End Property

    ''' <summary>
    ''' Unlike the amount columns, the rate is formatted with plain "{0}" rather than currency.
    ''' </summary>
    Public ReadOnly Property SubsidyTransLineID_VATRate_Formatted As String
        Get
            Dim vFormatted As String = ""
            ' String.Format uses the current culture, so a rate of 17.5 becomes "17.5" under en-US
            ' and "17,5" under de-DE when the hook returns False.
            If Not UserGetFormattedValue("SubsidyTransLineID_VATRate", vFormatted) Then Return String.Format("{0}", SubsidyTransLineID_VATRate)
            Return vFormatted
        End Get
    End Property

    Public ReadOnly Property SubsidyTransLineID_VATRate_Label As String
        Get
            Dim vLabel As String = ""
            ' The hook is asked with "SubsidyTransLineID_VATRate" and the language lookup with the
            ' bare "VATRate", which is also the default text.
            If Not UserGetLabelDsc("SubsidyTransLineID_VATRate", vLabel) Then Return XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            Return vLabel
        End Get
    End Property

    ''' <summary>
    ''' In Create mode a zero rate hides the field.
    ''' </summary>
    Public ReadOnly Property SubsidyTransLineID_VATRate_Visible As Boolean
        Get
            ' Secondary... If Hidden or Shown, use that. If Empty/Null/Dont Care... Then Check the View Mode
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case DataViewModes.Create
                            ' The test cannot tell a stored 0% rate from a missing link, because
                            ' both read as 0 here; a rate of 20 stays visible.
                            If SubsidyTransLineID_VATRate = Nothing Then
                                Return False
                            End If
                        Case DataViewModes.Details
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Cost of the linked line, tied to column Cost.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Cost")>
    Public ReadOnly Property SubsidyTransLineID_Cost As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim vTmp = SubsidyTransLineID_DLInvoiceLineLK
            ' A missing link reads as 0 for this Decimal, which the Formatted and Visible
            ' properties then treat like a stored zero.
            If vTmp Is Nothing Then Return Nothing
            Return vTmp.Cost
        End Get
    End Property

    ''' <summary>
    ''' Currency text for the cost; the user-code hook is tried first with the prefixed name.
    ''' </summary>
    Public ReadOnly Property SubsidyTransLineID_Cost_Formatted As String
        Get
            Dim vFormatted As String = ""
            ' "{0:c}" applies the current culture's currency format, so under en-US a cost of 12.5
            ' becomes "$12.50" and a missing link "$0.00".
            If Not UserGetFormattedValue("SubsidyTransLineID_Cost", vFormatted) Then Return String.Format("{0:c}", SubsidyTransLineID_Cost)
            Return vFormatted
        End Get
    End Property

    Public ReadOnly Property SubsidyTransLineID_Cost_Label As String
        Get
            Dim vLabel As String = ""
            If Not UserGetLabelDsc("SubsidyTransLineID_Cost", vLabel) Then Return XperiosLanguage.GetLanguageString("Cost", "Cost")
            Return vLabel
        End Get
    End Property

    ''' <summary>
    ''' Visible flag whose Create-mode test hides a zero cost.
    ''' </summary>
    Public ReadOnly Property SubsidyTransLineID_Cost_Visible As Boolean
        Get
            ' Secondary... If Hidden or Shown, use that. If Empty/Null/Dont Care... Then Check the View Mode
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case DataViewModes.Create
                            ' Decimal compared to Nothing is compared to 0, so 0.00 hides the
                            ' field in Create mode and 0.01 shows it.
                            If SubsidyTransLineID_Cost = Nothing Then
                                Return False
                            End If
                        Case DataViewModes.Details
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Subsidy reference of the linked line as a nullable Guid, so "none" is kept apart from any
    ''' Guid value.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Subsidy")>
    Public ReadOnly Property SubsidyTransLineID_Subsidy As Nullable(Of System.Guid)
        Get
            ' The design-mode placeholder has HasValue True, so in the designer the Create-mode
            ' test passes and the field stays visible.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim vTmp = SubsidyTransLineID_DLInvoiceLineLK
            ' Returning Nothing here gives a Nullable without a value, the same state as a line
            ' whose Subsidy holds no value.
            If vTmp Is Nothing Then Return Nothing
            Return vTmp.Subsidy
        End Get
    End Property

    Public ReadOnly Property SubsidyTransLineID_Subsidy_Label As String
        Get
            Dim vLabel As String = ""
            ' Label lookup uses key "Subsidy" with the same text as default.
            If Not UserGetLabelDsc("SubsidyTransLineID_Subsidy", vLabel) Then Return XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            Return vLabel
        End Get
    End Property

    ''' <summary>
    ''' Visible flag whose Create-mode test hides the field when there is no subsidy reference.
    ''' </summary>
    Public ReadOnly Property SubsidyTransLineID_Subsidy_Visible As Boolean
        Get
            ' Secondary... If Hidden or Shown, use that. If Empty/Null/Dont Care... Then Check the View Mode
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_Subsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case DataViewModes.Create
                            ' An = Nothing comparison on a Nullable yields a null Boolean, which
                            ' If treats as False, so HasValue is the test that actually detects a
                            ' missing reference.
                            If Not SubsidyTransLineID_Subsidy.HasValue Then
                                Return False
                            End If
                        Case DataViewModes.Details
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Subsidy amount of the linked line as a Decimal, tied to column SubsidyAmt.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SubsidyAmt")>
    Public ReadOnly Property SubsidyTransLineID_SubsidyAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim vTmp = SubsidyTransLineID_DLInvoiceLineLK
            ' Missing link gives 0, the same as a line with no subsidy amount.
            If vTmp Is Nothing Then Return Nothing
            Return vTmp.SubsidyAmt
        End Get
    End Property

    Public ReadOnly Property SubsidyTransLineID_SubsidyAmt_Formatted As String
        Get
            Dim vFormatted As String = ""
            ' Currency text; for example 25 under en-US gives "$25.00", and the design-mode sample
            ' 1 gives "$1.00".
            If Not UserGetFormattedValue("SubsidyTransLineID_SubsidyAmt", vFormatted) Then Return String.Format("{0:c}", SubsidyTransLineID_SubsidyAmt)
            Return vFormatted
        End Get
    End Property

    Public ReadOnly Property SubsidyTransLineID_SubsidyAmt_Label As String
        Get
            Dim vLabel As String = ""
            ' Default label text is "Subsidy Amt", with a space the bare key "SubsidyAmt" lacks.
            If Not UserGetLabelDsc("SubsidyTransLineID_SubsidyAmt", vLabel) Then Return XperiosLanguage.GetLanguageString("SubsidyAmt", "Subsidy Amt")
            Return vLabel
        End Get
    End Property

    Public ReadOnly Property SubsidyTransLineID_SubsidyAmt_Visible As Boolean
        Get
            ' Secondary... If Hidden or Shown, use that. If Empty/Null/Dont Care... Then Check the View Mode
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_SubsidyAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case DataViewModes.Create
                            ' In Create mode a zero subsidy amount hides the field, whether it is
                            ' stored or caused by a missing link.
                            If SubsidyTransLineID_SubsidyAmt = Nothing Then
                                Return False
                            End If
                        Case DataViewModes.Details
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The linked line's own SubsidyTransLineID column, one step further along the chain; this
    ''' class only reports it and does not follow it.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SubsidyTransLineID")>
    Public ReadOnly Property SubsidyTransLineID_SubsidyTransLineID As Nullable(Of System.Guid)
        Get
            ' The placeholder Guid keeps HasValue True in the designer.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim vTmp = SubsidyTransLineID_DLInvoiceLineLK
            If vTmp Is Nothing Then Return Nothing
            ' A line whose column holds no value passes through as a Nullable without value, as
            ' the missing-link branch does.
            Return vTmp.SubsidyTransLineID
        End Get
    End Property

    Public ReadOnly Property SubsidyTransLineID_SubsidyTransLineID_Label As String
        Get
            Dim vLabel As String = ""
            ' Default text "Subsidy Trans Line ID" is used only when the hook returns False and
            ' the language lookup then falls back to it.
            If Not UserGetLabelDsc("SubsidyTransLineID_SubsidyTransLineID", vLabel) Then Return XperiosLanguage.GetLanguageString("SubsidyTransLineID", "Subsidy Trans Line ID")
            Return vLabel
        End Get
    End Property

    Public ReadOnly Property SubsidyTransLineID_SubsidyTransLineID_Visible As Boolean
        Get
            ' Secondary... If Hidden or Shown, use that. If Empty/Null/Dont Care... Then Check the View Mode
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_SubsidyTransLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case DataViewModes.Create
                            ' HasValue rather than = Nothing for the same Nullable reason as the
                            ' Subsidy flag; an empty reference hides the field in Create mode.
                            If Not SubsidyTransLineID_SubsidyTransLineID.HasValue Then
                                Return False
                            End If
                        Case DataViewModes.Details
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' First bursary reference of the linked line as a nullable Guid, tied to column Bursary1.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary1")>
    Public ReadOnly Property SubsidyTransLineID_Bursary1 As Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim vTmp = SubsidyTransLineID_DLInvoiceLineLK
            If vTmp Is Nothing Then Return Nothing
            ' Returned as stored, so a line without a first bursary gives a Nullable without
            ' value, as the missing-link branch does.
            Return vTmp.Bursary1
        End Get
    End Property

    Public ReadOnly Property SubsidyTransLineID_Bursary1_Label As String
        Get
            Dim vLabel As String = ""
            ' Bursary labels differ only by number; the default text adds a space, as in "Bursary
            ' 1".
            If Not UserGetLabelDsc("SubsidyTransLineID_Bursary1", vLabel) Then Return XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            Return vLabel
        End Get
    End Property

    ''' <summary>
    ''' Visible flag whose Create-mode test hides the field when there is no first bursary
    ''' reference.
    ''' </summary>
    Public ReadOnly Property SubsidyTransLineID_Bursary1_Visible As Boolean
        Get
            ' Secondary... If Hidden or Shown, use that. If Empty/Null/Dont Care... Then Check the View Mode
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_Bursary1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case DataViewModes.Create
                            ' Each bursary flag tests only its own reference, so a line with
                            ' Bursary1 set and Bursary2 empty shows only the first in Create mode.
                            If Not SubsidyTransLineID_Bursary1.HasValue Then
                                Return False
                            End If
                        Case DataViewModes.Details
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Second bursary reference, read the same way as the first.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary2")>
    Public ReadOnly Property SubsidyTransLineID_Bursary2 As Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim vTmp = SubsidyTransLineID_DLInvoiceLineLK
            If vTmp Is Nothing Then Return Nothing
            Return vTmp.Bursary2
        End Get
    End Property

    Public ReadOnly Property SubsidyTransLineID_Bursary2_Label As String
        Get
            Dim vLabel As String = ""
            If Not UserGetLabelDsc("SubsidyTransLineID_Bursary2", vLabel) Then Return XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            Return vLabel
        End Get
    End Property

    Public ReadOnly Property SubsidyTransLineID_Bursary2_Visible As Boolean
        Get
            ' Secondary... If Hidden or Shown, use that. If Empty/Null/Dont Care... Then Check the View Mode
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_Bursary2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case DataViewModes.Create
                            ' An empty second bursary hides only this field in Create mode;
                            ' Details mode still shows it.
                            If Not SubsidyTransLineID_Bursary2.HasValue Then
                                Return False
                            End If
                        Case DataViewModes.Details
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Amount for the first bursary as a Decimal, tied to column Bursary1Amt.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary1Amt")>
    Public ReadOnly Property SubsidyTransLineID_Bursary1Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim vTmp = SubsidyTransLineID_DLInvoiceLineLK
            ' Missing link gives 0D, so the amount shows as zero currency in the Formatted
            ' property.
            If vTmp Is Nothing Then Return Nothing
            Return vTmp.Bursary1Amt
        End Get
    End Property

    Public ReadOnly Property SubsidyTransLineID_Bursary1Amt_Formatted As String
        Get
            Dim vFormatted As String = ""
            ' With the hook returning False, 40 becomes "$40.00" under en-US; the currency symbol
            ' and separators follow the current culture.
            If Not UserGetFormattedValue("SubsidyTransLineID_Bursary1Amt", vFormatted) Then Return String.Format("{0:c}", SubsidyTransLineID_Bursary1Amt)
            Return vFormatted
        End Get
    End Property

    Public ReadOnly Property SubsidyTransLineID_Bursary1Amt_Label As String
        Get
            Dim vLabel As String = ""
            If Not UserGetLabelDsc("SubsidyTransLineID_Bursary1Amt", vLabel) Then Return XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
            Return vLabel
        End Get
    End Property

    ''' <summary>
    ''' Visible flag whose Create-mode test hides a zero amount for the first bursary.
    ''' </summary>
    Public ReadOnly Property SubsidyTransLineID_Bursary1Amt_Visible As Boolean
        Get
            ' Secondary... If Hidden or Shown, use that. If Empty/Null/Dont Care... Then Check the View Mode
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_Bursary1Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case DataViewModes.Create
                            ' A zero first-bursary amount hides the field in Create mode even when
                            ' the Bursary1 reference itself has a value, because the two flags are
                            ' independent.
                            If SubsidyTransLineID_Bursary1Amt = Nothing Then
                                Return False
                            End If
                        Case DataViewModes.Details
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Amount for the second bursary, read the same way as Bursary1Amt.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary2Amt")>
    Public ReadOnly Property SubsidyTransLineID_Bursary2Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim vTmp = SubsidyTransLineID_DLInvoiceLineLK
            If vTmp Is Nothing Then Return Nothing
            Return vTmp.Bursary2Amt
        End Get
    End Property

    Public ReadOnly Property SubsidyTransLineID_Bursary2Amt_Formatted As String
        Get
            Dim vFormatted As String = ""
            ' Currency text for the second bursary amount, from the hook when it returns True and
            ' otherwise from "{0:c}".
            If Not UserGetFormattedValue("SubsidyTransLineID_Bursary2Amt", vFormatted) Then Return String.Format("{0:c}", SubsidyTransLineID_Bursary2Amt)
            Return vFormatted
        End Get
    End Property

    Public ReadOnly Property SubsidyTransLineID_Bursary2Amt_Label As String
        Get
            Dim vLabel As String = ""
            If Not UserGetLabelDsc("SubsidyTransLineID_Bursary2Amt", vLabel) Then Return XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
            Return vLabel
        End Get
    End Property

    Public ReadOnly Property SubsidyTransLineID_Bursary2Amt_Visible As Boolean
        Get
            ' Secondary... If Hidden or Shown, use that. If Empty/Null/Dont Care... Then Check the View Mode
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_Bursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case DataViewModes.Create
                            ' Zero hides the field in Create mode; for example 0 is hidden and
                            ' 15.75 is shown.
                            If SubsidyTransLineID_Bursary2Amt = Nothing Then
                                Return False
                            End If
                        Case DataViewModes.Details
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Remission reference of the linked line as a nullable Guid, tied to column Remission.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Remission")>
    Public ReadOnly Property SubsidyTransLineID_Remission As Nullable(Of System.Guid)
        Get
            ' The design-mode placeholder carries a value, unlike the missing-link result below.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim vTmp = SubsidyTransLineID_DLInvoiceLineLK
            If vTmp Is Nothing Then Return Nothing
            Return vTmp.Remission
        End Get
    End Property

    Public ReadOnly Property SubsidyTransLineID_Remission_Label As String
        Get
            Dim vLabel As String = ""
            If Not UserGetLabelDsc("SubsidyTransLineID_Remission", vLabel) Then Return XperiosLanguage.GetLanguageString("Remission", "Remission")
            Return vLabel
        End Get
    End Property

    ''' <summary>
    ''' Visible flag whose Create-mode test hides the field when there is no remission reference.
    ''' </summary>
    Public ReadOnly Property SubsidyTransLineID_Remission_Visible As Boolean
        Get
            ' Secondary... If Hidden or Shown, use that. If Empty/Null/Dont Care... Then Check the View Mode
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_Remission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case DataViewModes.Create
                            ' A missing link and a line without remission both give HasValue False
                            ' and hide the field in Create mode.
                            If Not SubsidyTransLineID_Remission.HasValue Then
                                Return False
                            End If
                        Case DataViewModes.Details
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Remission amount as a Decimal, tied to column RemissionAmt.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "RemissionAmt")>
    Public ReadOnly Property SubsidyTransLineID_RemissionAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim vTmp = SubsidyTransLineID_DLInvoiceLineLK
            If vTmp Is Nothing Then Return Nothing
            Return vTmp.RemissionAmt
        End Get
    End Property

    Public ReadOnly Property SubsidyTransLineID_RemissionAmt_Formatted As String
        Get
            Dim vFormatted As String = ""
            ' Currency fallback; under en-US 100 becomes "$100.00" and a missing link "$0.00".
            If Not UserGetFormattedValue("SubsidyTransLineID_RemissionAmt", vFormatted) Then Return String.Format("{0:c}", SubsidyTransLineID_RemissionAmt)
            Return vFormatted
        End Get
    End Property

    Public ReadOnly Property SubsidyTransLineID_RemissionAmt_Label As String
        Get
            Dim vLabel As String = ""
            If Not UserGetLabelDsc("SubsidyTransLineID_RemissionAmt", vLabel) Then Return XperiosLanguage.GetLanguageString("RemissionAmt", "Remission Amt")
            Return vLabel
        End Get
    End Property

    ''' <summary>
    ''' Visible flag whose Create-mode test hides a zero remission amount.
    ''' </summary>
    Public ReadOnly Property SubsidyTransLineID_RemissionAmt_Visible As Boolean
        Get
            ' Secondary... If Hidden or Shown, use that. If Empty/Null/Dont Care... Then Check the View Mode
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_RemissionAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case DataViewModes.Create
                            ' A zero remission amount hides the field in Create mode, whatever the
                            ' Remission reference holds.
                            If SubsidyTransLineID_RemissionAmt = Nothing Then
                                Return False
                            End If
                        Case DataViewModes.Details
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Discount code reference of the linked line as a nullable Guid, tied to column
    ''' DiscountCodeID.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountCodeID")>
    Public ReadOnly Property SubsidyTransLineID_DiscountCodeID As Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim vTmp = SubsidyTransLineID_DLInvoiceLineLK
            If vTmp Is Nothing Then Return Nothing
            ' Returned as stored, so a line without a discount code gives a Nullable without
            ' value.
            Return vTmp.DiscountCodeID
        End Get
    End Property

    Public ReadOnly Property SubsidyTransLineID_DiscountCodeID_Label As String
        Get
            Dim vLabel As String = ""
            ' Default label text "Discount Code ID" is used only when both the hook and the
            ' language entry give nothing.
            If Not UserGetLabelDsc("SubsidyTransLineID_DiscountCodeID", vLabel) Then Return XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
            Return vLabel
        End Get
    End Property

    ''' <summary>
    ''' Visible flag whose Create-mode test hides the field when there is no discount code
    ''' reference.
    ''' </summary>
    Public ReadOnly Property SubsidyTransLineID_DiscountCodeID_Visible As Boolean
        Get
            ' Secondary... If Hidden or Shown, use that. If Empty/Null/Dont Care... Then Check the View Mode
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_DiscountCodeID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case DataViewModes.Create
                            ' HasValue detects the missing reference; in Details mode the field
                            ' shows whether or not a code is set.
                            If Not SubsidyTransLineID_DiscountCodeID.HasValue Then
                                Return False
                            End If
                        Case DataViewModes.Details
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Discount amount for the code as a Decimal, tied to column DiscountCodeAmt.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountCodeAmt")>
    Public ReadOnly Property SubsidyTransLineID_DiscountCodeAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim vTmp = SubsidyTransLineID_DLInvoiceLineLK
            If vTmp Is Nothing Then Return Nothing
            Return vTmp.DiscountCodeAmt
        End Get
    End Property

    Public ReadOnly Property SubsidyTransLineID_DiscountCodeAmt_Formatted As String
        Get
            Dim vFormatted As String = ""
            ' With the hook returning False, 5 becomes "$5.00" under en-US.
            If Not UserGetFormattedValue("SubsidyTransLineID_DiscountCodeAmt", vFormatted) Then Return String.Format("{0:c}", SubsidyTransLineID_DiscountCodeAmt)
            Return vFormatted
        End Get
    End Property

    Public ReadOnly Property SubsidyTransLineID_DiscountCodeAmt_Label As String
        Get
            Dim vLabel As String = ""
            If Not UserGetLabelDsc("SubsidyTransLineID_DiscountCodeAmt", vLabel) Then Return XperiosLanguage.GetLanguageString("DiscountCodeAmt", "Discount Code Amt")
            Return vLabel
        End Get
    End Property

    ''' <summary>
    ''' Visible flag whose Create-mode test hides a zero discount amount.
    ''' </summary>
    Public ReadOnly Property SubsidyTransLineID_DiscountCodeAmt_Visible As Boolean
        Get
            ' Secondary... If Hidden or Shown, use that. If Empty/Null/Dont Care... Then Check the View Mode
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_DiscountCodeAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case DataViewModes.Create
                            ' A zero discount amount hides the field in Create mode, independently
                            ' of DiscountCodeID.
                            If SubsidyTransLineID_DiscountCodeAmt = Nothing Then
                                Return False
                            End If
                        Case DataViewModes.Details
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Discount description as a String; the attribute also carries MaxLength 255 for the column.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountDsc", MaxLength:=255)>
    Public ReadOnly Property SubsidyTransLineID_DiscountDsc As String
        Get
            ' Design mode returns readable sample text instead of a number or Guid.
            If Bootstrapper.IsDesignMode Then Return "(DiscountDsc Value)"
            Dim vTmp = SubsidyTransLineID_DLInvoiceLineLK
            ' Here Nothing is a real null String, unlike the numeric getters where Nothing becomes
            ' zero.
            If vTmp Is Nothing Then Return Nothing
            Return vTmp.DiscountDsc
        End Get
    End Property

    Public ReadOnly Property SubsidyTransLineID_DiscountDsc_Label As String
        Get
            Dim vLabel As String = ""
            ' The default label text is "Discount", not the key "DiscountDsc", so without a
            ' language entry the column reads as plain "Discount".
            If Not UserGetLabelDsc("SubsidyTransLineID_DiscountDsc", vLabel) Then Return XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            Return vLabel
        End Get
    End Property

    ''' <summary>
    ''' Visible flag whose Create-mode test hides an empty discount description.
    ''' </summary>
    Public ReadOnly Property SubsidyTransLineID_DiscountDsc_Visible As Boolean
        Get
            ' Secondary... If Hidden or Shown, use that. If Empty/Null/Dont Care... Then Check the View Mode
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_DiscountDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case DataViewModes.Create
                            ' VB string equality treats Nothing and "" as equal, so a missing link
                            ' and an empty description both hide the field in Create mode, while a
                            ' single space keeps it visible.
                            If SubsidyTransLineID_DiscountDsc = "" Then
                                Return False
                            End If
                        Case DataViewModes.Details
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Sibling discount of the linked line as a Decimal, tied to column SiblingDiscount.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscount")>
    Public ReadOnly Property SubsidyTransLineID_SiblingDiscount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim vTmp = SubsidyTransLineID_DLInvoiceLineLK
            ' Missing link gives 0D, as for the other amounts.
            If vTmp Is Nothing Then Return Nothing
            Return vTmp.SiblingDiscount
        End Get
    End Property

    Public ReadOnly Property SubsidyTransLineID_SiblingDiscount_Formatted As String
        Get
            Dim vFormatted As String = ""
            ' Shown as currency like the other amounts, for example 10 as "$10.00" under en-US,
            ' unless the hook supplies its own text.
            If Not UserGetFormattedValue("SubsidyTransLineID_SiblingDiscount", vFormatted) Then Return String.Format("{0:c}", SubsidyTransLineID_SiblingDiscount)
            Return vFormatted
        End Get
    End Property

    Public ReadOnly Property SubsidyTransLineID_SiblingDiscount_Label As String
        Get
            Dim vLabel As String = ""
            ' Default label text is "Sibling Discount"; the hook is asked first with the prefixed
            ' name.
            If Not UserGetLabelDsc("SubsidyTransLineID_SiblingDiscount", vLabel) Then Return XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
            Return vLabel
        End Get
    End Property

    ''' <summary>
    ''' Visible flag whose Create-mode test hides a zero sibling discount.
    ''' </summary>
    Public ReadOnly Property SubsidyTransLineID_SiblingDiscount_Visible As Boolean
        Get
            ' Secondary... If Hidden or Shown, use that. If Empty/Null/Dont Care... Then Check the View Mode
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_SiblingDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case DataViewModes.Create
                            ' A zero sibling discount hides the field in Create mode; any non-zero
                            ' value, including a negative one, keeps it visible.
                            If SubsidyTransLineID_SiblingDiscount = Nothing Then
                                Return False
                            End If
                        Case DataViewModes.Details
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region


#End Region

End Class
