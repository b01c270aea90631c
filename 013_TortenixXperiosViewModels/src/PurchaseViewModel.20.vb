' Read-only display properties on the purchase view model for the columns of a linked invoice
' line, reached through Term6InvoiceLineID_DLInvoiceLineLK, plus the label and visibility of the
' Term5InvoiceLineID_CalculationDsc field. Each column has a value getter, a label, a visibility
' flag and, for decimals, a formatted string, and these all feed one another. A value getter
' returns a fixed value in design mode and an empty result when no line is linked. Labels and
' formatted strings ask the user-code hooks first and fall back to built-in defaults. Visibility
' takes a user-code decision first; otherwise, in Read mode, empty values are hidden.
Imports System.ComponentModel
Imports System.Data.SqlTypes
Imports System.Net.Http
Imports HtmlAgilityPack
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class PurchaseViewModel

#Region "Term6InvoiceLine Fields - Secondary Table 'InvoiceLineID'"

#Region "Term5InvoiceLineID_CalculationDsc"

#Region "--Label--"

    ''' <summary>
    ''' Nothing is cached, so the label is worked out again on every read. A user-code override from
    ''' UserGetLabelDsc wins over the language lookup.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_CalculationDsc_Label As String
        Get
            Dim _Label As String = ""
            ' UserGetLabelDsc is handed the field key and the local _Label. A False result sends
            ' control to the language lookup, and _Label starts as "" so that it holds a string
            ' either way.
            If UserGetLabelDsc("Term5InvoiceLineID_CalculationDsc", _Label) = False Then
                ' The lookup is keyed by the bare column name, "CalculationDsc", without the Term5
                ' prefix, and it carries the readable text "Calculation" beside the key.
                _Label = XperiosLanguage.GetLanguageString("CalculationDsc", "Calculation")
            End If
            ' The result is whatever the hook or the lookup left in _Label, returned unchanged.
            Return _Label
        End Get
    End Property

#End Region

#Region "--Visible--"

    ''' <summary>
    ''' Three layers decide visibility: the user-code verdict, then the view mode, then whether the
    ''' value is empty. For example, with no user-code rule, Read mode and a description of "" or
    ''' Nothing, the result is False.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_CalculationDsc_Visible As Boolean
        Get
            ' The user-code hook is asked with the field's full property name. An explicit Hide or
            ' Show ends the decision here, whatever the mode or value.
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_CalculationDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only when user code expresses no preference does the current ViewMode
                    ' decide.
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Read
                            ' In Visual Basic, comparing a string to "" with = is also True when
                            ' the string is Nothing, so a missing description hides the field just
                            ' as an empty one does.
                            If Me.Term5InvoiceLineID_CalculationDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        ' Outside Read mode the field shows even when it is empty, so that it
                        ' stays on screen where a value could be seen or entered.
                        Case Else
                            Return True
                    End Select
                ' A verdict that matches none of the three named values hides the field rather
                ' than showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#End Region

#Region "Term6InvoiceLineID_TransID"

    ''' <summary>
    ''' The attribute records the source table and column that this property mirrors. Note that the
    ''' getter has no setter, so the value is display-only here.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "TransID")>
    Public ReadOnly Property Term6InvoiceLineID_TransID As Guid
        Get
            ' The design-mode check comes before the lookup access, so a designer surface gets a
            ' fixed parsed GUID without needing a loaded invoice line.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Guid is a non-nullable structure, so returning Nothing here yields the type's
            ' default Guid rather than a null. Callers cannot tell "no linked line" from a stored
            ' default through this property.
            If Me.Term6InvoiceLineID_DLInvoiceLineLK Is Nothing Then Return Nothing
            ' The value is read straight from the linked line on each access; this class keeps no
            ' local copy.
            Return Me.Term6InvoiceLineID_DLInvoiceLineLK.TransID
        End Get
    End Property

#Region "--Label--"

    ''' <summary>
    ''' The user-code hook takes precedence; otherwise the language lookup with key "TransID" and
    ''' readable text "Trans ID" supplies the label.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_TransID_Label As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID_TransID", _Label) = False Then
                _Label = XperiosLanguage.GetLanguageString("TransID", "Trans ID")
            End If
            Return _Label
        End Get
    End Property

#End Region

#Region "--Visible--"

    ''' <summary>
    ''' Unlike most fields here, there is no emptiness test: with no user-code verdict the field
    ''' shows in every view mode, including Read.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_TransID_Visible As Boolean
        Get
            ' Hide and Show from user code still override the default of showing the field.
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_TransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The inner Select has only Case Else, so ViewMode has no effect on the
                    ' outcome for this field.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                ' Any unrecognised verdict hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#End Region

