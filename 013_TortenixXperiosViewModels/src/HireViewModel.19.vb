' Exposes fields of the invoice line reached through Term6InvoiceLineID_DLInvoiceLineLK as
' read-only view-model properties, most paired with a label, some with a formatted string, and
' most with a visibility flag. Each value getter returns a fixed value in design mode; otherwise
' it returns the lookup's field, or a default when no line is linked. Label and Formatted getters
' let user-level overrides answer first and fall back to a language string or String.Format.
' Visible getters ask UserCodeCheckVisibility first, and only when it answers Notspecified does
' ViewMode decide. Because Visible getters read the value properties, changing a value getter's
' default also changes when its field is shown.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models.VMODLTerm6Activity
Imports TruncateTo = Tortenix.Xperios.Core.TortenixCoreEnums.TruncateTextToEnum

Partial Public Class HireViewModel

#Region "Invoice Fields"

    ''' <summary>
    ''' The VSEditor attribute ties this property to the TransLineNo column of tblDLInvoiceLine.
    ''' Every value property below carries the same kind of tag for its own column.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "TransLineNo")>
    Public ReadOnly Property Term6InvoiceLineID_TransLineNo As Integer
        Get
            ' In design mode the lookup is not consulted at all, so the designer sees 1 and,
            ' through the Visible getter, the field counts as shown in Browse.
            If Bootstrapper.IsDesignMode Then Return 1
            ' The lookup is read once into a local, so the null test and the field read use the
            ' same object even if the property would return a different instance on a second read.
            Dim lk = Term6InvoiceLineID_DLInvoiceLineLK
            ' With no linked line the number is 0. In Browse mode that same 0 makes
            ' Term6InvoiceLineID_TransLineNo_Visible return False, so an unlinked line hides this
            ' field.
            Return If(lk Is Nothing, 0, lk.TransLineNo)
        End Get
    End Property
    ''' <summary>
    ''' Returns the caption for the field. The string key passed to UserGetLabelDsc is the full
    ''' property name, while the language lookup uses the bare column name.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_TransLineNo_Label As String
        Get
            Dim lTemp As String = ""
            ' When UserGetLabelDsc reports success, lTemp as left by that call is returned. Only
            ' on False is the text replaced by the language string keyed "TransLineNo", with
            ' "Trans Line No" passed as the fallback text.
            If Not UserGetLabelDsc("Term6InvoiceLineID_TransLineNo", lTemp) Then lTemp = XperiosLanguage.GetLanguageString("TransLineNo", "Trans Line No")
            Return lTemp
        End Get
    End Property
    ''' <summary>
    ''' Decides visibility in two stages. An explicit Hide or Show from user code wins outright, and
    ''' only Notspecified falls through to the view-mode rule.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_TransLineNo_Visible As Boolean
        Get
            ' Any result other than the three listed cases skips every branch and reaches the
            ' final Return False, so an unrecognised answer hides the field.
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_TransLineNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In Browse mode an empty value is hidden. In every other mode the field is
                    ' shown regardless of its value, so an editor can fill it in.
                    Select Case ViewMode
                        Case ViewEditModeEnum.Browse
                            ' Example: a linked line with TransLineNo 3 shows in Browse. No linked
                            ' line gives 0 from the value getter, so the field is hidden.
                            If Term6InvoiceLineID_TransLineNo = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            ' Reached only when UserCodeCheckVisibility returns a value outside Hide, Show and
            ' Notspecified.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Unlike the optional Guid fields below, this property returns a non-nullable Guid, so there
    ''' is no HasValue test available for it.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "VATCode")>
    Public ReadOnly Property Term6InvoiceLineID_VATCode As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim lk = Term6InvoiceLineID_DLInvoiceLineLK
            ' With no linked line, Nothing is returned as the default value of Guid, because the
            ' return type cannot hold a missing value.
            Return If(lk Is Nothing, Nothing, lk.VATCode)
        End Get
    End Property
    Public ReadOnly Property Term6InvoiceLineID_VATCode_Label As String
        Get
            Dim lTemp As String = ""
            ' Both arguments to GetLanguageString are "VATCode", so the fallback text has no
            ' spacing, unlike captions such as "Trans Line No".
            If Not UserGetLabelDsc("Term6InvoiceLineID_VATCode", lTemp) Then lTemp = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            Return lTemp
        End Get
    End Property
    ''' <summary>
    ''' This field has no value-based rule. When user code gives Notspecified, it is shown in every
    ''' view mode, Browse included.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The inner Select has only a Case Else, so ViewMode is evaluated but cannot
                    ' change the result.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' VAT rate as a Decimal. Its formatted text below uses no currency format.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "VATRate")>
    Public ReadOnly Property Term6InvoiceLineID_VATRate As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim lk = Term6InvoiceLineID_DLInvoiceLineLK
            ' When lk.VATRate is a Decimal, Nothing here becomes 0. That 0 is what the Browse test
            ' in Term6InvoiceLineID_VATRate_Visible compares against.
            Return If(lk Is Nothing, Nothing, lk.VATRate)
        End Get
    End Property
    ''' <summary>
    ''' Gives user code first chance at the display text. The fallback is the plain default ToString
    ''' of the Decimal.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_VATRate_Formatted As String
        Get
            Dim lRet As String = ""
            ' "{0}" applies no format specifier. A rate of 20 becomes "20" and 17.5 becomes
            ' "17.5", with the decimal separator taken from the current culture.
            If Not UserGetFormattedValue("Term6InvoiceLineID_VATRate", lRet) Then lRet = String.Format("{0}", Term6InvoiceLineID_VATRate)
            Return lRet
        End Get
    End Property
    Public ReadOnly Property Term6InvoiceLineID_VATRate_Label As String
        Get
            Dim lTemp As String = ""
            If Not UserGetLabelDsc("Term6InvoiceLineID_VATRate", lTemp) Then lTemp = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            Return lTemp
        End Get
    End Property
    ''' <summary>
    ''' Shares the two-stage rule: an explicit Hide or Show wins, and otherwise a Browse view hides
    ''' a zero rate.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_VATRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewEditModeEnum.Browse
                            ' A rate of exactly 0 hides the field in Browse even when a line is
                            ' linked, because a zero stored value cannot be told apart from a
                            ' missing line here.
                            If Term6InvoiceLineID_VATRate = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Line cost, displayed through a currency format. Its Visible getter hides a zero cost in
    ''' Browse mode.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Cost")>
    Public ReadOnly Property Term6InvoiceLineID_Cost As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim lk = Term6InvoiceLineID_DLInvoiceLineLK
            ' With no lookup, the cost reads as Nothing converted to the field's type, so when
            ' lk.Cost is a Decimal it reads as 0.
            Return If(lk Is Nothing, Nothing, lk.Cost)
        End Get
    End Property
    ''' <summary>
    ''' Display text for Cost. It follows the same override-then-fallback pattern as the other
    ''' _Formatted properties.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_Cost_Formatted As String
        Get
            Dim lRet As String = ""
            ' "{0:c}" formats with the current culture's currency symbol and decimal places. For
            ' example, 12.5 renders as "£12.50" under an en-GB culture and "$12.50" under en-US.
            If Not UserGetFormattedValue("Term6InvoiceLineID_Cost", lRet) Then lRet = String.Format("{0:c}", Term6InvoiceLineID_Cost)
            Return lRet
        End Get
    End Property
    Public ReadOnly Property Term6InvoiceLineID_Cost_Label As String
        Get
            Dim lTemp As String = ""
            If Not UserGetLabelDsc("Term6InvoiceLineID_Cost", lTemp) Then lTemp = XperiosLanguage.GetLanguageString("Cost", "Cost")
            Return lTemp
        End Get
    End Property
    ''' <summary>
    ''' Visibility for Cost. Only Notspecified lets the view mode and the value decide.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_Cost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewEditModeEnum.Browse
                            ' A cost of 0 is treated as empty in Browse, so a genuinely free line
                            ' looks the same as an unlinked one.
                            If Term6InvoiceLineID_Cost = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Optional reference to a subsidy, typed as a nullable Guid, so the Browse visibility rule
    ''' tests HasValue rather than comparing to zero.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Subsidy")>
    Public ReadOnly Property Term6InvoiceLineID_Subsidy As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim lk = Term6InvoiceLineID_DLInvoiceLineLK
            ' The result is Nothing converted to Guid? when no line is linked, which leaves
            ' HasValue False. A value supplied by the lookup is passed through unchanged.
            Return If(lk Is Nothing, Nothing, lk.Subsidy)
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_Subsidy_Label As String
        Get
            Dim lTemp As String = ""
            If Not UserGetLabelDsc("Term6InvoiceLineID_Subsidy", lTemp) Then lTemp = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            Return lTemp
        End Get
    End Property
    ''' <summary>
    ''' Visibility for Subsidy. In Browse it depends on whether Term6InvoiceLineID_Subsidy has a
    ''' value.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_Subsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_Subsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewEditModeEnum.Browse
                            ' Only the absence of a value hides the field; any Guid the getter
                            ' returns counts as present, including the fixed design-mode one.
                            If Not Term6InvoiceLineID_Subsidy.HasValue Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Amount of the subsidy. It is kept apart from the Subsidy reference, and each gets its own
    ''' visibility test.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SubsidyAmt")>
    Public ReadOnly Property Term6InvoiceLineID_SubsidyAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim lk = Term6InvoiceLineID_DLInvoiceLineLK
            ' A missing line yields Nothing converted to the field's type. When lk.SubsidyAmt is a
            ' Decimal, this makes the amount 0 and hides it in Browse.
            Return If(lk Is Nothing, Nothing, lk.SubsidyAmt)
        End Get
    End Property
    ''' <summary>
    ''' Currency display for the subsidy amount, unless user code supplies its own text for
    ''' "Term6InvoiceLineID_SubsidyAmt".
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SubsidyAmt_Formatted As String
        Get
            Dim lRet As String = ""
            ' The fallback uses the currency specifier. A subsidy of 250 shows as 250 with the
            ' culture's symbol and two decimals, for example "£250.00".
            If Not UserGetFormattedValue("Term6InvoiceLineID_SubsidyAmt", lRet) Then lRet = String.Format("{0:c}", Term6InvoiceLineID_SubsidyAmt)
            Return lRet
        End Get
    End Property
    Public ReadOnly Property Term6InvoiceLineID_SubsidyAmt_Label As String
        Get
            Dim lTemp As String = ""
            If Not UserGetLabelDsc("Term6InvoiceLineID_SubsidyAmt", lTemp) Then lTemp = XperiosLanguage.GetLanguageString("SubsidyAmt", "Subsidy Amt")
            Return lTemp
        End Get
    End Property
    ''' <summary>
    ''' The rules match the other amount fields: an explicit Hide or Show wins, and otherwise a
    ''' Browse view drops a zero amount.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SubsidyAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SubsidyAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewEditModeEnum.Browse
                            ' The subsidy amount and the subsidy reference are tested
                            ' independently. A line with a Subsidy Guid but a zero SubsidyAmt
                            ' shows the reference and hides the amount in Browse.
                            If Term6InvoiceLineID_SubsidyAmt = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid pointing at a related transaction line. It follows the same optional-reference
    ''' pattern as Subsidy.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SubsidyTransLineID")>
    Public ReadOnly Property Term6InvoiceLineID_SubsidyTransLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim lk = Term6InvoiceLineID_DLInvoiceLineLK
            Return If(lk Is Nothing, Nothing, lk.SubsidyTransLineID)
        End Get
    End Property
    Public ReadOnly Property Term6InvoiceLineID_SubsidyTransLineID_Label As String
        Get
            Dim lTemp As String = ""
            If Not UserGetLabelDsc("Term6InvoiceLineID_SubsidyTransLineID", lTemp) Then lTemp = XperiosLanguage.GetLanguageString("SubsidyTransLineID", "Subsidy Trans Line ID")
            Return lTemp
        End Get
    End Property
    ''' <summary>
    ''' Visibility for SubsidyTransLineID. It is hidden in Browse when the nullable reference holds
    ''' no value.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SubsidyTransLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SubsidyTransLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewEditModeEnum.Browse
                            ' The HasValue test reads Term6InvoiceLineID_SubsidyTransLineID, so
                            ' every Visible read also goes through the lookup again.
                            If Not Term6InvoiceLineID_SubsidyTransLineID.HasValue Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' First of two bursary references. Each bursary pairs a nullable Guid reference with a
    ''' separate Decimal amount.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary1")>
    Public ReadOnly Property Term6InvoiceLineID_Bursary1 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim lk = Term6InvoiceLineID_DLInvoiceLineLK
            Return If(lk Is Nothing, Nothing, lk.Bursary1)
        End Get
    End Property
    Public ReadOnly Property Term6InvoiceLineID_Bursary1_Label As String
        Get
            Dim lTemp As String = ""
            If Not UserGetLabelDsc("Term6InvoiceLineID_Bursary1", lTemp) Then lTemp = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            Return lTemp
        End Get
    End Property
    ''' <summary>
    ''' Visibility for Bursary1. It uses the HasValue rule shared by all nullable Guid fields in
    ''' this region.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_Bursary1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_Bursary1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewEditModeEnum.Browse
                            ' Hidden in Browse only when no Bursary1 reference is present. The
                            ' value of Bursary1Amt plays no part here.
                            If Not Term6InvoiceLineID_Bursary1.HasValue Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Second bursary reference, handled exactly like Bursary1 but read from lk.Bursary2.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary2")>
    Public ReadOnly Property Term6InvoiceLineID_Bursary2 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim lk = Term6InvoiceLineID_DLInvoiceLineLK
            Return If(lk Is Nothing, Nothing, lk.Bursary2)
        End Get
    End Property
    Public ReadOnly Property Term6InvoiceLineID_Bursary2_Label As String
        Get
            Dim lTemp As String = ""
            If Not UserGetLabelDsc("Term6InvoiceLineID_Bursary2", lTemp) Then lTemp = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            Return lTemp
        End Get
    End Property
    ''' <summary>
    ''' Visibility for Bursary2, following the same HasValue rule as Bursary1.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_Bursary2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_Bursary2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewEditModeEnum.Browse
                            ' Example: a line holding Bursary1 but not Bursary2 shows only the
                            ' first reference in Browse.
                            If Not Term6InvoiceLineID_Bursary2.HasValue Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Amount for the first bursary. It is formatted as currency and hidden in Browse when zero.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary1Amt")>
    Public ReadOnly Property Term6InvoiceLineID_Bursary1Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim lk = Term6InvoiceLineID_DLInvoiceLineLK
            Return If(lk Is Nothing, Nothing, lk.Bursary1Amt)
        End Get
    End Property
    ''' <summary>
    ''' Display text for Bursary1Amt, with a user-code override checked before the currency
    ''' fallback.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_Bursary1Amt_Formatted As String
        Get
            Dim lRet As String = ""
            ' Formatting is applied to the value property, so in design mode this shows 1 as
            ' currency, for example "£1.00".
            If Not UserGetFormattedValue("Term6InvoiceLineID_Bursary1Amt", lRet) Then lRet = String.Format("{0:c}", Term6InvoiceLineID_Bursary1Amt)
            Return lRet
        End Get
    End Property
    Public ReadOnly Property Term6InvoiceLineID_Bursary1Amt_Label As String
        Get
            Dim lTemp As String = ""
            If Not UserGetLabelDsc("Term6InvoiceLineID_Bursary1Amt", lTemp) Then lTemp = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
            Return lTemp
        End Get
    End Property
    ''' <summary>
    ''' Visibility for Bursary1Amt. Only a Notspecified answer from user code lets ViewMode and the
    ''' amount decide.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_Bursary1Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_Bursary1Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewEditModeEnum.Browse
                            ' In Browse mode an amount of 0 hides the field, whether the line is
                            ' unlinked or simply has no bursary.
                            If Term6InvoiceLineID_Bursary1Amt = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Amount for the second bursary, mirroring Bursary1Amt.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary2Amt")>
    Public ReadOnly Property Term6InvoiceLineID_Bursary2Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim lk = Term6InvoiceLineID_DLInvoiceLineLK
            Return If(lk Is Nothing, Nothing, lk.Bursary2Amt)
        End Get
    End Property
    Public ReadOnly Property Term6InvoiceLineID_Bursary2Amt_Formatted As String
        Get
            Dim lRet As String = ""
            ' When UserGetFormattedValue returns False, lRet is replaced by the currency fallback
            ' for Bursary2Amt.
            If Not UserGetFormattedValue("Term6InvoiceLineID_Bursary2Amt", lRet) Then lRet = String.Format("{0:c}", Term6InvoiceLineID_Bursary2Amt)
            Return lRet
        End Get
    End Property
    Public ReadOnly Property Term6InvoiceLineID_Bursary2Amt_Label As String
        Get
            Dim lTemp As String = ""
            If Not UserGetLabelDsc("Term6InvoiceLineID_Bursary2Amt", lTemp) Then lTemp = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
            Return lTemp
        End Get
    End Property
    ''' <summary>
    ''' Visibility for Bursary2Amt. It is hidden in Browse when the amount equals zero.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_Bursary2Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_Bursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewEditModeEnum.Browse
                            If Term6InvoiceLineID_Bursary2Amt = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Optional remission reference as a nullable Guid. It is paired with RemissionAmt below.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Remission")>
    Public ReadOnly Property Term6InvoiceLineID_Remission As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim lk = Term6InvoiceLineID_DLInvoiceLineLK
            Return If(lk Is Nothing, Nothing, lk.Remission)
        End Get
    End Property
    Public ReadOnly Property Term6InvoiceLineID_Remission_Label As String
        Get
            Dim lTemp As String = ""
            If Not UserGetLabelDsc("Term6InvoiceLineID_Remission", lTemp) Then lTemp = XperiosLanguage.GetLanguageString("Remission", "Remission")
            Return lTemp
        End Get
    End Property
    ''' <summary>
    ''' Visibility for Remission, using the same HasValue rule in Browse as the other references.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_Remission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_Remission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewEditModeEnum.Browse
                            ' A Remission reference with no value hides the field in Browse, and
                            ' other modes still show it for editing.
                            If Not Term6InvoiceLineID_Remission.HasValue Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Amount of the remission, returned as a Decimal from the linked line.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "RemissionAmt")>
    Public ReadOnly Property Term6InvoiceLineID_RemissionAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim lk = Term6InvoiceLineID_DLInvoiceLineLK
            Return If(lk Is Nothing, Nothing, lk.RemissionAmt)
        End Get
    End Property
    Public ReadOnly Property Term6InvoiceLineID_RemissionAmt_Formatted As String
        Get
            Dim lRet As String = ""
            ' Currency fallback. For example, a remission of 40.75 renders as "£40.75" under
            ' en-GB.
            If Not UserGetFormattedValue("Term6InvoiceLineID_RemissionAmt", lRet) Then lRet = String.Format("{0:c}", Term6InvoiceLineID_RemissionAmt)
            Return lRet
        End Get
    End Property
    Public ReadOnly Property Term6InvoiceLineID_RemissionAmt_Label As String
        Get
            Dim lTemp As String = ""
            If Not UserGetLabelDsc("Term6InvoiceLineID_RemissionAmt", lTemp) Then lTemp = XperiosLanguage.GetLanguageString("RemissionAmt", "Remission Amt")
            Return lTemp
        End Get
    End Property
    ''' <summary>
    ''' Visibility for RemissionAmt. Only Notspecified from user code falls through to the view-mode
    ''' test.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_RemissionAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_RemissionAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewEditModeEnum.Browse
                            ' A zero remission amount is hidden in Browse even if a Remission
                            ' reference is present.
                            If Term6InvoiceLineID_RemissionAmt = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Optional discount-code reference as a nullable Guid. Its amount and description follow as
    ''' separate properties.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountCodeID")>
    Public ReadOnly Property Term6InvoiceLineID_DiscountCodeID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim lk = Term6InvoiceLineID_DLInvoiceLineLK
            Return If(lk Is Nothing, Nothing, lk.DiscountCodeID)
        End Get
    End Property
    Public ReadOnly Property Term6InvoiceLineID_DiscountCodeID_Label As String
        Get
            Dim lTemp As String = ""
            If Not UserGetLabelDsc("Term6InvoiceLineID_DiscountCodeID", lTemp) Then lTemp = XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
            Return lTemp
        End Get
    End Property
    ''' <summary>
    ''' Visibility for DiscountCodeID, with a HasValue test applied in Browse.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_DiscountCodeID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_DiscountCodeID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewEditModeEnum.Browse
                            ' Only the presence of a value matters, so the DiscountCodeID field is
                            ' shown in Browse whenever a reference is present.
                            If Not Term6InvoiceLineID_DiscountCodeID.HasValue Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Amount contributed by the discount code. It is formatted as currency and hidden in Browse
    ''' when zero.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountCodeAmt")>
    Public ReadOnly Property Term6InvoiceLineID_DiscountCodeAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim lk = Term6InvoiceLineID_DLInvoiceLineLK
            Return If(lk Is Nothing, Nothing, lk.DiscountCodeAmt)
        End Get
    End Property
    Public ReadOnly Property Term6InvoiceLineID_DiscountCodeAmt_Formatted As String
        Get
            Dim lRet As String = ""
            ' A user-code override takes priority. Otherwise the amount uses the culture's
            ' currency format.
            If Not UserGetFormattedValue("Term6InvoiceLineID_DiscountCodeAmt", lRet) Then lRet = String.Format("{0:c}", Term6InvoiceLineID_DiscountCodeAmt)
            Return lRet
        End Get
    End Property
    Public ReadOnly Property Term6InvoiceLineID_DiscountCodeAmt_Label As String
        Get
            Dim lTemp As String = ""
            If Not UserGetLabelDsc("Term6InvoiceLineID_DiscountCodeAmt", lTemp) Then lTemp = XperiosLanguage.GetLanguageString("DiscountCodeAmt", "Discount Code Amt")
            Return lTemp
        End Get
    End Property
    ''' <summary>
    ''' Visibility for DiscountCodeAmt, following the shared amount rule.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_DiscountCodeAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_DiscountCodeAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewEditModeEnum.Browse
                            ' Example: a DiscountCodeID with a DiscountCodeAmt of 0 shows the
                            ' reference but hides the amount in Browse.
                            If Term6InvoiceLineID_DiscountCodeAmt = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The VSEditor attribute also passes MaxLength 255 for this text column. Nothing in this
    ''' getter truncates the string.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountDsc", MaxLength:=255)>
    Public ReadOnly Property Term6InvoiceLineID_DiscountDsc As String
        Get
            ' In design mode the getter returns a fixed sample string, so the Browse test below
            ' sees non-empty text and shows the field.
            If Bootstrapper.IsDesignMode Then Return "(DiscountDsc Value)"
            Dim lk = Term6InvoiceLineID_DLInvoiceLineLK
            ' For a String, Nothing stays a null reference when no line is linked, rather than
            ' becoming an empty string.
            Return If(lk Is Nothing, Nothing, lk.DiscountDsc)
        End Get
    End Property
    Public ReadOnly Property Term6InvoiceLineID_DiscountDsc_Label As String
        Get
            Dim lTemp As String = ""
            If Not UserGetLabelDsc("Term6InvoiceLineID_DiscountDsc", lTemp) Then lTemp = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            Return lTemp
        End Get
    End Property
    ''' <summary>
    ''' Visibility for DiscountDsc. In Browse mode it hides empty text.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_DiscountDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_DiscountDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewEditModeEnum.Browse
                            ' VB's = operator treats Nothing as equal to "". As a result, both a
                            ' null description from an unlinked line and an empty string hide the
                            ' field in Browse.
                            If Term6InvoiceLineID_DiscountDsc = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Sibling discount as a Decimal amount, displayed as currency like the other monetary fields.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscount")>
    Public ReadOnly Property Term6InvoiceLineID_SiblingDiscount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim lk = Term6InvoiceLineID_DLInvoiceLineLK
            Return If(lk Is Nothing, Nothing, lk.SiblingDiscount)
        End Get
    End Property
    Public ReadOnly Property Term6InvoiceLineID_SiblingDiscount_Formatted As String
        Get
            Dim lRet As String = ""
            ' Currency fallback for SiblingDiscount. For example, 15 renders as "£15.00" under
            ' en-GB.
            If Not UserGetFormattedValue("Term6InvoiceLineID_SiblingDiscount", lRet) Then lRet = String.Format("{0:c}", Term6InvoiceLineID_SiblingDiscount)
            Return lRet
        End Get
    End Property
    Public ReadOnly Property Term6InvoiceLineID_SiblingDiscount_Label As String
        Get
            Dim lTemp As String = ""
            If Not UserGetLabelDsc("Term6InvoiceLineID_SiblingDiscount", lTemp) Then lTemp = XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
            Return lTemp
        End Get
    End Property
    ''' <summary>
    ''' Visibility for SiblingDiscount, with a zero value hidden in Browse mode.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SiblingDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SiblingDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewEditModeEnum.Browse
                            ' A sibling discount of 0 hides the field in Browse, and any non-zero
                            ' amount, including a negative one, shows it.
                            If Term6InvoiceLineID_SiblingDiscount = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Multi discount as a Decimal read from the linked line, using the same design-mode and
    ''' no-lookup handling as the other amounts.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "MultiDiscount")>
    Public ReadOnly Property Term6InvoiceLineID_MultiDiscount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim lk = Term6InvoiceLineID_DLInvoiceLineLK
            ' When no line is linked, this returns Nothing converted to the field's type, which is
            ' 0 if lk.MultiDiscount is a Decimal.
            Return If(lk Is Nothing, Nothing, lk.MultiDiscount)
        End Get
    End Property


#End Region

End Class
