' Exposes, on the purchase view model, read-only columns of the invoice line reached through
' Term5InvoiceLineID_DLInvoiceLineLK, each with companion properties for its display label, its
' formatted text and whether it should be shown. Every value getter returns a fixed design-time
' value when Bootstrapper.IsDesignMode is set, and otherwise reads the linked item, falling back
' to the type's default when no item is linked. Label, formatted and visibility getters first ask
' a user hook (UserGetLabelDsc, UserGetFormattedValue, UserCodeCheckVisibility) keyed by the
' property's name string, and use built-in behaviour only when the hook declines. Visibility
' getters call the matching value getter, so in Insert mode an unlinked or empty value hides the
' field. These getters keep no state between calls, so each read goes back through the lookup
' property.
Imports System.ComponentModel
Imports System.Text.Json.Serialization

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class PurchaseViewModel


#Region "Term5InvoiceLineID link properties"

#Region "Term5InvoiceLineID Lookup Link - Discount"

    '''---------------------------------------------------------------------------------------------------
    ''' <summary>   Term5InvoiceLineID_DiscountLabel gets the translated (user facing) name of the Term5InvoiceLineID_Discount field.</summary>
    '''
    ''' <value>  A string containing the user facing name of the Term5InvoiceLineID_Discount database
    ''' column.</value>
    '''---------------------------------------------------------------------------------------------------
    Public ReadOnly Property Term5InvoiceLineID_Discount_Label As String
        Get
            ' The label starts empty and is filled either by the user hook through its ByRef
            ' argument or by the language fallback below, so a caller never sees the initial value
            ' unless one of those sources returns it.
            Dim OutString As String = ""
            ' UserGetLabelDsc gets the first chance to supply the caption and returns True when it
            ' has written one into OutString; the key string must match the property base name
            ' exactly or the hook will not recognise it.
            If UserGetLabelDsc("Term5InvoiceLineID_Discount", OutString) = False Then
                ' Fallback path: the language key "Discount" is looked up, with "Discount" passed
                ' as the default text, so the caption is still readable when no translation entry
                ' exists.
                OutString = XperiosLanguage.GetLanguageString("Discount", "Discount")
            End If
            Return OutString
        End Get
    End Property

    '''---------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Gets whether the Term5InvoiceLineID_Discount field.
    ''' </summary>
    '''
    ''' <value>  The visibility value of the Term5InvoiceLineID_Discount field.</value>
    '''---------------------------------------------------------------------------------------------------
    Public ReadOnly Property Term5InvoiceLineID_Discount_Visible As Boolean
        Get
            ' Visibility is decided in two stages: an explicit Hide or Show from the user-code
            ' hook always wins, and only a Notspecified answer falls through to the built-in rule
            ' based on ViewMode and the current value.
            Select Case Me.UserCodeCheckVisibility("Term5InvoiceLineID_Discount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Built-in rule: while a record is being inserted the field is shown only when it
                ' already carries a value; in every other view mode it is shown unconditionally.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ModifyViewModeEnum.Insert
                            ' Compares the linked Decimal with zero. When no invoice line is
                            ' linked the value getter yields 0, so in Insert mode an unlinked row
                            ' hides the field; a linked discount of 5.00 makes it visible.
                            If Me.Term5InvoiceLineID_Discount = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        ' Any view mode other than Insert shows the field, whether or not the
                        ' discount is zero.
                        Case Else
                            Return True
                    End Select
                ' A hook result outside the three handled enum members is treated as hidden rather
                ' than visible, so new enum values default to not showing the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Term5InvoiceLineID_DLInvoiceLineLK Lookup Link - DeliveryCharge"

    '''---------------------------------------------------------------------------------------------------
    ''' <summary>   The value of Term5InvoiceLineID_DeliveryCharge from the linked Term5InvoiceLineID item.</summary>
    '''---------------------------------------------------------------------------------------------------
    <VSEditor("tblDLInvoiceLine", "DeliveryCharge")>
    Public ReadOnly Property Term5InvoiceLineID_DeliveryCharge As Decimal
        Get
            ' Design-time check runs before the lookup is touched, so a designer surface gets the
            ' value 1 without needing a loaded invoice line.
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If

            ' The lookup is read once into a local so the null check and the member access below
            ' act on the same object within this call.
            Dim LocalItem = Me.Term5InvoiceLineID_DLInvoiceLineLK
            If LocalItem Is Nothing Then
                ' Returning Nothing from a Decimal property yields the Decimal default, 0, not a
                ' null; callers cannot tell an unlinked row from a zero charge by this value
                ' alone.
                Return Nothing
            End If
            ' Only reached when a linked invoice line exists; the charge is passed through
            ' unchanged.
            Return LocalItem.DeliveryCharge
        End Get
    End Property

    '''---------------------------------------------------------------------------------------------------
    ''' <summary>   User facing formatted version of Term5InvoiceLineID_DeliveryCharge.</summary>
    '''---------------------------------------------------------------------------------------------------
    Public ReadOnly Property Term5InvoiceLineID_DeliveryCharge_Formatted As String
        Get
            ' Same two-stage pattern as the labels: a user hook may supply the display text,
            ' otherwise a built-in currency format is used.
            Dim OutString As String = ""
            ' UserGetFormattedValue is keyed by the value property name and returns True when it
            ' has written the text into OutString itself.
            If UserGetFormattedValue("Term5InvoiceLineID_DeliveryCharge", OutString) = False Then
                ' The "c" specifier formats with the current culture's currency rules; for example
                ' a charge of 12.5 under an en-GB culture becomes "£12.50", and an unlinked row
                ' (value 0) becomes "£0.00".
                OutString = String.Format("{0:c}", Me.Term5InvoiceLineID_DeliveryCharge)
            End If

            Return OutString
        End Get
    End Property

    '''---------------------------------------------------------------------------------------------------
    ''' <summary>   Term5InvoiceLineID_DeliveryChargeLabel gets the translated (user facing) name of the Term5InvoiceLineID_DeliveryCharge field.</summary>
    '''
    ''' <value>  A string containing the user facing name of the Term5InvoiceLineID_DeliveryCharge database
    ''' column.</value>
    '''---------------------------------------------------------------------------------------------------
    Public ReadOnly Property Term5InvoiceLineID_DeliveryCharge_Label As String
        Get
            Dim OutString As String = ""
            ' Caption lookup for the delivery charge, with the user hook consulted before the
            ' language table.
            If UserGetLabelDsc("Term5InvoiceLineID_DeliveryCharge", OutString) = False Then
                ' Language key "DeliveryCharge" with default "Delivery Charge"; the default is
                ' what appears when the language table has no entry for the key.
                OutString = XperiosLanguage.GetLanguageString("DeliveryCharge", "Delivery Charge")
            End If
            Return OutString
        End Get
    End Property

    '''---------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Gets whether the Term5InvoiceLineID_DeliveryCharge field.
    ''' </summary>
    '''
    ''' <value>  The visibility value of the Term5InvoiceLineID_DeliveryCharge field.</value>
    '''---------------------------------------------------------------------------------------------------
    Public ReadOnly Property Term5InvoiceLineID_DeliveryCharge_Visible As Boolean
        Get
            ' The hook key "Term5InvoiceLineID_DeliveryCharge" is the string user code must match
            ' to override this field's visibility.
            Select Case Me.UserCodeCheckVisibility("Term5InvoiceLineID_DeliveryCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ModifyViewModeEnum.Insert
                            ' In Insert mode a charge of 0, including the 0 produced when no
                            ' invoice line is linked, hides the field; a charge of 3.50 shows it.
                            If Me.Term5InvoiceLineID_DeliveryCharge = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        ' Outside Insert mode the delivery charge is always shown when the hook
                        ' does not specify otherwise.
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Term5InvoiceLineID_DLInvoiceLineLK Lookup Link - GoodsValue"

    '''---------------------------------------------------------------------------------------------------
    ''' <summary>   The value of Term5InvoiceLineID_GoodsValue from the linked Term5InvoiceLineID item.</summary>
    '''---------------------------------------------------------------------------------------------------
    <VSEditor("tblDLInvoiceLine", "GoodsValue")>
    Public ReadOnly Property Term5InvoiceLineID_GoodsValue As Decimal
        Get
            ' Design mode returns 1 so that the formatted and visibility companions also produce
            ' non-empty, visible output at design time.
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If

            ' Snapshot of the linked invoice line; every getter in this region re-reads the lookup
            ' rather than sharing a cached copy.
            Dim LocalItem = Me.Term5InvoiceLineID_DLInvoiceLineLK
            If LocalItem Is Nothing Then
                ' For a Decimal property this evaluates to 0, which the visibility getter below
                ' treats the same as an explicit zero.
                Return Nothing
            End If
            ' Goods value taken directly from the linked item with no conversion or rounding.
            Return LocalItem.GoodsValue
        End Get
    End Property

    '''---------------------------------------------------------------------------------------------------
    ''' <summary>   User facing formatted version of Term5InvoiceLineID_GoodsValue.</summary>
    '''---------------------------------------------------------------------------------------------------
    Public ReadOnly Property Term5InvoiceLineID_GoodsValue_Formatted As String
        Get
            ' Display text for the goods value, overridable per installation through the
            ' formatted-value hook.
            Dim OutString As String = ""
            If UserGetFormattedValue("Term5InvoiceLineID_GoodsValue", OutString) = False Then
                ' Currency fallback; a goods value of 100 is rendered with the current culture's
                ' symbol and decimal places, for instance "£100.00" under en-GB.
                OutString = String.Format("{0:c}", Me.Term5InvoiceLineID_GoodsValue)
            End If

            Return OutString
        End Get
    End Property

    '''---------------------------------------------------------------------------------------------------
    ''' <summary>   Term5InvoiceLineID_GoodsValueLabel gets the translated (user facing) name of the Term5InvoiceLineID_GoodsValue field.</summary>
    '''
    ''' <value>  A string containing the user facing name of the Term5InvoiceLineID_GoodsValue database
    ''' column.</value>
    '''---------------------------------------------------------------------------------------------------
    Public ReadOnly Property Term5InvoiceLineID_GoodsValue_Label As String
        Get
            Dim OutString As String = ""
            ' The hook may replace the caption; otherwise the language table entry for
            ' "GoodsValue" is used.
            If UserGetLabelDsc("Term5InvoiceLineID_GoodsValue", OutString) = False Then
                OutString = XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
            End If
            Return OutString
        End Get
    End Property

    '''---------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Gets whether the Term5InvoiceLineID_GoodsValue field.
    ''' </summary>
    '''
    ''' <value>  The visibility value of the Term5InvoiceLineID_GoodsValue field.</value>
    '''---------------------------------------------------------------------------------------------------
    Public ReadOnly Property Term5InvoiceLineID_GoodsValue_Visible As Boolean
        Get
            ' User-code decision first; Hide and Show end the evaluation immediately without
            ' reading the goods value.
            Select Case Me.UserCodeCheckVisibility("Term5InvoiceLineID_GoodsValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ModifyViewModeEnum.Insert
                            ' During insert a zero goods value hides the field; because this line
                            ' calls the value getter, it also goes through the lookup on every
                            ' evaluation.
                            If Me.Term5InvoiceLineID_GoodsValue = 0 Then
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

#Region "Term5InvoiceLineID_DLInvoiceLineLK Lookup Link - VATValue"

    '''---------------------------------------------------------------------------------------------------
    ''' <summary>   The value of Term5InvoiceLineID_VATValue from the linked Term5InvoiceLineID item.</summary>
    '''---------------------------------------------------------------------------------------------------
    <VSEditor("tblDLInvoiceLine", "VATValue")>
    Public ReadOnly Property Term5InvoiceLineID_VATValue As Decimal
        Get
            ' Design-time short circuit; the linked item is never read while the designer is
            ' active.
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If

            Dim LocalItem = Me.Term5InvoiceLineID_DLInvoiceLineLK
            If LocalItem Is Nothing Then
                ' No linked invoice line gives the Decimal default of 0 for the VAT value.
                Return Nothing
            End If
            ' VAT value passed through from the linked invoice line.
            Return LocalItem.VATValue
        End Get
    End Property

    '''---------------------------------------------------------------------------------------------------
    ''' <summary>   User facing formatted version of Term5InvoiceLineID_VATValue.</summary>
    '''---------------------------------------------------------------------------------------------------
    Public ReadOnly Property Term5InvoiceLineID_VATValue_Formatted As String
        Get
            ' Formatted VAT text; the hook result takes priority over the culture currency format.
            Dim OutString As String = ""
            If UserGetFormattedValue("Term5InvoiceLineID_VATValue", OutString) = False Then
                ' Example: a VAT value of 2.4 becomes the culture's currency string, such as
                ' "£2.40" under en-GB; an unlinked row shows the culture's zero amount.
                OutString = String.Format("{0:c}", Me.Term5InvoiceLineID_VATValue)
            End If

            Return OutString
        End Get
    End Property

    '''---------------------------------------------------------------------------------------------------
    ''' <summary>   Term5InvoiceLineID_VATValueLabel gets the translated (user facing) name of the Term5InvoiceLineID_VATValue field.</summary>
    '''
    ''' <value>  A string containing the user facing name of the Term5InvoiceLineID_VATValue database
    ''' column.</value>
    '''---------------------------------------------------------------------------------------------------
    Public ReadOnly Property Term5InvoiceLineID_VATValue_Label As String
        Get
            Dim OutString As String = ""
            ' Caption lookup keyed by "Term5InvoiceLineID_VATValue" for the user hook.
            If UserGetLabelDsc("Term5InvoiceLineID_VATValue", OutString) = False Then
                ' Key and default text are both "VATValue", so without a language entry the
                ' caption reads exactly "VATValue" with no added space.
                OutString = XperiosLanguage.GetLanguageString("VATValue", "VATValue")
            End If
            Return OutString
        End Get
    End Property

    '''---------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Gets whether the Term5InvoiceLineID_VATValue field.
    ''' </summary>
    '''
    ''' <value>  The visibility value of the Term5InvoiceLineID_VATValue field.</value>
    '''---------------------------------------------------------------------------------------------------
    Public ReadOnly Property Term5InvoiceLineID_VATValue_Visible As Boolean
        Get
            ' Visibility hook for the VAT value; only Notspecified reaches the view-mode rule.
            Select Case Me.UserCodeCheckVisibility("Term5InvoiceLineID_VATValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ModifyViewModeEnum.Insert
                            ' A zero VAT amount during insert hides the field, so a newly linked
                            ' line with VAT 0.00 stays hidden until the value becomes non-zero.
                            If Me.Term5InvoiceLineID_VATValue = 0 Then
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

#Region "Term5InvoiceLineID_DLInvoiceLineLK Lookup Link - Narrative"

    '''---------------------------------------------------------------------------------------------------
    ''' <summary>   The value of Term5InvoiceLineID_Narrative from the linked Term5InvoiceLineID item.</summary>
    '''---------------------------------------------------------------------------------------------------
    <VSEditor("tblDLInvoiceLine", "Narrative", MaxLength:=1000)>
    Public ReadOnly Property Term5InvoiceLineID_Narrative As String
        Get
            ' Design mode returns a literal sample string so text-bound controls have something to
            ' render.
            If Bootstrapper.IsDesignMode = True Then
                Return "(Narrative Value)"
            End If

            ' Local copy of the lookup so the Nothing check and the property read use one
            ' reference.
            Dim LocalItem = Me.Term5InvoiceLineID_DLInvoiceLineLK
            If LocalItem Is Nothing Then
                ' For a String property Nothing is returned as a null reference; bound controls
                ' and the visibility check below must cope with a null narrative.
                Return Nothing
            End If
            ' Narrative text returned as stored on the linked item; the VSEditor attribute above
            ' declares a MaxLength of 1000 for it.
            Return LocalItem.Narrative
        End Get
    End Property

    '''---------------------------------------------------------------------------------------------------
    ''' <summary>   Term5InvoiceLineID_NarrativeLabel gets the translated (user facing) name of the Term5InvoiceLineID_Narrative field.</summary>
    '''
    ''' <value>  A string containing the user facing name of the Term5InvoiceLineID_Narrative database
    ''' column.</value>
    '''---------------------------------------------------------------------------------------------------
    Public ReadOnly Property Term5InvoiceLineID_Narrative_Label As String
        Get
            Dim OutString As String = ""
            ' The narrative caption comes from the user hook when it returns True, otherwise from
            ' the language table.
            If UserGetLabelDsc("Term5InvoiceLineID_Narrative", OutString) = False Then
                ' Language key and default text are both "Narrative".
                OutString = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            End If
            Return OutString
        End Get
    End Property

    '''---------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Gets whether the Term5InvoiceLineID_Narrative field.
    ''' </summary>
    '''
    ''' <value>  The visibility value of the Term5InvoiceLineID_Narrative field.</value>
    '''---------------------------------------------------------------------------------------------------
    Public ReadOnly Property Term5InvoiceLineID_Narrative_Visible As Boolean
        Get
            ' Visibility for the narrative text, evaluated hook first, then by view mode.
            Select Case Me.UserCodeCheckVisibility("Term5InvoiceLineID_Narrative")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ModifyViewModeEnum.Insert
                            ' In Visual Basic a string compared with "" by = treats Nothing as
                            ' empty, so both an unlinked row and an empty narrative hide the field
                            ' during insert.
                            If Me.Term5InvoiceLineID_Narrative = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        ' Narrative is always shown outside Insert mode unless the hook hides it.
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Term5InvoiceLineID_DLInvoiceLineLK Lookup Link - LedgerCode"

    '''---------------------------------------------------------------------------------------------------
    ''' <summary>   The value of Term5InvoiceLineID_LedgerCode from the linked Term5InvoiceLineID item.</summary>
    '''---------------------------------------------------------------------------------------------------
    <VSEditor("tblDLInvoiceLine", "LedgerCode")>
    Public ReadOnly Property Term5InvoiceLineID_LedgerCode As Guid
        Get
            ' Design-time branch returns a parsed constant before the lookup is consulted.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Reads the linked invoice line once for this call.
            Dim LocalItem = Me.Term5InvoiceLineID_DLInvoiceLineLK
            If LocalItem Is Nothing Then
                ' Return Nothing from a non-nullable Guid property gives the default Guid value,
                ' not a null, so callers always receive a Guid.
                Return Nothing
            End If
            ' Ledger code Guid taken from the linked item as is; no name or description is
            ' resolved here.
            Return LocalItem.LedgerCode
        End Get
    End Property


    '''---------------------------------------------------------------------------------------------------
    ''' <summary>   Term5InvoiceLineID_LedgerCodeLabel gets the translated (user facing) name of the Term5InvoiceLineID_LedgerCode field.</summary>
    '''
    ''' <value>  A string containing the user facing name of the Term5InvoiceLineID_LedgerCode database
    ''' column.</value>
    '''---------------------------------------------------------------------------------------------------
    Public ReadOnly Property Term5InvoiceLineID_LedgerCode_Label As String
        Get
            Dim OutString As String = ""
            ' User hook key for the ledger code caption.
            If UserGetLabelDsc("Term5InvoiceLineID_LedgerCode", OutString) = False Then
                ' Fallback language key "LedgerCode" with default text "Ledger Code".
                OutString = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return OutString
        End Get
    End Property

    '''---------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Gets whether the Term5InvoiceLineID_LedgerCode field.
    ''' </summary>
    '''
    ''' <value>  The visibility value of the Term5InvoiceLineID_LedgerCode field.</value>
    '''---------------------------------------------------------------------------------------------------
    Public ReadOnly Property Term5InvoiceLineID_LedgerCode_Visible As Boolean
        Get
            ' The ledger code visibility depends only on the hook; the value itself is never
            ' inspected.
            Select Case Me.UserCodeCheckVisibility("Term5InvoiceLineID_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both view-mode branches return True, so a Notspecified answer always shows
                    ' the ledger code, including during insert.
                    Select Case Me.ViewMode
                        Case ModifyViewModeEnum.Insert
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    ' Unrecognised hook results hide the field.
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Term5InvoiceLineID_DLInvoiceLineLK Lookup Link - ServiceType"

    '''---------------------------------------------------------------------------------------------------
    ''' <summary>   The value of Term5InvoiceLineID_ServiceType from the linked Term5InvoiceLineID item.</summary>
    '''---------------------------------------------------------------------------------------------------
    <VSEditor("tblDLInvoiceLine", "ServiceType")>
    Public ReadOnly Property Term5InvoiceLineID_ServiceType As Guid
        Get
            ' Same design-time branch as the ledger code, returning before the lookup is accessed.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Local snapshot of the lookup for the null test and the member read.
            Dim LocalItem = Me.Term5InvoiceLineID_DLInvoiceLineLK
            If LocalItem Is Nothing Then
                ' Unlinked rows yield the default Guid value because ServiceType is not nullable.
                Return Nothing
            End If
            ' Service type Guid returned directly from the linked invoice line.
            Return LocalItem.ServiceType
        End Get
    End Property


    '''---------------------------------------------------------------------------------------------------
    ''' <summary>   Term5InvoiceLineID_ServiceTypeLabel gets the translated (user facing) name of the Term5InvoiceLineID_ServiceType field.</summary>
    '''
    ''' <value>  A string containing the user facing name of the Term5InvoiceLineID_ServiceType database
    ''' column.</value>
    '''---------------------------------------------------------------------------------------------------
    Public ReadOnly Property Term5InvoiceLineID_ServiceType_Label As String
        Get
            Dim OutString As String = ""
            ' The service type caption can be overridden through UserGetLabelDsc using this key.
            If UserGetLabelDsc("Term5InvoiceLineID_ServiceType", OutString) = False Then
                ' Language key "ServiceType", default text "Service Type".
                OutString = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return OutString
        End Get
    End Property

    '''---------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Gets whether the Term5InvoiceLineID_ServiceType field.
    ''' </summary>
    '''
    ''' <value>  The visibility value of the Term5InvoiceLineID_ServiceType field.</value>
    '''---------------------------------------------------------------------------------------------------
    Public ReadOnly Property Term5InvoiceLineID_ServiceType_Visible As Boolean
        Get
            ' Service type visibility is controlled by the hook alone; Notspecified never hides
            ' it.
            Select Case Me.UserCodeCheckVisibility("Term5InvoiceLineID_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Insert and non-insert branches both return True, so the current service type
                    ' has no bearing on visibility.
                    Select Case Me.ViewMode
                        Case ModifyViewModeEnum.Insert
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    ' Any other hook result hides the service type.
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Term5InvoiceLineID_DLInvoiceLineLK Lookup Link - SourceType"

    '''---------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' The value of Term5InvoiceLineID_SourceType from the linked Term5InvoiceLineID item.
    ''' </summary>
    '''---------------------------------------------------------------------------------------------------
    <VSEditor("tblDLInvoiceLine", "SourceType")>
    Public ReadOnly Property Term5InvoiceLineID_SourceType As Byte
        Get
            ' Design mode returns 0, which the formatted getter below maps to "Manual".
            If Bootstrapper.IsDesignMode = True Then
                Return 0
            End If

            ' The linked invoice line is read once per call.
            Dim LocalItem = Me.Term5InvoiceLineID_DLInvoiceLineLK
            If LocalItem Is Nothing Then
                ' Nothing becomes 0 for a Byte, so an unlinked row reports source type 0 and is
                ' formatted as "Manual", indistinguishable from a real manual line.
                Return Nothing
            End If
            ' Raw source type code as stored on the linked invoice line.
            Return LocalItem.SourceType
        End Get
    End Property

    '''---------------------------------------------------------------------------------------------------
    ''' <summary>   User facing formatted version of Term5InvoiceLineID_SourceType.</summary>
    '''---------------------------------------------------------------------------------------------------
    Public ReadOnly Property Term5InvoiceLineID_SourceType_Formatted As String
        Get
            ' Display text for the source type code; the hook can replace it, otherwise a fixed
            ' table of codes is used.
            Dim OutString As String = ""
            ' UserGetFormattedValue is tried first with the value property name as key; only on
            ' False does the code table below apply.
            If UserGetFormattedValue("Term5InvoiceLineID_SourceType", OutString) = False Then
                ' Select Case matches on value, so the unsorted order of the cases does not
                ' matter; for example a code of 19 lands on "Delivery Charge" and 2 on "Group
                ' Membership".
                Select Case Me.Term5InvoiceLineID_SourceType
                    ' Code 0 maps to "Manual"; this is also the result for unlinked rows and for
                    ' design mode, both of which produce 0.
                    Case 0
                        OutString = "Manual"
                    Case 11
                        OutString = "Audition"
                    Case 12
                        OutString = "Event Charge"
                    Case 13
                        OutString = "Study Charge"
                    Case 15
                        OutString = "Exam Session Charge"
                    Case 16
                        OutString = "Group Membership Extra"
                    Case 17
                        OutString = "Event Extra"
                    Case 18
                        OutString = "Exam Session Accompanist"
                    Case 19
                        OutString = "Delivery Charge"
                    ' Code 1 is placed after 19; it is still matched correctly because each case
                    ' compares exactly against one value.
                    Case 1
                        OutString = "Tuition Charge"
                    Case 20
                        OutString = "Exam Certificate Cost"
                    Case 21
                        OutString = "Resource Purchase"
                    ' Codes 2 to 6 follow the two-digit codes; each is matched by its exact value.
                    Case 2
                        OutString = "Group Membership"
                    Case 3
                        OutString = "Hire Charge"
                    Case 4
                        OutString = "School Contract"
                    Case 5
                        OutString = "Tuition Subsidy"
                    Case 6
                        OutString = "Hire Subsidy"

                    ' Codes without a case here, such as 7 or 14, produce an empty string rather
                    ' than the number.
                    Case Else
                        OutString = ""
                End Select
            End If

            Return OutString
        End Get
    End Property

    '''---------------------------------------------------------------------------------------------------
    ''' <summary>   Term5InvoiceLineID_SourceTypeLabel gets the translated (user facing) name of the Term5InvoiceLineID_SourceType field.</summary>
    '''
    ''' <value>  A string containing the user facing name of the Term5InvoiceLineID_SourceType database
    ''' column.</value>
    '''---------------------------------------------------------------------------------------------------
    Public ReadOnly Property Term5InvoiceLineID_SourceType_Label As String
        Get
            Dim OutString As String = ""
            ' Source type caption: hook first, then the language table.
            If UserGetLabelDsc("Term5InvoiceLineID_SourceType", OutString) = False Then
                ' Language key "SourceType" with default text "Source Type".
                OutString = XperiosLanguage.GetLanguageString("SourceType", "Source Type")
            End If
            Return OutString
        End Get
    End Property

    '''---------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Gets whether the Term5InvoiceLineID_SourceType field.
    ''' </summary>
    '''
    ''' <value>  The visibility value of the Term5InvoiceLineID_SourceType field.</value>
    '''---------------------------------------------------------------------------------------------------
    Public ReadOnly Property Term5InvoiceLineID_SourceType_Visible As Boolean
        Get
            ' The source type column itself is shown whenever the hook returns Show or
            ' Notspecified.
            Select Case Me.UserCodeCheckVisibility("Term5InvoiceLineID_SourceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches of the view-mode test return True, so a source type of 0 is
                    ' still shown during insert, unlike the numeric fields above.
                    Select Case Me.ViewMode
                        Case ModifyViewModeEnum.Insert
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Per-option visibility flag: the hook key appends "_Manual" to the source type property name,
    ''' and Notspecified shows the option.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_Manual_Visible As Boolean
        Get
            ' User code can hide this option by answering Hide for the key
            ' "Term5InvoiceLineID_SourceType_Manual".
            Select Case Me.UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_Manual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Unlike the field-level getters, there is no ViewMode branch here;
                    ' Notspecified shows the option in every mode.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as the Manual flag, keyed by "Term5InvoiceLineID_SourceType_TuitionCharge"; the
    ''' current source type value is not consulted.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_TuitionCharge_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_TuitionCharge")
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
    ''' Visibility of this option comes only from the hook; Notspecified means shown.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_Audition_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_Audition")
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
    ''' Keyed by "Term5InvoiceLineID_SourceType_EventCharge"; shown unless the hook says Hide or
    ''' returns an unhandled value.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_EventCharge_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_EventCharge")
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
    ''' Flag for the study charge option; no dependency on ViewMode or on the linked invoice line.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_StudyCharge_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_StudyCharge")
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
    ''' Shown by default; user code hides it by answering Hide for this option's key.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_ExamSessionCharge_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_ExamSessionCharge")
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
    ''' Option flag keyed by the GroupMembershipExtra suffix; evaluation never touches the lookup.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_GroupMembershipExtra_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_GroupMembershipExtra")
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
    ''' Visibility flag for the event extra option, following the same Hide, Show and Notspecified
    ''' mapping.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_EventExtra_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_EventExtra")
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
    ''' Keyed by "Term5InvoiceLineID_SourceType_ExamSessionAccompanist"; Notspecified shows it.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_ExamSessionAccompanist_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_ExamSessionAccompanist")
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
    ''' Option flag for delivery charge, separate from the Term5InvoiceLineID_DeliveryCharge_Visible
    ''' field flag and keyed differently.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_DeliveryCharge_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_DeliveryCharge")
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
    ''' Group membership option flag; only the hook result is used.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_GroupMembership_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_GroupMembership")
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
    ''' Exam certificate cost option flag; shown unless the hook hides it.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_ExamCertificateCost_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_ExamCertificateCost")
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
    ''' Resource purchase option flag, evaluated purely from the hook answer.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_ResourcePurchase_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_ResourcePurchase")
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
    ''' Hire charge option flag; Notspecified means visible.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_HireCharge_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_HireCharge")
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
    ''' School contract option flag with the same three-way mapping.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_SchoolContract_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_SchoolContract")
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
    ''' Tuition subsidy option flag; an unhandled hook result hides it.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_TuitionSubsidy_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_TuitionSubsidy")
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
    ''' Hire subsidy option flag, keyed by the HireSubsidy suffix and independent of the current
    ''' value.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_HireSubsidy_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_HireSubsidy")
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

#Region "Term5InvoiceLineID_DLInvoiceLineLK Lookup Link - SourceID"

    '''---------------------------------------------------------------------------------------------------
    ''' <summary>   The value of Term5InvoiceLineID_SourceID from the linked Term5InvoiceLineID item.</summary>
    '''---------------------------------------------------------------------------------------------------
    <VSEditor("tblDLInvoiceLine", "SourceID")>
    Public ReadOnly Property Term5InvoiceLineID_SourceID As Guid?
        Get
            ' Design mode returns a parsed Guid wrapped in the nullable, so HasValue is True and
            ' the field counts as present at design time.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Reads the linked invoice line for this call only.
            Dim LocalItem = Me.Term5InvoiceLineID_DLInvoiceLineLK
            If LocalItem Is Nothing Then
                ' For a Guid? property Nothing is a real null, so HasValue is False when no
                ' invoice line is linked.
                Return Nothing
            End If
            ' Nullable source ID taken from the linked item, which may itself be null.
            Return LocalItem.SourceID
        End Get
    End Property

    '''---------------------------------------------------------------------------------------------------
    ''' <summary>   Term5InvoiceLineID_SourceIDLabel gets the translated (user facing) name of the Term5InvoiceLineID_SourceID field.</summary>
    '''
    ''' <value>  A string containing the user facing name of the Term5InvoiceLineID_SourceID database
    ''' column.</value>
    '''---------------------------------------------------------------------------------------------------
    Public ReadOnly Property Term5InvoiceLineID_SourceID_Label As String
        Get
            Dim OutString As String = ""
            ' Caption key for the source ID used by the user label hook.
            If UserGetLabelDsc("Term5InvoiceLineID_SourceID", OutString) = False Then
                ' Fallback language key "SourceID", default text "Source ID".
                OutString = XperiosLanguage.GetLanguageString("SourceID", "Source ID")
            End If
            Return OutString
        End Get
    End Property

    '''---------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Gets whether the Term5InvoiceLineID_SourceID field.
    ''' </summary>
    '''
    ''' <value>  The visibility value of the Term5InvoiceLineID_SourceID field.</value>
    '''---------------------------------------------------------------------------------------------------
    Public ReadOnly Property Term5InvoiceLineID_SourceID_Visible As Boolean
        Get
            ' Source ID visibility, with the hook consulted before the value.
            Select Case Me.UserCodeCheckVisibility("Term5InvoiceLineID_SourceID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ModifyViewModeEnum.Insert
                            ' During insert the field is hidden when the nullable has no value,
                            ' either because no line is linked or because the linked SourceID is
                            ' null.
                            If Me.Term5InvoiceLineID_SourceID.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        ' Outside Insert mode the source ID is shown even when it is null.
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Term5InvoiceLineID_DLInvoiceLineLK Lookup Link - ActivityRate"

    '''---------------------------------------------------------------------------------------------------
    ''' <summary>   The value of Term5InvoiceLineID_ActivityRate from the linked Term5InvoiceLineID item.</summary>
    '''---------------------------------------------------------------------------------------------------
    <VSEditor("tblDLInvoiceLine", "ActivityRate")>
    Public ReadOnly Property Term5InvoiceLineID_ActivityRate As Guid?
        Get
            ' Design-time branch, returned before the lookup is touched.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Single read of the lookup per call.
            Dim LocalItem = Me.Term5InvoiceLineID_DLInvoiceLineLK
            If LocalItem Is Nothing Then
                ' Null nullable result when no invoice line is linked.
                Return Nothing
            End If
            ' Nullable activity rate Guid passed through from the linked line.
            Return LocalItem.ActivityRate
        End Get
    End Property

    '''---------------------------------------------------------------------------------------------------
    ''' <summary>   Term5InvoiceLineID_ActivityRateLabel gets the translated (user facing) name of the Term5InvoiceLineID_ActivityRate field.</summary>
    '''
    ''' <value>  A string containing the user facing name of the Term5InvoiceLineID_ActivityRate database
    ''' column.</value>
    '''---------------------------------------------------------------------------------------------------
    Public ReadOnly Property Term5InvoiceLineID_ActivityRate_Label As String
        Get
            Dim OutString As String = ""
            ' Hook key for the activity rate caption.
            If UserGetLabelDsc("Term5InvoiceLineID_ActivityRate", OutString) = False Then
                ' Language key "ActivityRate", default text "Activity Rate".
                OutString = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
            Return OutString
        End Get
    End Property

    '''---------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Gets whether the Term5InvoiceLineID_ActivityRate field.
    ''' </summary>
    '''
    ''' <value>  The visibility value of the Term5InvoiceLineID_ActivityRate field.</value>
    '''---------------------------------------------------------------------------------------------------
    Public ReadOnly Property Term5InvoiceLineID_ActivityRate_Visible As Boolean
        Get
            ' Activity rate visibility; explicit hook answers take precedence.
            Select Case Me.UserCodeCheckVisibility("Term5InvoiceLineID_ActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ModifyViewModeEnum.Insert
                            ' A null activity rate hides the field during insert; any Guid value,
                            ' whatever it is, shows it.
                            If Me.Term5InvoiceLineID_ActivityRate.HasValue = False Then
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

#Region "Term5InvoiceLineID_DLInvoiceLineLK Lookup Link - PupilID"

    '''---------------------------------------------------------------------------------------------------
    ''' <summary>   The value of Term5InvoiceLineID_PupilID from the linked Term5InvoiceLineID item.</summary>
    '''---------------------------------------------------------------------------------------------------
    <VSEditor("tblDLInvoiceLine", "PupilID")>
    Public ReadOnly Property Term5InvoiceLineID_PupilID As Guid?
        Get
            ' Design mode skips the lookup and returns a non-null nullable Guid.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Local snapshot of the linked invoice line.
            Dim LocalItem = Me.Term5InvoiceLineID_DLInvoiceLineLK
            If LocalItem Is Nothing Then
                ' Nothing gives a null nullable, so HasValue is False for unlinked rows.
                Return Nothing
            End If
            ' Nullable pupil ID returned from the linked line unchanged.
            Return LocalItem.PupilID
        End Get
    End Property

    '''---------------------------------------------------------------------------------------------------
    ''' <summary>   Term5InvoiceLineID_PupilIDLabel gets the translated (user facing) name of the Term5InvoiceLineID_PupilID field.</summary>
    '''
    ''' <value>  A string containing the user facing name of the Term5InvoiceLineID_PupilID database
    ''' column.</value>
    '''---------------------------------------------------------------------------------------------------
    Public ReadOnly Property Term5InvoiceLineID_PupilID_Label As String
        Get
            Dim OutString As String = ""
            ' Caption key for the pupil ID, passed to the user label hook.
            If UserGetLabelDsc("Term5InvoiceLineID_PupilID", OutString) = False Then
                ' Language key "PupilID" with default "Pupil ID".
                OutString = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If
            Return OutString
        End Get
    End Property

    '''---------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Gets whether the Term5InvoiceLineID_PupilID field.
    ''' </summary>
    '''
    ''' <value>  The visibility value of the Term5InvoiceLineID_PupilID field.</value>
    '''---------------------------------------------------------------------------------------------------
    Public ReadOnly Property Term5InvoiceLineID_PupilID_Visible As Boolean
        Get
            ' Pupil ID visibility: hook first, then view mode.
            Select Case Me.UserCodeCheckVisibility("Term5InvoiceLineID_PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ModifyViewModeEnum.Insert
                            ' During insert the field appears only when a pupil ID is present on
                            ' the linked line.
                            If Me.Term5InvoiceLineID_PupilID.HasValue = False Then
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

#Region "Term5InvoiceLineID_DLInvoiceLineLK Lookup Link - Reference"

    '''---------------------------------------------------------------------------------------------------
    ''' <summary>   The value of Term5InvoiceLineID_Reference from the linked Term5InvoiceLineID item.</summary>
    '''---------------------------------------------------------------------------------------------------
    <VSEditor("tblDLInvoiceLine", "Reference", MaxLength:=100)>
    Public ReadOnly Property Term5InvoiceLineID_Reference As String
        Get
            ' Design mode returns a literal sample reference string.
            If Bootstrapper.IsDesignMode = True Then
                Return "(Reference Value)"
            End If

            ' The lookup is read once and reused for the null check and member access.
            Dim LocalItem = Me.Term5InvoiceLineID_DLInvoiceLineLK
            If LocalItem Is Nothing Then
                ' A null reference is returned when no invoice line is linked.
                Return Nothing
            End If
            ' Reference text from the linked line; VSEditor declares a MaxLength of 100.
            Return LocalItem.Reference
        End Get
    End Property

    '''---------------------------------------------------------------------------------------------------
    ''' <summary>   Term5InvoiceLineID_ReferenceLabel gets the translated (user facing) name of the Term5InvoiceLineID_Reference field.</summary>
    '''
    ''' <value>  A string containing the user facing name of the Term5InvoiceLineID_Reference database
    ''' column.</value>
    '''---------------------------------------------------------------------------------------------------
    Public ReadOnly Property Term5InvoiceLineID_Reference_Label As String
        Get
            Dim OutString As String = ""
            ' Caption key for the reference field used by the label hook.
            If UserGetLabelDsc("Term5InvoiceLineID_Reference", OutString) = False Then
                ' Language key and default text are both "Reference".
                OutString = XperiosLanguage.GetLanguageString("Reference", "Reference")
            End If
            Return OutString
        End Get
    End Property

    '''---------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Gets whether the Term5InvoiceLineID_Reference field.
    ''' </summary>
    '''
    ''' <value>  The visibility value of the Term5InvoiceLineID_Reference field.</value>
    '''---------------------------------------------------------------------------------------------------
    Public ReadOnly Property Term5InvoiceLineID_Reference_Visible As Boolean
        Get
            ' Reference visibility: Hide and Show from the hook are final.
            Select Case Me.UserCodeCheckVisibility("Term5InvoiceLineID_Reference")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ModifyViewModeEnum.Insert
                            ' The Visual Basic string comparison treats Nothing like "", so an
                            ' unlinked row and an empty reference both hide the field during
                            ' insert.
                            If Me.Term5InvoiceLineID_Reference = "" Then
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

#Region "Term5InvoiceLineID_DLInvoiceLineLK Lookup Link - CalculationDsc"

    '''---------------------------------------------------------------------------------------------------
    ''' <summary>   The value of Term5InvoiceLineID_CalculationDsc from the linked Term5InvoiceLineID item.</summary>
    '''---------------------------------------------------------------------------------------------------
    <VSEditor("tblDLInvoiceLine", "CalculationDsc", MaxLength:=10000)>
    Public ReadOnly Property Term5InvoiceLineID_CalculationDsc As String
        Get
            ' Design mode returns a literal sample description string without reading the lookup.
            If Bootstrapper.IsDesignMode = True Then
                Return "(CalculationDsc Value)"
            End If

            ' Snapshot of the linked invoice line for this read.
            Dim LocalItem = Me.Term5InvoiceLineID_DLInvoiceLineLK
            If LocalItem Is Nothing Then
                ' Null string when no invoice line is linked.
                Return Nothing
            End If
            ' Calculation description from the linked line, declared by VSEditor with a MaxLength
            ' of 10000; unlike the other columns here it has no label or visibility companion
            ' alongside it.
            Return LocalItem.CalculationDsc
        End Get
    End Property

#End Region
#End Region

End Class