#Region "Term6InvoiceLineID_TransLineNo"

    ''' <summary>
    ''' The integer column mirrors the line number of the linked transaction.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "TransLineNo")>
    Public ReadOnly Property Term6InvoiceLineID_TransLineNo As Integer
        Get
            ' Design mode returns 1, which is non-zero, so the Read-mode visibility check shows
            ' the field on a designer surface.
            If Bootstrapper.IsDesignMode = True Then Return 1
            ' Nothing converted to Integer is 0, so a missing linked line reads as line number 0.
            ' Through the visibility rule below, that hides the field in Read mode.
            If Me.Term6InvoiceLineID_DLInvoiceLineLK Is Nothing Then Return Nothing
            Return Me.Term6InvoiceLineID_DLInvoiceLineLK.TransLineNo
        End Get
    End Property

#Region "--Label--"

    ''' <summary>
    ''' The label is resolved by user code first, then by the language key "TransLineNo".
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_TransLineNo_Label As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID_TransLineNo", _Label) = False Then
                _Label = XperiosLanguage.GetLanguageString("TransLineNo", "Trans Line No")
            End If
            Return _Label
        End Get
    End Property

#End Region

#Region "--Visible--"

    ''' <summary>
    ''' Visibility in Read mode hinges on the value being non-zero; other modes show the field when
    ''' user code is silent.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_TransLineNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_TransLineNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Read
                            ' This re-reads the value property, so it passes through the
                            ' design-mode and missing-line branches. For example, a missing line
                            ' gives 0 here and the method returns False.
                            If Me.Term6InvoiceLineID_TransLineNo = 0 Then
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

#End Region

#Region "Term6InvoiceLineID_VATCode"

    ''' <summary>
    ''' The VAT code column is a non-nullable GUID on the linked line.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "VATCode")>
    Public ReadOnly Property Term6InvoiceLineID_VATCode As Guid
        Get
            ' The design-mode return comes first and skips the lookup object entirely.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' As with TransID, Nothing here becomes the default Guid, because the property type is
            ' not nullable.
            If Me.Term6InvoiceLineID_DLInvoiceLineLK Is Nothing Then Return Nothing
            Return Me.Term6InvoiceLineID_DLInvoiceLineLK.VATCode
        End Get
    End Property

#Region "--Label--"

    ''' <summary>
    ''' The key and readable text are both "VATCode"; the user-code override is still consulted
    ''' first.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_VATCode_Label As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID_VATCode", _Label) = False Then
                _Label = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return _Label
        End Get
    End Property

#End Region

#Region "--Visible--"

    ''' <summary>
    ''' This field has no emptiness test: with no user-code verdict it shows in every view mode.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' ViewMode is examined but not acted on, since only Case Else is present.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                ' An unrecognised user-code verdict hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#End Region

#Region "Term6InvoiceLineID_VATRate"

    ''' <summary>
    ''' The VAT rate is held as a Decimal, read from the linked line.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "VATRate")>
    Public ReadOnly Property Term6InvoiceLineID_VATRate As Decimal
        Get
            ' The literal 1.0 is a Double and is widened to Decimal 1 on return.
            If Bootstrapper.IsDesignMode = True Then Return 1.0
            ' A missing linked line turns Nothing into Decimal 0, which the visibility rule treats
            ' as empty.
            If Me.Term6InvoiceLineID_DLInvoiceLineLK Is Nothing Then Return Nothing
            Return Me.Term6InvoiceLineID_DLInvoiceLineLK.VATRate
        End Get
    End Property

