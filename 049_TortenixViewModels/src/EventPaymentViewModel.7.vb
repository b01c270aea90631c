' Read-only display members for the event delegate record reached through
' EventDelegate_EventDelegateLK, as part of the partial EventPaymentViewModel. Most fields repeat
' one pattern: a value getter, an optional _Formatted string, a _Label caption and a _Visible
' flag. The value getter reads the lookup record. It returns a fixed value in design mode and zero
' or Nothing when no record is loaded. The other three getters first ask the
' UserGetFormattedValue, UserGetLabelDsc and UserCodeCheckVisibility hooks, keyed by the property
' name, and fall back to built-in text or rules only when the hook declines. No fields are
' declared here, so outside design mode each value read goes back to the lookup.
Imports System.ComponentModel
Imports System.Data.SqlTypes
Imports Tortenix.Core
Imports Tortenix.Core.Models.ODataServicesCore
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Tortenix.Models.ValidationRules


Partial Public Class EventPaymentViewModel
    Inherits ListModifyItemBaseViewModel

#Region " Private Methods "

#End Region

#Region " Public Members "

#Region " Members: Primary Table Only "

#End Region

#Region " Members: LOOKUP Relationship "

#Region " EventDelegate "

#Region " EventDelegate - LK_EVENTDELEGATE "

