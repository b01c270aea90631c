' Read-only view-model properties expose fields of the term-6 invoice line for a group member,
' each read from the lookup object returned by Term6InvoiceLineID_DLInvoiceLineLK. Each field has
' a raw value getter and a label getter, most have a visibility getter, and the numeric fields
' have a formatted text getter. Formatted, label and visibility getters first ask a user hook
' keyed by a string of the form "Term6InvoiceLineID_<Field>" and use their own defaults only when
' the hook gives no answer. Every call goes back to the lookup because none of these getters
' caches a value.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class GroupMemberViewModel


#Region "Invoice"

#Region "Invoice Line"

    ''' <summary>
    ''' Decides visibility from three inputs. The first is the hook's answer from
    ''' UserCodeCheckVisibility. The second is ViewMode. The third, used only when the hook answers
    ''' Notspecified, is whether the DiscountDsc text is empty. Every other field's visibility
    ''' getter in this file follows the same shape.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_DiscountDsc_Visible As Boolean
        Get
            Dim result As Boolean
            ' Hide and Show from the hook win outright, whatever the data holds. Only Notspecified
            ' falls through to this class's own rule. Any other enum value lands in Case Else and
            ' hides the field.
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_DiscountDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' When ViewMode is 0, the field shows only if it holds something. When
                    ' ViewMode is anything else, the field always shows. In that case a blank
                    ' value still shows, for example as an empty input.
                    If ViewMode = 0 Then
                        ' The VB = operator on strings treats Nothing as equal to "". So a missing
                        ' description and an empty one both hide the field here.
                        If Term6InvoiceLineID_DiscountDsc = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                ' Any CheckVisibilityEnum value other than Hide, Show or Notspecified hides the
                ' field. This keeps the result False instead of leaving it at its default.
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The attribute carries the table name tblDLInvoiceLine and the column name SiblingDiscount as
    ''' its arguments. The getter returns 1D at design time, the lookup's SiblingDiscount at run
    ''' time, and 0D when there is no lookup line.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscount")>
    Public ReadOnly Property Term6InvoiceLineID_SiblingDiscount As Decimal
        Get
            Dim result As Decimal
            ' At design time the getter returns a fixed non-zero value and never touches the
            ' lookup. Because the value is non-zero, the ViewMode 0 check in the matching
            ' visibility getter does not hide the field.
            If Bootstrapper.IsDesignMode Then
                result = 1D
            Else
                ' The lookup is read once into a local so the Nothing check and the member read
                ' use the same object. Each call to this getter reads
                ' Term6InvoiceLineID_DLInvoiceLineLK again.
                Dim lookup As LKDLInvoiceLineViewModel = Term6InvoiceLineID_DLInvoiceLineLK
                ' With no invoice line behind this member, the amount is reported as zero rather
                ' than raising an error. A missing line and a real zero discount therefore look
                ' the same to the visibility getter.
                If lookup Is Nothing Then
                    result = 0D
                Else
                    result = lookup.SiblingDiscount
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Text for display. The hook UserGetFormattedValue is tried first, and currency formatting of
    ''' the raw value is the fallback.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SiblingDiscount_Formatted As String
        Get
            Dim result As String = ""
            ' result starts as "". If the hook reports True, result is returned as the hook left
            ' it, and no currency formatting happens.
            If Not UserGetFormattedValue("Term6InvoiceLineID_SiblingDiscount", result) Then
                ' The "c" format uses the current culture's currency pattern. For example, 12.5
                ' shown under an en-GB culture comes out as "£12.50". The same value under another
                ' culture gets that culture's symbol and separators.
                result = String.Format("{0:c}", Term6InvoiceLineID_SiblingDiscount)
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Label lookup has two levels. A user label from UserGetLabelDsc wins. Otherwise
    ''' XperiosLanguage supplies the text for key "SiblingDiscount", with "Sibling Discount" as the
    ''' fallback text passed alongside it.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SiblingDiscount_Label As String
        Get
            Dim result As String = ""
            ' The hook key is the full property stem "Term6InvoiceLineID_SiblingDiscount". The
            ' language key on the next line is the bare column name, so a change to one does not
            ' change the other.
            If Not UserGetLabelDsc("Term6InvoiceLineID_SiblingDiscount", result) Then
                result = XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Same decision as the other field visibility getters. When the hook answers Notspecified and
    ''' ViewMode is 0, the field hides only if the amount is exactly 0D.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SiblingDiscount_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SiblingDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Because a missing lookup yields 0D, this branch also hides the field
                        ' when no invoice line exists. A stored discount of 0.00 hides it in the
                        ' same way.
                        If Term6InvoiceLineID_SiblingDiscount = 0D Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as SiblingDiscount, but it reads MultiDiscount from the lookup. The design-time
    ''' value is 1D and the value with no lookup is 0D.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "MultiDiscount")>
    Public ReadOnly Property Term6InvoiceLineID_MultiDiscount As Decimal
        Get
            Dim result As Decimal
            If Bootstrapper.IsDesignMode Then
                result = 1D
            Else
                Dim lookup As LKDLInvoiceLineViewModel = Term6InvoiceLineID_DLInvoiceLineLK
                If lookup Is Nothing Then
                    result = 0D
                Else
                    result = lookup.MultiDiscount
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Returns the hook's text for "Term6InvoiceLineID_MultiDiscount" when the hook reports True.
    ''' Otherwise it returns the MultiDiscount amount in currency format.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_MultiDiscount_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("Term6InvoiceLineID_MultiDiscount", result) Then
                ' The fallback calls the value getter again, which in turn reads the lookup again.
                ' If the lookup is missing, the output is zero in currency form, for example
                ' "£0.00" under en-GB.
                result = String.Format("{0:c}", Term6InvoiceLineID_MultiDiscount)
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The hook label wins. Otherwise the language key "MultiDiscount" is looked up, with "Multi
    ''' Discount" as its fallback text.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_MultiDiscount_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term6InvoiceLineID_MultiDiscount", result) Then
                result = XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Hook Hide or Show decides first. On Notspecified with ViewMode 0, a zero or absent
    ''' MultiDiscount hides the field, and any non-zero amount shows it.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_MultiDiscount_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_MultiDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' The test is exact equality with 0D, so a tiny amount such as 0.001 still
                        ' counts as non-zero and shows the field.
                        If Term6InvoiceLineID_MultiDiscount = 0D Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Returns the line's Discount amount from the lookup. The value is 1D at design time and 0D
    ''' when there is no lookup line.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Discount")>
    Public ReadOnly Property Term6InvoiceLineID_Discount As Decimal
        Get
            Dim result As Decimal
            If Bootstrapper.IsDesignMode Then
                result = 1D
            Else
                Dim lookup As LKDLInvoiceLineViewModel = Term6InvoiceLineID_DLInvoiceLineLK
                If lookup Is Nothing Then
                    result = 0D
                Else
                    result = lookup.Discount
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Uses the hook text if the hook supplies one. Otherwise it formats Discount as currency with
    ''' the current culture.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_Discount_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("Term6InvoiceLineID_Discount", result) Then
                result = String.Format("{0:c}", Term6InvoiceLineID_Discount)
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The hook label is used first. The fallback asks XperiosLanguage for key "Discount", and the
    ''' default text is also "Discount".
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_Discount_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term6InvoiceLineID_Discount", result) Then
                result = XperiosLanguage.GetLanguageString("Discount", "Discount")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' When the hook answers Notspecified in ViewMode 0, the field hides for a 0D Discount and
    ''' shows otherwise. It always shows in any other view mode.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_Discount_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_Discount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' As with the other amounts, "no invoice line" and "zero discount" both
                        ' reach this branch with 0D and hide the field.
                        If Term6InvoiceLineID_Discount = 0D Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Reads DeliveryCharge from the invoice line lookup, with the same design-time and
    ''' missing-lookup defaults as the other amounts.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DeliveryCharge")>
    Public ReadOnly Property Term6InvoiceLineID_DeliveryCharge As Decimal
        Get
            Dim result As Decimal
            If Bootstrapper.IsDesignMode Then
                result = 1D
            Else
                Dim lookup As LKDLInvoiceLineViewModel = Term6InvoiceLineID_DLInvoiceLineLK
                If lookup Is Nothing Then
                    result = 0D
                Else
                    result = lookup.DeliveryCharge
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The fallback text is DeliveryCharge in currency format, used only when UserGetFormattedValue
    ''' does not report True for "Term6InvoiceLineID_DeliveryCharge".
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_DeliveryCharge_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("Term6InvoiceLineID_DeliveryCharge", result) Then
                result = String.Format("{0:c}", Term6InvoiceLineID_DeliveryCharge)
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The language key is "DeliveryCharge" with fallback "Delivery Charge". The text is used only
    ''' when no user label is defined under the property stem.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_DeliveryCharge_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term6InvoiceLineID_DeliveryCharge", result) Then
                result = XperiosLanguage.GetLanguageString("DeliveryCharge", "Delivery Charge")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Follows the shared rule. Hook answers Hide and Show are final. On Notspecified, ViewMode 0
    ''' with a zero DeliveryCharge hides the field, and every other case shows it.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_DeliveryCharge_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_DeliveryCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' A negative DeliveryCharge is non-zero, so it shows the field just as a
                        ' positive one does. Only exact zero hides it.
                        If Term6InvoiceLineID_DeliveryCharge = 0D Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Returns the GoodsValue amount from the lookup. The value is 1D at design time and 0D when
    ''' there is no lookup line.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "GoodsValue")>
    Public ReadOnly Property Term6InvoiceLineID_GoodsValue As Decimal
        Get
            Dim result As Decimal
            If Bootstrapper.IsDesignMode Then
                result = 1D
            Else
                Dim lookup As LKDLInvoiceLineViewModel = Term6InvoiceLineID_DLInvoiceLineLK
                If lookup Is Nothing Then
                    result = 0D
                Else
                    result = lookup.GoodsValue
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Returns hook-supplied text when available. Otherwise GoodsValue is shown with the culture's
    ''' currency format. For example, 125 gives "£125.00" under en-GB.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_GoodsValue_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("Term6InvoiceLineID_GoodsValue", result) Then
                result = String.Format("{0:c}", Term6InvoiceLineID_GoodsValue)
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The label comes from the hook, or else from the language key "GoodsValue" with fallback
    ''' "Goods Value".
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_GoodsValue_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term6InvoiceLineID_GoodsValue", result) Then
                result = XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Same visibility rule as the other amounts. In ViewMode 0 with no hook answer, a GoodsValue
    ''' of 0D hides the field.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_GoodsValue_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_GoodsValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' This check calls the GoodsValue getter, so it reads the lookup once more
                        ' within the same visibility call.
                        If Term6InvoiceLineID_GoodsValue = 0D Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Reads VATValue from the invoice line lookup. The value is 1D at design time and 0D when the
    ''' lookup is absent.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "VATValue")>
    Public ReadOnly Property Term6InvoiceLineID_VATValue As Decimal
        Get
            Dim result As Decimal
            If Bootstrapper.IsDesignMode Then
                result = 1D
            Else
                Dim lookup As LKDLInvoiceLineViewModel = Term6InvoiceLineID_DLInvoiceLineLK
                If lookup Is Nothing Then
                    result = 0D
                Else
                    result = lookup.VATValue
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The fallback formats VATValue as currency. It runs only when UserGetFormattedValue does not
    ''' report True for the "Term6InvoiceLineID_VATValue" key.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_VATValue_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("Term6InvoiceLineID_VATValue", result) Then
                result = String.Format("{0:c}", Term6InvoiceLineID_VATValue)
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Gives a user label when one is defined. Otherwise it returns the language string for key
    ''' "VATValue".
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_VATValue_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term6InvoiceLineID_VATValue", result) Then
                ' The fallback text passed here is "VATValue" with no space. So if the language
                ' store has no entry, the label appears exactly as the key.
                result = XperiosLanguage.GetLanguageString("VATValue", "VATValue")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Hook Hide or Show wins. On Notspecified, the field hides in ViewMode 0 when VATValue is 0D,
    ''' for example on a zero-rated or missing line, and shows otherwise.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_VATValue_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_VATValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' This uses exact zero comparison, consistent with the other amount fields
                        ' in this region.
                        If Term6InvoiceLineID_VATValue = 0D Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The attribute also passes MaxLength:=1000 for the Narrative column. This getter only reads
    ''' and returns the text, and applies no length rule itself.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Narrative", MaxLength:=1000)>
    Public ReadOnly Property Term6InvoiceLineID_Narrative As String
        Get
            Dim result As String
            ' At design time the getter returns a visible placeholder string so a designer shows
            ' sample text, and it does not query the lookup.
            If Bootstrapper.IsDesignMode Then
                result = "(Narrative Value)"
            Else
                Dim lookup As LKDLInvoiceLineViewModel = Term6InvoiceLineID_DLInvoiceLineLK
                If lookup Is Nothing Then
                    ' With no lookup the narrative is Nothing rather than "". Callers that use
                    ' string methods on it must allow for Nothing.
                    result = Nothing
                Else
                    result = lookup.Narrative
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The label comes from the hook under "Term6InvoiceLineID_Narrative", or else from the
    ''' language key "Narrative" with the same fallback text.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_Narrative_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term6InvoiceLineID_Narrative", result) Then
                result = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Narrative has no formatted getter, and its visibility test is text-based rather than
    ''' numeric. Otherwise the decision order matches the amount fields.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_Narrative_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_Narrative")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' In VB, Nothing = "" is True, so both a missing lookup (Nothing) and an
                        ' empty narrative hide the field in ViewMode 0.
                        If Term6InvoiceLineID_Narrative = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Returns the line's LedgerCode Guid from the lookup. It has a label and a visibility getter
    ''' but no formatted getter.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "LedgerCode")>
    Public ReadOnly Property Term6InvoiceLineID_LedgerCode As Guid
        Get
            Dim result As Guid
            If Bootstrapper.IsDesignMode Then
                ' At design time a fixed Guid parsed from a literal string is returned, and the
                ' lookup is not consulted.
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lookup As LKDLInvoiceLineViewModel = Term6InvoiceLineID_DLInvoiceLineLK
                If lookup Is Nothing Then
                    ' Assigning Nothing to a non-nullable Guid gives the type's default value, not
                    ' a null reference. So callers always receive a Guid.
                    result = Nothing
                Else
                    result = lookup.LedgerCode
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The label comes from the user hook, or else from the language key "LedgerCode" with fallback
    ''' "Ledger Code".
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_LedgerCode_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term6InvoiceLineID_LedgerCode", result) Then
                result = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Unlike the amount fields, this getter has no ViewMode or empty-value test. Without a Hide
    ''' from the hook, LedgerCode is visible.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_LedgerCode_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Notspecified shows the field in every view mode, whatever LedgerCode holds.
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Returns the line's ServiceType Guid from the lookup, with the same design-time and
    ''' missing-lookup handling as LedgerCode.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "ServiceType")>
    Public ReadOnly Property Term6InvoiceLineID_ServiceType As Guid
        Get
            Dim result As Guid
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lookup As LKDLInvoiceLineViewModel = Term6InvoiceLineID_DLInvoiceLineLK
                If lookup Is Nothing Then
                    ' Nothing becomes the default Guid here because the property type is a
                    ' non-nullable Guid.
                    result = Nothing
                Else
                    result = lookup.ServiceType
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The label is the hook value if present. Otherwise the language key "ServiceType" is used
    ''' with fallback "Service Type".
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_ServiceType_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term6InvoiceLineID_ServiceType", result) Then
                result = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Only an explicit Hide, or an enum value outside the three named ones, hides ServiceType. The
    ''' stored value plays no part.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_ServiceType_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Notspecified means visible. No check is made on ViewMode or on whether
                    ' ServiceType holds a value.
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' SourceType is a Byte code read from the lookup. The matching formatted getter turns that
    ''' code into display text.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SourceType")>
    Public ReadOnly Property Term6InvoiceLineID_SourceType As Byte
        Get
            Dim result As Byte
            If Bootstrapper.IsDesignMode Then
                ' The design-time value is 0, so a designer's formatted text for this field reads
                ' "Manual".
                result = 0
            Else
                Dim lookup As LKDLInvoiceLineViewModel = Term6InvoiceLineID_DLInvoiceLineLK
                If lookup Is Nothing Then
                    ' A missing lookup also yields 0. The formatted text then reads "Manual" even
                    ' though no invoice line exists.
                    result = 0
                Else
                    result = lookup.SourceType
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Turns the SourceType byte into a fixed English description unless the hook supplies its own
    ''' text. These descriptions are not passed through XperiosLanguage.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SourceType_Formatted As String
        Get
            Dim result As String = ""
            ' The Select below runs only when the hook does not report True. A hook that reports
            ' True keeps whatever text it placed in result.
            If Not UserGetFormattedValue("Term6InvoiceLineID_SourceType", result) Then
                ' Codes 0 to 6, 11 to 13 and 15 to 21 have names. For example, a code of 16 gives
                ' "Group Membership Extra".
                Select Case Term6InvoiceLineID_SourceType
                    Case 0
                        result = "Manual"
                    Case 1
                        result = "Tuition Charge"
                    Case 2
                        result = "Group Membership"
                    Case 3
                        result = "Hire Charge"
                    Case 4
                        result = "School Contract"
                    Case 5
                        result = "Tuition Subsidy"
                    Case 6
                        result = "Hire Subsidy"
                    ' The numbering jumps from 6 to 11, and 14 is also absent. Codes 7 to 10 and
                    ' 14 fall to Case Else.
                    Case 11
                        result = "Audition"
                    Case 12
                        result = "Event Charge"
                    Case 13
                        result = "Study Charge"
                    Case 15
                        result = "Exam Session Charge"
                    Case 16
                        result = "Group Membership Extra"
                    Case 17
                        result = "Event Extra"
                    Case 18
                        result = "Exam Session Accompanist"
                    Case 19
                        result = "Delivery Charge"
                    Case 20
                        result = "Exam Certificate Cost"
                    Case 21
                        result = "Resource Purchase"
                    ' Any unlisted code gives "" rather than the raw number. For example, 14, 9 or
                    ' 200 all display as blank text.
                    Case Else
                        result = ""
                End Select
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The label is the hook value, or else the language string for "SourceType" with fallback
    ''' "Source Type".
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SourceType_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term6InvoiceLineID_SourceType", result) Then
                result = XperiosLanguage.GetLanguageString("SourceType", "Source Type")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' SourceType visibility ignores ViewMode and the value. It is visible unless the hook answers
    ''' Hide or gives a value outside the three named ones.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SourceType_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No empty test is possible here because 0 is a named code ("Manual"), so zero
                    ' is treated as real data.
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' One of a set of per-option visibility getters, one for each named SourceType value. Each
    ''' asks the hook with a key of the form "Term6InvoiceLineID_SourceType_&lt;Option&gt;" and
    ''' defaults to visible.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SourceType_Manual_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_Manual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Like every per-option getter in this set, it does not look at the current SourceType value.
    ''' It reflects only the hook's answer for its own option key.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SourceType_TuitionCharge_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_TuitionCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The option key is "Term6InvoiceLineID_SourceType_Audition", which pairs with code 11 in the
    ''' formatted getter. Notspecified shows it.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SourceType_Audition_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_Audition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Hide or Show comes from the hook for the EventCharge option, and any other answer except
    ''' Notspecified hides it.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SourceType_EventCharge_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_EventCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility flag for the StudyCharge option, which matches code 13. It is visible unless the
    ''' hook says otherwise.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SourceType_StudyCharge_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_StudyCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Hook-controlled visibility for the ExamSessionCharge option, which matches code 15 in the
    ''' formatted text mapping.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SourceType_ExamSessionCharge_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_ExamSessionCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the GroupMembershipExtra option, which matches code 16. It defaults to True
    ''' on Notspecified.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SourceType_GroupMembershipExtra_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_GroupMembershipExtra")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the EventExtra option, which matches code 17. It follows the same hook-first
    ''' rule as the other options.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SourceType_EventExtra_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_EventExtra")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the ExamSessionAccompanist option, which matches code 18. It defaults to
    ''' visible.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SourceType_ExamSessionAccompanist_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_ExamSessionAccompanist")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' This option key ends in "_DeliveryCharge" under SourceType. It is separate from the
    ''' DeliveryCharge amount's own visibility key, so the hook can hide one without the other.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SourceType_DeliveryCharge_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_DeliveryCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the GroupMembership option, which matches code 2. It is independent of the
    ''' member's actual source type.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SourceType_GroupMembership_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_GroupMembership")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the ExamCertificateCost option, which matches code 20.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SourceType_ExamCertificateCost_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_ExamCertificateCost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the ResourcePurchase option, which matches code 21, the highest code with a
    ''' name.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SourceType_ResourcePurchase_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_ResourcePurchase")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the HireCharge option, which matches code 3.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SourceType_HireCharge_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_HireCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the SchoolContract option, which matches code 4.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SourceType_SchoolContract_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_SchoolContract")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the TuitionSubsidy option, which matches code 5.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SourceType_TuitionSubsidy_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_TuitionSubsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the HireSubsidy option, which matches code 6, the last code before the
    ''' numbering gap.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SourceType_HireSubsidy_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_HireSubsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' SourceID is a nullable Guid, so the getter can report "no source" as an empty Nullable
    ''' rather than as a default Guid.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SourceID")>
    Public ReadOnly Property Term6InvoiceLineID_SourceID As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                ' At design time the getter returns a Nullable that has a value, built from a
                ' fixed literal. HasValue is therefore True and the ViewMode 0 check shows the
                ' field.
                result = New Guid?(Guid.Parse("00000000-0000-0000-0000-000000000000"))
            Else
                Dim lookup As LKDLInvoiceLineViewModel = Term6InvoiceLineID_DLInvoiceLineLK
                If lookup Is Nothing Then
                    ' Nothing assigned to Guid? leaves HasValue False. That is the state the
                    ' visibility getter tests for a missing lookup.
                    result = Nothing
                Else
                    result = lookup.SourceID
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The label comes from the hook, or else from the language key "SourceID" with fallback
    ''' "Source ID".
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SourceID_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term6InvoiceLineID_SourceID", result) Then
                result = XperiosLanguage.GetLanguageString("SourceID", "Source ID")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Same decision order as the amount fields. On Notspecified in ViewMode 0, SourceID hides when
    ''' it has no value.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SourceID_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' This tests HasValue rather than comparing to a default Guid. A lookup
                        ' whose SourceID is null hides the field, while any Guid that is present
                        ' shows it.
                        If Not Term6InvoiceLineID_SourceID.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

#End Region

#End Region

End Class