#Region "--Formatted--"

    ''' <summary>
    ''' The formatted value goes through the user-code hook before any default format is applied, so
    ''' a project-specific format can replace it.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_VATRate_Formatted As String
        Get
            Dim _Formatted As String = ""
            ' The hook has the same shape as UserGetLabelDsc: a False result means no override,
            ' and the default format below is used.
            If UserGetFormattedValue("Term6InvoiceLineID_VATRate", _Formatted) = False Then
                ' The format is "{0}" with no specifier, so the decimal is written in the current
                ' culture's general form, not as currency. For example, 17.5 gives "17.5" under
                ' en-US and "17,5" under de-DE.
                _Formatted = String.Format("{0}", Me.Term6InvoiceLineID_VATRate)
            End If
            Return _Formatted
        End Get
    End Property

#End Region

#Region "--Label--"

    ''' <summary>
    ''' The user-code label comes first; otherwise the lookup key "VATRate" is used.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_VATRate_Label As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID_VATRate", _Label) = False Then
                _Label = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            End If
            Return _Label
        End Get
    End Property

#End Region

#Region "--Visible--"

    ''' <summary>
    ''' Read mode hides a zero rate; other modes show the field unless user code says otherwise.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_VATRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Read
                            ' The comparison is against 0.0D, so a line whose stored rate is
                            ' genuinely zero is hidden in Read mode, exactly like a missing line.
                            If Me.Term6InvoiceLineID_VATRate = 0.0D Then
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

#End Region

#Region "Term6InvoiceLineID_Cost"

    ''' <summary>
    ''' The cost column of the linked line is exposed as a Decimal.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Cost")>
    Public ReadOnly Property Term6InvoiceLineID_Cost As Decimal
        Get
            ' Design mode returns Decimal 1, so the cost shows and formats on a designer surface.
            If Bootstrapper.IsDesignMode = True Then Return 1.0
            ' Without a linked line the cost reads as 0, not as an error.
            If Me.Term6InvoiceLineID_DLInvoiceLineLK Is Nothing Then Return Nothing
            Return Me.Term6InvoiceLineID_DLInvoiceLineLK.Cost
        End Get
    End Property

#Region "--Formatted--"

    ''' <summary>
    ''' The formatted cost has no state of its own: it is built on each read from the value
    ''' property, unless user code supplies a string.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_Cost_Formatted As String
        Get
            Dim _Formatted As String = ""
            If UserGetFormattedValue("Term6InvoiceLineID_Cost", _Formatted) = False Then
                ' The "c" specifier formats as currency in the current culture. For example, 12.5
                ' gives "$12.50" under en-US, and the symbol, separators and negative-value layout
                ' all follow the culture.
                _Formatted = String.Format("{0:c}", Me.Term6InvoiceLineID_Cost)
            End If
            Return _Formatted
        End Get
    End Property

#End Region

#Region "--Label--"

    ''' <summary>
    ''' The label comes from user code if it supplies one, otherwise from the lookup key "Cost".
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_Cost_Label As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID_Cost", _Label) = False Then
                _Label = XperiosLanguage.GetLanguageString("Cost", "Cost")
            End If
            Return _Label
        End Get
    End Property

#End Region

#Region "--Visible--"

    ''' <summary>
    ''' A zero or missing cost is hidden in Read mode when user code gives no verdict.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_Cost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Read
                            ' A cost of exactly 0 counts as empty, so a free line's cost is not
                            ' shown in Read mode.
                            If Me.Term6InvoiceLineID_Cost = 0.0D Then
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

#End Region