#Region "EventDelegate_Fee"
    ''' <summary>
    ''' The VSEditor attribute tags this getter with the table name tblEventDelegate and column Fee.
    ''' The property has no setter, so the fee can't be changed through it.
    ''' </summary>
    <VSEditor("tblEventDelegate", "Fee")>
    Public ReadOnly Property EventDelegate_Fee As Decimal
        Get

            ' In design mode the getter returns 1 before touching the lookup, so no record has to
            ' exist. A VisibleIfDirty check in Edit mode then sees a non-zero Fee and shows the
            ' field.
            If Bootstrapper.isDesignMode Then
                Return 1
            End If

            ' The lookup is read once into a local, so the Nothing test and the member read use
            ' the same object instead of evaluating EventDelegate_EventDelegateLK twice.
            Dim mV = EventDelegate_EventDelegateLK
            ' With no lookup record, Fee reads as 0. Callers can't tell this apart from a stored
            ' zero fee, and the VisibleIfDirty rule below treats both the same way.
            If mV Is Nothing Then
                Return 0
            End If

            ' Both sides are Decimal, so the record's Fee is passed through with no rounding or
            ' conversion.
            Return mV.Fee
        End Get
    End Property
    ''' <summary>
    ''' This is the display string for Fee. Text supplied by the UserGetFormattedValue hook wins;
    ''' otherwise the numeric value is rendered as currency.
    ''' </summary>
    Public ReadOnly Property EventDelegate_Fee_Formatted As String
        Get
            Dim dummy As String = ""
            ' The hook is keyed by the property name. A False result means it supplied nothing and
            ' the default format applies. A True result means the text it placed in dummy is used.
            If Not Me.UserGetFormattedValue("EventDelegate_Fee", dummy) Then
                ' The "c" format uses the current culture's currency symbol, grouping and
                ' decimals. For example, a Fee of 1234.5 shows as "£1,234.50" under en-GB. In
                ' design mode the value 1 shows as that culture's one-unit amount.
                Return String.Format("{0:c}", EventDelegate_Fee)
            End If

            ' This line is reached only when the hook reported success, so its text is returned
            ' exactly as given.
            Return dummy
        End Get
    End Property
    ''' <summary>
    ''' This is the caption for Fee. UserGetLabelDsc can supply one; otherwise
    ''' EnsembleViewModel.GetTextString is called with a text key and a readable caption.
    ''' </summary>
    Public ReadOnly Property EventDelegate_Fee_Label As String
        Get
            Dim dummy As String = ""
            If Not Me.UserGetLabelDsc("EventDelegate_Fee", dummy) Then
                ' Key and caption are both "Fee" here. Other fields pass the column name as the
                ' key and a space-separated caption, for example "DiscountCodeAmt" and "Discount
                ' Code Amt".
                Return EnsembleViewModel.GetTextString("Fee", "Fee")
            End If
            Return dummy
        End Get
    End Property
    ''' <summary>
    ''' Decides whether Fee is shown. It combines the UserCodeCheckVisibility hook result, the
    ''' current ViewMode and the current Fee value, so it must be re-read whenever any of those
    ''' change.
    ''' </summary>
    Public ReadOnly Property EventDelegate_Fee_Visible As Boolean
        Get

            ' Hidden and Visible settle the answer without looking at the value. VisibleIfDirty
            ' defers to the value test below.
            Select Case Me.UserCodeCheckVisibility("EventDelegate_Fee")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False      'Return False immediately

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True      'Return True immediately

                ' Under VisibleIfDirty the field is hidden only in Edit mode with a zero Fee. Edit
                ' mode with Fee 0 gives False, Edit mode with Fee 25 gives True, and any other
                ' ViewMode gives True even for 0.
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfDirty
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        If EventDelegate_Fee = 0 Then
                            Return False
                        End If
                    End If
                    Return True

            End Select

            ' Any hook result other than the three handled cases ends here, so an unrecognised
            ' value hides the field.
            Return False
        End Get
    End Property
#End Region

#Region "EventDelegate_DiscountCodeAmt"
    ''' <summary>
    ''' DiscountCodeAmt uses the same getter shape as Fee: 1 in design mode, 0 when the lookup is
    ''' Nothing, and otherwise the record's DiscountCodeAmt.
    ''' </summary>
    <VSEditor("tblEventDelegate", "DiscountCodeAmt")>
    Public ReadOnly Property EventDelegate_DiscountCodeAmt As Decimal
        Get

            If Bootstrapper.isDesignMode Then
                Return 1
            End If

            Dim mV = EventDelegate_EventDelegateLK
            If mV Is Nothing Then
                ' A missing lookup record and a stored zero discount both read as 0 here, which
                ' the VisibleIfDirty test cannot distinguish.
                Return 0
            End If

            Return mV.DiscountCodeAmt
        End Get
    End Property
    Public ReadOnly Property EventDelegate_DiscountCodeAmt_Formatted As String
        Get
            Dim dummy As String = ""
            If Not Me.UserGetFormattedValue("EventDelegate_DiscountCodeAmt", dummy) Then
                ' This falls back to currency formatting when the hook declines. For example, 15
                ' becomes "£15.00" under en-GB.
                Return String.Format("{0:c}", EventDelegate_DiscountCodeAmt)
            End If

            Return dummy
        End Get
    End Property
    Public ReadOnly Property EventDelegate_DiscountCodeAmt_Label As String
        Get
            Dim dummy As String = ""
            If Not Me.UserGetLabelDsc("EventDelegate_DiscountCodeAmt", dummy) Then
                ' The fallback passes the key "DiscountCodeAmt" with the spaced caption "Discount
                ' Code Amt" to GetTextString.
                Return EnsembleViewModel.GetTextString("DiscountCodeAmt", "Discount Code Amt")
            End If
            Return dummy
        End Get
    End Property
    Public ReadOnly Property EventDelegate_DiscountCodeAmt_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("EventDelegate_DiscountCodeAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False      'Return False immediately

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True      'Return True immediately

                ' In Edit mode a zero discount hides the field under VisibleIfDirty. A discount of
                ' 10 shows it, and outside Edit mode it shows regardless.
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfDirty
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        If EventDelegate_DiscountCodeAmt = 0 Then
                            Return False
                        End If
                    End If
                    Return True

            End Select

            Return False
        End Get
    End Property
#End Region

#Region "EventDelegate_Bursary1Amt"
    ''' <summary>
    ''' Bursary1Amt follows the Decimal pattern: 1 in design mode, 0 with no lookup record, and
    ''' otherwise the record's Bursary1Amt.
    ''' </summary>
    <VSEditor("tblEventDelegate", "Bursary1Amt")>
    Public ReadOnly Property EventDelegate_Bursary1Amt As Decimal
        Get

            If Bootstrapper.isDesignMode Then
                Return 1
            End If

            Dim mV = EventDelegate_EventDelegateLK
            If mV Is Nothing Then
                Return 0
            End If

            Return mV.Bursary1Amt
        End Get
    End Property
    Public ReadOnly Property EventDelegate_Bursary1Amt_Formatted As String
        Get
            Dim dummy As String = ""
            If Not Me.UserGetFormattedValue("EventDelegate_Bursary1Amt", dummy) Then
                ' Currency fallback: a bursary of 50 shows as "£50.00" under en-GB unless the hook
                ' supplies its own text.
                Return String.Format("{0:c}", EventDelegate_Bursary1Amt)
            End If

            Return dummy
        End Get
    End Property
    Public ReadOnly Property EventDelegate_Bursary1Amt_Label As String
        Get
            Dim dummy As String = ""
            If Not Me.UserGetLabelDsc("EventDelegate_Bursary1Amt", dummy) Then
                ' The caption passed is "Bursary 1Amt", with the digit attached to "Amt", and it
                ' is used only when UserGetLabelDsc returns False.
                Return EnsembleViewModel.GetTextString("Bursary1Amt", "Bursary 1Amt")
            End If
            Return dummy
        End Get
    End Property
    Public ReadOnly Property EventDelegate_Bursary1Amt_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("EventDelegate_Bursary1Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False      'Return False immediately

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True      'Return True immediately

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfDirty
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Zero means hidden only in Edit mode under VisibleIfDirty, so a bursary
                        ' of 0 still appears in other view modes.
                        If EventDelegate_Bursary1Amt = 0 Then
                            Return False
                        End If
                    End If
                    Return True

            End Select

            Return False
        End Get
    End Property
#End Region

#Region "EventDelegate_Bursary2Amt"
    ''' <summary>
    ''' Bursary2Amt mirrors Bursary1Amt, reading the record's Bursary2Amt member, and is unrelated
    ''' to the EventDelegate_Bursary2 visibility at the end of this class.
    ''' </summary>
    <VSEditor("tblEventDelegate", "Bursary2Amt")>
    Public ReadOnly Property EventDelegate_Bursary2Amt As Decimal
        Get

            If Bootstrapper.isDesignMode Then
                Return 1
            End If

            Dim mV = EventDelegate_EventDelegateLK
            If mV Is Nothing Then
                Return 0
            End If

            ' The value is read directly from the lookup record and is 0 whenever
            ' EventDelegate_EventDelegateLK returned Nothing.
            Return mV.Bursary2Amt
        End Get
    End Property
    Public ReadOnly Property EventDelegate_Bursary2Amt_Formatted As String
        Get
            Dim dummy As String = ""
            If Not Me.UserGetFormattedValue("EventDelegate_Bursary2Amt", dummy) Then
                Return String.Format("{0:c}", EventDelegate_Bursary2Amt)
            End If

            Return dummy
        End Get
    End Property
    Public ReadOnly Property EventDelegate_Bursary2Amt_Label As String
        Get
            Dim dummy As String = ""
            If Not Me.UserGetLabelDsc("EventDelegate_Bursary2Amt", dummy) Then
                Return EnsembleViewModel.GetTextString("Bursary2Amt", "Bursary 2Amt")
            End If
            Return dummy
        End Get
    End Property
    Public ReadOnly Property EventDelegate_Bursary2Amt_Visible As Boolean
        Get

            ' The hook key "EventDelegate_Bursary2Amt" is distinct from "EventDelegate_Bursary2"
            ' used further down, so the two can be hidden independently.
            Select Case Me.UserCodeCheckVisibility("EventDelegate_Bursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False      'Return False immediately

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True      'Return True immediately

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfDirty
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Example: in Edit mode a Bursary2Amt of 0 gives False, and 0.01 gives
                        ' True.
                        If EventDelegate_Bursary2Amt = 0 Then
                            Return False
                        End If
                    End If
                    Return True

            End Select

            Return False
        End Get
    End Property
#End Region

#Region "EventDelegate_GoodsValue"
    ''' <summary>
    ''' GoodsValue is another Decimal field read from the lookup, with the same design-mode and
    ''' no-record fallbacks.
    ''' </summary>
    <VSEditor("tblEventDelegate", "GoodsValue")>
    Public ReadOnly Property EventDelegate_GoodsValue As Decimal
        Get

            If Bootstrapper.isDesignMode Then
                Return 1
            End If

            Dim mV = EventDelegate_EventDelegateLK
            If mV Is Nothing Then
                Return 0
            End If

            Return mV.GoodsValue
        End Get
    End Property
    Public ReadOnly Property EventDelegate_GoodsValue_Formatted As String
        Get
            Dim dummy As String = ""
            If Not Me.UserGetFormattedValue("EventDelegate_GoodsValue", dummy) Then
                ' Currency fallback: a GoodsValue of 99.999 is rounded to the culture's currency
                ' decimals, giving "£100.00" under en-GB.
                Return String.Format("{0:c}", EventDelegate_GoodsValue)
            End If

            Return dummy
        End Get
    End Property
    Public ReadOnly Property EventDelegate_GoodsValue_Label As String
        Get
            Dim dummy As String = ""
            If Not Me.UserGetLabelDsc("EventDelegate_GoodsValue", dummy) Then
                Return EnsembleViewModel.GetTextString("GoodsValue", "Goods Value")
            End If
            Return dummy
        End Get
    End Property
    Public ReadOnly Property EventDelegate_GoodsValue_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("EventDelegate_GoodsValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False      'Return False immediately

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True      'Return True immediately

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfDirty
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' VisibleIfDirty in Edit mode hides a zero goods value and shows any
                        ' non-zero one, including negatives.
                        If EventDelegate_GoodsValue = 0 Then
                            Return False
                        End If
                    End If
                    Return True

            End Select

            Return False
        End Get
    End Property
#End Region

#Region "EventDelegate_VATCode"
    ''' <summary>
    ''' VATCode is a non-nullable Guid, so it has no _Formatted member and no zero test in its
    ''' visibility rule.
    ''' </summary>
    <VSEditor("tblEventDelegate", "VATCode")>
    Public ReadOnly Property EventDelegate_VATCode As Guid
        Get

            If Bootstrapper.isDesignMode Then
                ' In design mode a Guid parsed from a fixed literal is returned without reading
                ' the lookup.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim mV = EventDelegate_EventDelegateLK
            If mV Is Nothing Then
                ' Because the property type is a plain Guid, Nothing here becomes the default Guid
                ' rather than a null. Callers can't test for a missing record with Is Nothing,
                ' unlike the Guid? fields below.
                Return Nothing
            End If

            ' Returns the record's VATCode as is, with no lookup of any related VAT entry.
            Return mV.VATCode
        End Get
    End Property
    ''' <summary>
    ''' VATCode has a label and visibility but no formatted string, so any display text for the Guid
    ''' has to come from elsewhere.
    ''' </summary>
    Public ReadOnly Property EventDelegate_VATCode_Label As String
        Get
            Dim dummy As String = ""
            If Not Me.UserGetLabelDsc("EventDelegate_VATCode", dummy) Then
                Return EnsembleViewModel.GetTextString("VATCode", "VATCode")
            End If
            Return dummy
        End Get
    End Property
    Public ReadOnly Property EventDelegate_VATCode_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("EventDelegate_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False      'Return False immediately

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True      'Return True immediately

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfDirty
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then

                    End If
                    Return True

            End Select

            ' As in the other visibility getters, a hook result outside the handled cases hides
            ' the field.
            Return False
        End Get
    End Property
#End Region

#Region "EventDelegate_VATRate"
    ''' <summary>
    ''' VATRate is a Single rather than a Decimal, and it has no currency-formatted counterpart.
    ''' </summary>
    <VSEditor("tblEventDelegate", "VATRate")>
    Public ReadOnly Property EventDelegate_VATRate As Single
        Get

            If Bootstrapper.isDesignMode Then
                ' The design-mode 1 is converted to Single 1.0, which passes the non-zero test in
                ' the visibility getter.
                Return 1
            End If

            Dim mV = EventDelegate_EventDelegateLK
            If mV Is Nothing Then
                Return 0
            End If

            ' The rate is returned exactly as the lookup record holds it, with no scaling.
            Return mV.VATRate
        End Get
    End Property
    ''' <summary>
    ''' Only a label and visibility exist for VATRate. Any percentage formatting is left to the view
    ''' or the hook.
    ''' </summary>
    Public ReadOnly Property EventDelegate_VATRate_Label As String
        Get
            Dim dummy As String = ""
            If Not Me.UserGetLabelDsc("EventDelegate_VATRate", dummy) Then
                Return EnsembleViewModel.GetTextString("VATRate", "VATRate")
            End If
            Return dummy
        End Get
    End Property
    Public ReadOnly Property EventDelegate_VATRate_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("EventDelegate_VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False      'Return False immediately

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True      'Return True immediately

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfDirty
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' The Single is compared with 0. A rate of 0 hides the field in Edit mode
                        ' under VisibleIfDirty, and 0.2 shows it.
                        If EventDelegate_VATRate = 0 Then
                            Return False
                        End If
                    End If
                    Return True

            End Select

            Return False
        End Get
    End Property
#End Region

#Region "EventDelegate_VATValue"
    ''' <summary>
    ''' VATValue is a Decimal amount, read the same way as Fee, with a currency fallback format.
    ''' </summary>
    <VSEditor("tblEventDelegate", "VATValue")>
    Public ReadOnly Property EventDelegate_VATValue As Decimal
        Get

            If Bootstrapper.isDesignMode Then
                Return 1
            End If

            Dim mV = EventDelegate_EventDelegateLK
            If mV Is Nothing Then
                Return 0
            End If

            Return mV.VATValue
        End Get
    End Property
    Public ReadOnly Property EventDelegate_VATValue_Formatted As String
        Get
            Dim dummy As String = ""
            If Not Me.UserGetFormattedValue("EventDelegate_VATValue", dummy) Then
                ' Example: a VATValue of 20 with no hook text shows as "£20.00" under en-GB.
                Return String.Format("{0:c}", EventDelegate_VATValue)
            End If

            Return dummy
        End Get
    End Property
    Public ReadOnly Property EventDelegate_VATValue_Label As String
        Get
            Dim dummy As String = ""
            If Not Me.UserGetLabelDsc("EventDelegate_VATValue", dummy) Then
                Return EnsembleViewModel.GetTextString("VATValue", "VATValue")
            End If
            Return dummy
        End Get
    End Property
    Public ReadOnly Property EventDelegate_VATValue_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("EventDelegate_VATValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False      'Return False immediately

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True      'Return True immediately

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfDirty
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' A zero VAT amount is hidden in Edit mode under VisibleIfDirty and shown
                        ' otherwise.
                        If EventDelegate_VATValue = 0 Then
                            Return False
                        End If
                    End If
                    Return True

            End Select

            Return False
        End Get
    End Property
#End Region

#Region "EventDelegate_InvoiceTransID"
    ''' <summary>
    ''' InvoiceTransID is a nullable Guid, so a null here can mean either no lookup record or a
    ''' record with no ID set.
    ''' </summary>
    <VSEditor("tblEventDelegate", "InvoiceTransID")>
    Public ReadOnly Property EventDelegate_InvoiceTransID As Guid?
        Get

            If Bootstrapper.isDesignMode Then
                ' The parsed Guid converts to a non-null Guid?, so in design mode HasValue is True
                ' and the Edit-mode visibility test shows the field.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim mV = EventDelegate_EventDelegateLK
            If mV Is Nothing Then
                ' Here Nothing is a null Guid?, which the visibility getter tests with Is Nothing.
                Return Nothing
            End If

            ' The record's nullable ID is passed through, so a record with no invoice transaction
            ' also yields null.
            Return mV.InvoiceTransID
        End Get
    End Property
    ''' <summary>
    ''' There is no _Formatted member for this ID; only the caption and visibility are provided.
    ''' </summary>
    Public ReadOnly Property EventDelegate_InvoiceTransID_Label As String
        Get
            Dim dummy As String = ""
            If Not Me.UserGetLabelDsc("EventDelegate_InvoiceTransID", dummy) Then
                Return EnsembleViewModel.GetTextString("InvoiceTransID", "Invoice Trans ID")
            End If
            Return dummy
        End Get
    End Property
    Public ReadOnly Property EventDelegate_InvoiceTransID_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("EventDelegate_InvoiceTransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False      'Return False immediately

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True      'Return True immediately

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfDirty
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' For a nullable ID, "dirty" means having a value. In Edit mode a null
                        ' InvoiceTransID hides the field, and any Guid shows it.
                        If EventDelegate_InvoiceTransID Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True

            End Select

            Return False
        End Get
    End Property
#End Region

#Region "EventDelegate_InterestSource"
    ''' <summary>
    ''' InterestSource is a nullable Guid read from the lookup, handled exactly like InvoiceTransID.
    ''' </summary>
    <VSEditor("tblEventDelegate", "InterestSource")>
    Public ReadOnly Property EventDelegate_InterestSource As Guid?
        Get

            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim mV = EventDelegate_EventDelegateLK
            If mV Is Nothing Then
                ' A missing lookup record gives a null Guid?, which the visibility rule below
                ' treats as empty.
                Return Nothing
            End If

            Return mV.InterestSource
        End Get
    End Property
    Public ReadOnly Property EventDelegate_InterestSource_Label As String
        Get
            Dim dummy As String = ""
            If Not Me.UserGetLabelDsc("EventDelegate_InterestSource", dummy) Then
                Return EnsembleViewModel.GetTextString("InterestSource", "Interest Source")
            End If
            Return dummy
        End Get
    End Property
    Public ReadOnly Property EventDelegate_InterestSource_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("EventDelegate_InterestSource")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False      'Return False immediately

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True      'Return True immediately

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfDirty
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' In Edit mode under VisibleIfDirty the field shows only when
                        ' InterestSource holds a value.
                        If EventDelegate_InterestSource Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True

            End Select

            Return False
        End Get
    End Property
#End Region

#Region "EventDelegate_DepositAmt"
    ''' <summary>
    ''' DepositAmt starts the Deposit-prefixed Decimal fields, each read from the same lookup record
    ''' with the same fallbacks as Fee.
    ''' </summary>
    <VSEditor("tblEventDelegate", "DepositAmt")>
    Public ReadOnly Property EventDelegate_DepositAmt As Decimal
        Get

            If Bootstrapper.isDesignMode Then
                Return 1
            End If

            Dim mV = EventDelegate_EventDelegateLK
            If mV Is Nothing Then
                Return 0
            End If

            Return mV.DepositAmt
        End Get
    End Property
    Public ReadOnly Property EventDelegate_DepositAmt_Formatted As String
        Get
            Dim dummy As String = ""
            If Not Me.UserGetFormattedValue("EventDelegate_DepositAmt", dummy) Then
                ' Currency fallback: a deposit of 250 shows as "£250.00" under en-GB unless
                ' UserGetFormattedValue supplies text.
                Return String.Format("{0:c}", EventDelegate_DepositAmt)
            End If

            Return dummy
        End Get
    End Property
    Public ReadOnly Property EventDelegate_DepositAmt_Label As String
        Get
            Dim dummy As String = ""
            If Not Me.UserGetLabelDsc("EventDelegate_DepositAmt", dummy) Then
                Return EnsembleViewModel.GetTextString("DepositAmt", "Deposit Amt")
            End If
            Return dummy
        End Get
    End Property
    Public ReadOnly Property EventDelegate_DepositAmt_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("EventDelegate_DepositAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False      'Return False immediately

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True      'Return True immediately

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfDirty
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' A zero deposit is hidden only in Edit mode when the hook answers
                        ' VisibleIfDirty.
                        If EventDelegate_DepositAmt = 0 Then
                            Return False
                        End If
                    End If
                    Return True

            End Select

            Return False
        End Get
    End Property
#End Region

#Region "EventDelegate_DepositDiscountCodeAmt"
    ''' <summary>
    ''' DepositDiscountCodeAmt reads its own member of the lookup record and is independent of
    ''' DiscountCodeAmt above.
    ''' </summary>
    <VSEditor("tblEventDelegate", "DepositDiscountCodeAmt")>
    Public ReadOnly Property EventDelegate_DepositDiscountCodeAmt As Decimal
        Get

            If Bootstrapper.isDesignMode Then
                Return 1
            End If

            Dim mV = EventDelegate_EventDelegateLK
            If mV Is Nothing Then
                Return 0
            End If

            Return mV.DepositDiscountCodeAmt
        End Get
    End Property
    Public ReadOnly Property EventDelegate_DepositDiscountCodeAmt_Formatted As String
        Get
            Dim dummy As String = ""
            If Not Me.UserGetFormattedValue("EventDelegate_DepositDiscountCodeAmt", dummy) Then
                Return String.Format("{0:c}", EventDelegate_DepositDiscountCodeAmt)
            End If

            Return dummy
        End Get
    End Property
    Public ReadOnly Property EventDelegate_DepositDiscountCodeAmt_Label As String
        Get
            Dim dummy As String = ""
            If Not Me.UserGetLabelDsc("EventDelegate_DepositDiscountCodeAmt", dummy) Then
                ' The caption "Deposit Discount Code Amt" is sent with the key
                ' "DepositDiscountCodeAmt" only when no label hook text exists.
                Return EnsembleViewModel.GetTextString("DepositDiscountCodeAmt", "Deposit Discount Code Amt")
            End If
            Return dummy
        End Get
    End Property
    Public ReadOnly Property EventDelegate_DepositDiscountCodeAmt_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("EventDelegate_DepositDiscountCodeAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False      'Return False immediately

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True      'Return True immediately

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfDirty
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Edit mode with a zero deposit discount gives False, and a non-zero one
                        ' gives True.
                        If EventDelegate_DepositDiscountCodeAmt = 0 Then
                            Return False
                        End If
                    End If
                    Return True

            End Select

            Return False
        End Get
    End Property
#End Region

#Region "EventDelegate_DepositBursary1Amt"
    ''' <summary>
    ''' DepositBursary1Amt follows the Decimal pattern, reading the record's DepositBursary1Amt.
    ''' </summary>
    <VSEditor("tblEventDelegate", "DepositBursary1Amt")>
    Public ReadOnly Property EventDelegate_DepositBursary1Amt As Decimal
        Get

            If Bootstrapper.isDesignMode Then
                Return 1
            End If

            Dim mV = EventDelegate_EventDelegateLK
            If mV Is Nothing Then
                Return 0
            End If

            Return mV.DepositBursary1Amt
        End Get
    End Property
    Public ReadOnly Property EventDelegate_DepositBursary1Amt_Formatted As String
        Get
            Dim dummy As String = ""
            If Not Me.UserGetFormattedValue("EventDelegate_DepositBursary1Amt", dummy) Then
                ' Formatted with "c" only when the hook declines. For example, 5.5 becomes "£5.50"
                ' under en-GB.
                Return String.Format("{0:c}", EventDelegate_DepositBursary1Amt)
            End If

            Return dummy
        End Get
    End Property
    Public ReadOnly Property EventDelegate_DepositBursary1Amt_Label As String
        Get
            Dim dummy As String = ""
            If Not Me.UserGetLabelDsc("EventDelegate_DepositBursary1Amt", dummy) Then
                Return EnsembleViewModel.GetTextString("DepositBursary1Amt", "Deposit Bursary 1Amt")
            End If
            Return dummy
        End Get
    End Property
    Public ReadOnly Property EventDelegate_DepositBursary1Amt_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("EventDelegate_DepositBursary1Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False      'Return False immediately

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True      'Return True immediately

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfDirty
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' A zero value hides the field in Edit mode under VisibleIfDirty.
                        If EventDelegate_DepositBursary1Amt = 0 Then
                            Return False
                        End If
                    End If
                    Return True

            End Select

            Return False
        End Get
    End Property
#End Region

#Region "EventDelegate_DepositBursary2Amt"
    ''' <summary>
    ''' DepositBursary2Amt is read from the lookup like its Bursary1 counterpart, with 1 in design
    ''' mode and 0 for no record.
    ''' </summary>
    <VSEditor("tblEventDelegate", "DepositBursary2Amt")>
    Public ReadOnly Property EventDelegate_DepositBursary2Amt As Decimal
        Get

            If Bootstrapper.isDesignMode Then
                Return 1
            End If

            Dim mV = EventDelegate_EventDelegateLK
            If mV Is Nothing Then
                Return 0
            End If

            Return mV.DepositBursary2Amt
        End Get
    End Property
    Public ReadOnly Property EventDelegate_DepositBursary2Amt_Formatted As String
        Get
            Dim dummy As String = ""
            If Not Me.UserGetFormattedValue("EventDelegate_DepositBursary2Amt", dummy) Then
                ' Currency fallback for the deposit-side second bursary, used when
                ' UserGetFormattedValue returns False.
                Return String.Format("{0:c}", EventDelegate_DepositBursary2Amt)
            End If

            Return dummy
        End Get
    End Property
    Public ReadOnly Property EventDelegate_DepositBursary2Amt_Label As String
        Get
            Dim dummy As String = ""
            If Not Me.UserGetLabelDsc("EventDelegate_DepositBursary2Amt", dummy) Then
                Return EnsembleViewModel.GetTextString("DepositBursary2Amt", "Deposit Bursary 2Amt")
            End If
            Return dummy
        End Get
    End Property
    Public ReadOnly Property EventDelegate_DepositBursary2Amt_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("EventDelegate_DepositBursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False      'Return False immediately

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True      'Return True immediately

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfDirty
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Zero in Edit mode hides the field, and any other value or mode shows it.
                        If EventDelegate_DepositBursary2Amt = 0 Then
                            Return False
                        End If
                    End If
                    Return True

            End Select

            Return False
        End Get
    End Property
#End Region

#Region "EventDelegate_DepositGoodsValue"
    ''' <summary>
    ''' DepositGoodsValue returns the record's DepositGoodsValue, falling back to 1 in design mode
    ''' and 0 without a record.
    ''' </summary>
    <VSEditor("tblEventDelegate", "DepositGoodsValue")>
    Public ReadOnly Property EventDelegate_DepositGoodsValue As Decimal
        Get

            If Bootstrapper.isDesignMode Then
                Return 1
            End If

            Dim mV = EventDelegate_EventDelegateLK
            If mV Is Nothing Then
                Return 0
            End If

            Return mV.DepositGoodsValue
        End Get
    End Property
    Public ReadOnly Property EventDelegate_DepositGoodsValue_Formatted As String
        Get
            Dim dummy As String = ""
            If Not Me.UserGetFormattedValue("EventDelegate_DepositGoodsValue", dummy) Then
                ' Example: 1000 shows as "£1,000.00" under en-GB, including the group separator.
                Return String.Format("{0:c}", EventDelegate_DepositGoodsValue)
            End If

            Return dummy
        End Get
    End Property
    Public ReadOnly Property EventDelegate_DepositGoodsValue_Label As String
        Get
            Dim dummy As String = ""
            If Not Me.UserGetLabelDsc("EventDelegate_DepositGoodsValue", dummy) Then
                Return EnsembleViewModel.GetTextString("DepositGoodsValue", "Deposit Goods Value")
            End If
            Return dummy
        End Get
    End Property
    Public ReadOnly Property EventDelegate_DepositGoodsValue_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("EventDelegate_DepositGoodsValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False      'Return False immediately

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True      'Return True immediately

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfDirty
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' In Edit mode, a zero deposit goods value hides the field under
                        ' VisibleIfDirty.
                        If EventDelegate_DepositGoodsValue = 0 Then
                            Return False
                        End If
                    End If
                    Return True

            End Select

            Return False
        End Get
    End Property
#End Region

#Region "EventDelegate_DepositVATValue"
    ''' <summary>
    ''' DepositVATValue is the last Decimal field here and follows the same value, format, label and
    ''' visibility pattern.
    ''' </summary>
    <VSEditor("tblEventDelegate", "DepositVATValue")>
    Public ReadOnly Property EventDelegate_DepositVATValue As Decimal
        Get

            If Bootstrapper.isDesignMode Then
                Return 1
            End If

            Dim mV = EventDelegate_EventDelegateLK
            If mV Is Nothing Then
                Return 0
            End If

            Return mV.DepositVATValue
        End Get
    End Property
    Public ReadOnly Property EventDelegate_DepositVATValue_Formatted As String
        Get
            Dim dummy As String = ""
            If Not Me.UserGetFormattedValue("EventDelegate_DepositVATValue", dummy) Then
                ' Currency fallback: a DepositVATValue of 0 still formats, giving "£0.00" under
                ' en-GB, since formatting doesn't check visibility.
                Return String.Format("{0:c}", EventDelegate_DepositVATValue)
            End If

            Return dummy
        End Get
    End Property
    Public ReadOnly Property EventDelegate_DepositVATValue_Label As String
        Get
            Dim dummy As String = ""
            If Not Me.UserGetLabelDsc("EventDelegate_DepositVATValue", dummy) Then
                Return EnsembleViewModel.GetTextString("DepositVATValue", "Deposit VATValue")
            End If
            Return dummy
        End Get
    End Property
    Public ReadOnly Property EventDelegate_DepositVATValue_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("EventDelegate_DepositVATValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False      'Return False immediately

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True      'Return True immediately

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfDirty
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Edit mode with a DepositVATValue of 0 gives False, and any other amount
                        ' gives True.
                        If EventDelegate_DepositVATValue = 0 Then
                            Return False
                        End If
                    End If
                    Return True

            End Select

            Return False
        End Get
    End Property
#End Region

#Region "EventDelegate_DepositInvoiceTransID"
    ''' <summary>
    ''' DepositInvoiceTransID is a nullable Guid handled like InvoiceTransID, with no formatted
    ''' string.
    ''' </summary>
    <VSEditor("tblEventDelegate", "DepositInvoiceTransID")>
    Public ReadOnly Property EventDelegate_DepositInvoiceTransID As Guid?
        Get

            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim mV = EventDelegate_EventDelegateLK
            If mV Is Nothing Then
                ' A missing lookup record returns a null Guid?, which the visibility rule treats
                ' as empty.
                Return Nothing
            End If

            Return mV.DepositInvoiceTransID
        End Get
    End Property
    Public ReadOnly Property EventDelegate_DepositInvoiceTransID_Label As String
        Get
            Dim dummy As String = ""
            If Not Me.UserGetLabelDsc("EventDelegate_DepositInvoiceTransID", dummy) Then
                Return EnsembleViewModel.GetTextString("DepositInvoiceTransID", "Deposit Invoice Trans ID")
            End If
            Return dummy
        End Get
    End Property
    Public ReadOnly Property EventDelegate_DepositInvoiceTransID_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("EventDelegate_DepositInvoiceTransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False      'Return False immediately

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True      'Return True immediately

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfDirty
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' In Edit mode the field shows only when the deposit invoice ID has a
                        ' value.
                        If EventDelegate_DepositInvoiceTransID Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True

            End Select

            Return False
        End Get
    End Property
#End Region


#End Region

#Region " EventDelegate_Bursary2 "

#Region "EventDelegate_Bursary2_Visible"
    ''' <summary>
    ''' Visibility for EventDelegate_Bursary2 as a whole. Unlike the others in this file, it has no
    ''' value getter or label alongside it here.
    ''' </summary>
    Public ReadOnly Property EventDelegate_Bursary2_Visible As Boolean
        Get

            ' Uses its own hook key, "EventDelegate_Bursary2", so it can be hidden separately from
            ' the Bursary2Amt field.
            Select Case Me.UserCodeCheckVisibility("EventDelegate_Bursary2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False      'Return False immediately

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True      'Return True immediately

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfDirty
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Under VisibleIfDirty in Edit mode, the field hides when the
                        ' EventDelegate_Bursary2 member is Nothing and shows when it is set.
                        If EventDelegate_Bursary2 Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True

            End Select

            ' An unhandled hook result hides the field, matching the other visibility getters.
            Return False
        End Get
    End Property
#End Region

#End Region

#End Region

#End Region

#End Region

End Class