#Region "Term6InvoiceLineID_Subsidy"

    ''' <summary>
    ''' Subsidy is a nullable GUID, so an absent reference can be carried as null instead of a
    ''' default value.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Subsidy")>
    Public ReadOnly Property Term6InvoiceLineID_Subsidy As Guid?
        Get
            ' The parsed Guid is wrapped into a Guid? that has a value, so a designer surface sees
            ' the field as filled.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Because the type is nullable, Nothing stays a true null here, unlike the
            ' non-nullable TransID and VATCode getters.
            If Me.Term6InvoiceLineID_DLInvoiceLineLK Is Nothing Then Return Nothing
            Return Me.Term6InvoiceLineID_DLInvoiceLineLK.Subsidy
        End Get
    End Property

#Region "--Label--"

    ''' <summary>
    ''' The user-code override comes first; otherwise the lookup key "Subsidy" supplies the label.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_Subsidy_Label As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID_Subsidy", _Label) = False Then
                _Label = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            End If
            Return _Label
        End Get
    End Property

#End Region

#Region "--Visible--"

    ''' <summary>
    ''' For reference fields, emptiness means null rather than zero or "".
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_Subsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_Subsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Read
                            ' Is Nothing tests for a missing value. For example, a linked line
                            ' without a subsidy, or no linked line at all, hides the field in Read
                            ' mode.
                            If Me.Term6InvoiceLineID_Subsidy Is Nothing Then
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

#End Region

#Region "Term6InvoiceLineID_SubsidyAmt"

    ''' <summary>
    ''' The amount that belongs with the Subsidy reference, held as a Decimal.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SubsidyAmt")>
    Public ReadOnly Property Term6InvoiceLineID_SubsidyAmt As Decimal
        Get
            ' Design mode gives Decimal 1.
            If Bootstrapper.IsDesignMode = True Then Return 1.0
            ' A missing line reads as a 0 amount.
            If Me.Term6InvoiceLineID_DLInvoiceLineLK Is Nothing Then Return Nothing
            Return Me.Term6InvoiceLineID_DLInvoiceLineLK.SubsidyAmt
        End Get
    End Property

#Region "--Formatted--"

    ''' <summary>
    ''' This uses the same hook-then-currency pattern as the cost.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SubsidyAmt_Formatted As String
        Get
            Dim _Formatted As String = ""
            If UserGetFormattedValue("Term6InvoiceLineID_SubsidyAmt", _Formatted) = False Then
                ' The currency format follows the current culture, so the same 0 shows as "$0.00"
                ' under en-US, though the visibility rule may hide it.
                _Formatted = String.Format("{0:c}", Me.Term6InvoiceLineID_SubsidyAmt)
            End If
            Return _Formatted
        End Get
    End Property

#End Region

#Region "--Label--"

    ''' <summary>
    ''' The label key is "SubsidyAmt", with "Subsidy Amt" as its readable text.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SubsidyAmt_Label As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID_SubsidyAmt", _Label) = False Then
                _Label = XperiosLanguage.GetLanguageString("SubsidyAmt", "Subsidy Amt")
            End If
            Return _Label
        End Get
    End Property

#End Region

#Region "--Visible--"

    ''' <summary>
    ''' A zero amount hides in Read mode. This is independent of the Subsidy reference's own
    ''' visibility, so either can show without the other.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SubsidyAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SubsidyAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Read
                            ' The test is on the amount alone and does not check whether the
                            ' Subsidy reference is set.
                            If Me.Term6InvoiceLineID_SubsidyAmt = 0.0D Then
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

#End Region

#Region "Term6InvoiceLineID_SubsidyTransLineID"

    ''' <summary>
    ''' A nullable GUID on the linked line, mirroring the column SubsidyTransLineID.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SubsidyTransLineID")>
    Public ReadOnly Property Term6InvoiceLineID_SubsidyTransLineID As Guid?
        Get
            ' On a designer surface the value is non-null, so the field counts as filled.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Both a missing linked line and a null column value come back as Nothing.
            If Me.Term6InvoiceLineID_DLInvoiceLineLK Is Nothing Then Return Nothing
            Return Me.Term6InvoiceLineID_DLInvoiceLineLK.SubsidyTransLineID
        End Get
    End Property

#Region "--Label--"

    ''' <summary>
    ''' User code may override the label; otherwise the key "SubsidyTransLineID" is used.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SubsidyTransLineID_Label As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID_SubsidyTransLineID", _Label) = False Then
                _Label = XperiosLanguage.GetLanguageString("SubsidyTransLineID", "Subsidy Trans Line ID")
            End If
            Return _Label
        End Get
    End Property

#End Region

#Region "--Visible--"

    ''' <summary>
    ''' In Read mode the field is hidden while the reference is null.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SubsidyTransLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SubsidyTransLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Read
                            ' Is Nothing is the emptiness test because the property type is Guid?.
                            If Me.Term6InvoiceLineID_SubsidyTransLineID Is Nothing Then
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

#End Region

#Region "Term6InvoiceLineID_Bursary1"

    ''' <summary>
    ''' The first bursary reference, nullable so that "none" is representable.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary1")>
    Public ReadOnly Property Term6InvoiceLineID_Bursary1 As Guid?
        Get
            ' Design mode yields a non-null value, so the field is visible there in Read mode.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Without a linked line the result is null, never an exception.
            If Me.Term6InvoiceLineID_DLInvoiceLineLK Is Nothing Then Return Nothing
            Return Me.Term6InvoiceLineID_DLInvoiceLineLK.Bursary1
        End Get
    End Property

#Region "--Label--"

    ''' <summary>
    ''' The lookup key is "Bursary1"; a user-code label wins when present.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_Bursary1_Label As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID_Bursary1", _Label) = False Then
                _Label = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            End If
            Return _Label
        End Get
    End Property

#End Region

#Region "--Visible--"

    ''' <summary>
    ''' A null reference hides in Read mode; Edit and other modes keep the field on screen.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_Bursary1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_Bursary1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Read
                            ' A null Bursary1 hides this field, and the check does not involve
                            ' Bursary1Amt.
                            If Me.Term6InvoiceLineID_Bursary1 Is Nothing Then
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

#End Region

#Region "Term6InvoiceLineID_Bursary2"

    ''' <summary>
    ''' The second bursary reference follows the same nullable pattern as Bursary1.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary2")>
    Public ReadOnly Property Term6InvoiceLineID_Bursary2 As Guid?
        Get
            ' Design mode returns a fixed non-null GUID.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' A missing linked line gives Nothing.
            If Me.Term6InvoiceLineID_DLInvoiceLineLK Is Nothing Then Return Nothing
            Return Me.Term6InvoiceLineID_DLInvoiceLineLK.Bursary2
        End Get
    End Property

#Region "--Label--"

    ''' <summary>
    ''' The key "Bursary2" is used when user code supplies no label.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_Bursary2_Label As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID_Bursary2", _Label) = False Then
                _Label = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            End If
            Return _Label
        End Get
    End Property

#End Region

#Region "--Visible--"

    ''' <summary>
    ''' The visibility rules match Bursary1: user code first, then null hides in Read mode.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_Bursary2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_Bursary2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Read
                            ' Nullable comparison with Is Nothing.
                            If Me.Term6InvoiceLineID_Bursary2 Is Nothing Then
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

#End Region

#Region "Term6InvoiceLineID_Bursary1Amt"

    ''' <summary>
    ''' The amount for the first bursary, held as a Decimal.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary1Amt")>
    Public ReadOnly Property Term6InvoiceLineID_Bursary1Amt As Decimal
        Get
            ' Design mode gives Decimal 1, which is non-zero.
            If Bootstrapper.IsDesignMode = True Then Return 1.0
            ' Nothing becomes Decimal 0 for a missing line.
            If Me.Term6InvoiceLineID_DLInvoiceLineLK Is Nothing Then Return Nothing
            Return Me.Term6InvoiceLineID_DLInvoiceLineLK.Bursary1Amt
        End Get
    End Property

#Region "--Formatted--"

    ''' <summary>
    ''' The formatted amount comes from user code, or else from the currency format of the value.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_Bursary1Amt_Formatted As String
        Get
            Dim _Formatted As String = ""
            If UserGetFormattedValue("Term6InvoiceLineID_Bursary1Amt", _Formatted) = False Then
                ' For example, 250 under en-GB formats as "£250.00"; the culture decides the
                ' symbol and decimals.
                _Formatted = String.Format("{0:c}", Me.Term6InvoiceLineID_Bursary1Amt)
            End If
            Return _Formatted
        End Get
    End Property

#End Region

#Region "--Label--"

    ''' <summary>
    ''' The label key is "Bursary1Amt".
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_Bursary1Amt_Label As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID_Bursary1Amt", _Label) = False Then
                _Label = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
            End If
            Return _Label
        End Get
    End Property

#End Region

#Region "--Visible--"

    ''' <summary>
    ''' A zero amount is treated as empty in Read mode.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_Bursary1Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_Bursary1Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Read
                            ' A recorded zero and a missing line are indistinguishable here; both
                            ' hide the field.
                            If Me.Term6InvoiceLineID_Bursary1Amt = 0.0D Then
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

#End Region

#Region "Term6InvoiceLineID_Bursary2Amt"

    ''' <summary>
    ''' The amount for the second bursary.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary2Amt")>
    Public ReadOnly Property Term6InvoiceLineID_Bursary2Amt As Decimal
        Get
            ' Design mode returns 1.
            If Bootstrapper.IsDesignMode = True Then Return 1.0
            ' A missing line reads as 0.
            If Me.Term6InvoiceLineID_DLInvoiceLineLK Is Nothing Then Return Nothing
            Return Me.Term6InvoiceLineID_DLInvoiceLineLK.Bursary2Amt
        End Get
    End Property

#Region "--Formatted--"

    ''' <summary>
    ''' A user-code override first, then currency formatting.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_Bursary2Amt_Formatted As String
        Get
            Dim _Formatted As String = ""
            If UserGetFormattedValue("Term6InvoiceLineID_Bursary2Amt", _Formatted) = False Then
                ' The currency format uses the current culture at the time of the read, so
                ' switching culture changes the output without recomputing the value.
                _Formatted = String.Format("{0:c}", Me.Term6InvoiceLineID_Bursary2Amt)
            End If
            Return _Formatted
        End Get
    End Property

#End Region

#Region "--Label--"

    ''' <summary>
    ''' The label key is "Bursary2Amt".
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_Bursary2Amt_Label As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID_Bursary2Amt", _Label) = False Then
                _Label = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
            End If
            Return _Label
        End Get
    End Property

#End Region

#Region "--Visible--"

    ''' <summary>
    ''' This follows the same Read-mode zero-hiding rule as the other amounts.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_Bursary2Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_Bursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Read
                            ' The comparison against 0.0D hides a zero amount.
                            If Me.Term6InvoiceLineID_Bursary2Amt = 0.0D Then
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

#End Region

#Region "Term6InvoiceLineID_Remission"

    ''' <summary>
    ''' The remission reference, nullable like the bursaries.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Remission")>
    Public ReadOnly Property Term6InvoiceLineID_Remission As Guid?
        Get
            ' Design mode produces a non-null value.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' A missing linked line returns null.
            If Me.Term6InvoiceLineID_DLInvoiceLineLK Is Nothing Then Return Nothing
            Return Me.Term6InvoiceLineID_DLInvoiceLineLK.Remission
        End Get
    End Property

#Region "--Label--"

    ''' <summary>
    ''' The label key is "Remission", unless user code overrides it.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_Remission_Label As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID_Remission", _Label) = False Then
                _Label = XperiosLanguage.GetLanguageString("Remission", "Remission")
            End If
            Return _Label
        End Get
    End Property

#End Region

#Region "--Visible--"

    ''' <summary>
    ''' A null reference is hidden in Read mode.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_Remission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_Remission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Read
                            ' Only a null value hides the field here.
                            If Me.Term6InvoiceLineID_Remission Is Nothing Then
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

#End Region

#Region "Term6InvoiceLineID_RemissionAmt"

    ''' <summary>
    ''' The remission amount, held as a Decimal.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "RemissionAmt")>
    Public ReadOnly Property Term6InvoiceLineID_RemissionAmt As Decimal
        Get
            ' Design mode returns Decimal 1.
            If Bootstrapper.IsDesignMode = True Then Return 1.0
            ' Nothing becomes 0 when no line is linked.
            If Me.Term6InvoiceLineID_DLInvoiceLineLK Is Nothing Then Return Nothing
            Return Me.Term6InvoiceLineID_DLInvoiceLineLK.RemissionAmt
        End Get
    End Property

#Region "--Formatted--"

    ''' <summary>
    ''' This uses the hook-then-currency pattern.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_RemissionAmt_Formatted As String
        Get
            Dim _Formatted As String = ""
            If UserGetFormattedValue("Term6InvoiceLineID_RemissionAmt", _Formatted) = False Then
                ' The output is a culture-dependent currency string built from the decimal.
                _Formatted = String.Format("{0:c}", Me.Term6InvoiceLineID_RemissionAmt)
            End If
            Return _Formatted
        End Get
    End Property

#End Region

#Region "--Label--"

    ''' <summary>
    ''' The label key is "RemissionAmt".
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_RemissionAmt_Label As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID_RemissionAmt", _Label) = False Then
                _Label = XperiosLanguage.GetLanguageString("RemissionAmt", "Remission Amt")
            End If
            Return _Label
        End Get
    End Property

#End Region

#Region "--Visible--"

    ''' <summary>
    ''' A zero remission amount is hidden in Read mode.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_RemissionAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_RemissionAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Read
                            ' The field shows when the value is non-zero, including negative
                            ' values.
                            If Me.Term6InvoiceLineID_RemissionAmt = 0.0D Then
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

#End Region

#Region "Term6InvoiceLineID_DiscountCodeID"

    ''' <summary>
    ''' The discount code reference, a nullable GUID.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountCodeID")>
    Public ReadOnly Property Term6InvoiceLineID_DiscountCodeID As Guid?
        Get
            ' Design mode gives a non-null value.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' A missing line returns null.
            If Me.Term6InvoiceLineID_DLInvoiceLineLK Is Nothing Then Return Nothing
            Return Me.Term6InvoiceLineID_DLInvoiceLineLK.DiscountCodeID
        End Get
    End Property

#Region "--Label--"

    ''' <summary>
    ''' The label key is "DiscountCodeID".
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_DiscountCodeID_Label As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID_DiscountCodeID", _Label) = False Then
                _Label = XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
            End If
            Return _Label
        End Get
    End Property

#End Region

#Region "--Visible--"

    ''' <summary>
    ''' A null code hides the field in Read mode.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_DiscountCodeID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_DiscountCodeID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Read
                            ' This is the null test for the discount code.
                            If Me.Term6InvoiceLineID_DiscountCodeID Is Nothing Then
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

#End Region

#Region "Term6InvoiceLineID_DiscountCodeAmt"

    ''' <summary>
    ''' The discount amount linked to the discount code.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountCodeAmt")>
    Public ReadOnly Property Term6InvoiceLineID_DiscountCodeAmt As Decimal
        Get
            ' Design mode returns 1.
            If Bootstrapper.IsDesignMode = True Then Return 1.0
            ' A missing line reads as 0.
            If Me.Term6InvoiceLineID_DLInvoiceLineLK Is Nothing Then Return Nothing
            Return Me.Term6InvoiceLineID_DLInvoiceLineLK.DiscountCodeAmt
        End Get
    End Property

#Region "--Formatted--"

    ''' <summary>
    ''' A user-code format first, then currency.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_DiscountCodeAmt_Formatted As String
        Get
            Dim _Formatted As String = ""
            If UserGetFormattedValue("Term6InvoiceLineID_DiscountCodeAmt", _Formatted) = False Then
                ' The current culture's currency formatting is applied to the amount.
                _Formatted = String.Format("{0:c}", Me.Term6InvoiceLineID_DiscountCodeAmt)
            End If
            Return _Formatted
        End Get
    End Property

#End Region

#Region "--Label--"

    ''' <summary>
    ''' The label key is "DiscountCodeAmt".
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_DiscountCodeAmt_Label As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID_DiscountCodeAmt", _Label) = False Then
                _Label = XperiosLanguage.GetLanguageString("DiscountCodeAmt", "Discount Code Amt")
            End If
            Return _Label
        End Get
    End Property

#End Region

#Region "--Visible--"

    ''' <summary>
    ''' Zero hides in Read mode, independently of whether a discount code is set.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_DiscountCodeAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_DiscountCodeAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Read
                            ' A zero discount amount is treated as empty.
                            If Me.Term6InvoiceLineID_DiscountCodeAmt = 0.0D Then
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

#End Region

#Region "Term6InvoiceLineID_DiscountDsc"

    ''' <summary>
    ''' MaxLength 255 is recorded on the attribute alongside the table and column, but this getter
    ''' does not itself enforce any length.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountDsc", MaxLength:=255)>
    Public ReadOnly Property Term6InvoiceLineID_DiscountDsc As String
        Get
            ' In design mode a fixed descriptive text is returned, so the field renders with
            ' content.
            If Bootstrapper.IsDesignMode = True Then Return "(DiscountDsc Value)"
            ' For a String, Nothing stays Nothing rather than becoming "".
            If Me.Term6InvoiceLineID_DLInvoiceLineLK Is Nothing Then Return Nothing
            ' The text is returned as stored on the linked line.
            Return Me.Term6InvoiceLineID_DLInvoiceLineLK.DiscountDsc
        End Get
    End Property

#Region "--Label--"

    ''' <summary>
    ''' The key is "DiscountDsc", but the readable text passed with it is "Discount", not a
    ''' spaced-out column name.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_DiscountDsc_Label As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID_DiscountDsc", _Label) = False Then
                _Label = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            End If
            Return _Label
        End Get
    End Property

#End Region

#Region "--Visible--"

    ''' <summary>
    ''' Empty text hides the field in Read mode.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_DiscountDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_DiscountDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Read
                            ' Visual Basic's = treats Nothing as equal to "", so a missing linked
                            ' line and a blank description both return False here.
                            If Me.Term6InvoiceLineID_DiscountDsc = "" Then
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

#End Region

#End Region

End Class
