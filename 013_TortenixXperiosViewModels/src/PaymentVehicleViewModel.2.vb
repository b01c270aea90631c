' Exposes the columns of a payment-vehicle row as bindable properties, each reading from and
' writing to ItemModel. Every column has a value property plus derived _Label, _Visible and
' _ToolTip properties, and decimal columns also get a _Formatted text. Each derived property first
' asks an override hook (UserGetLabelDsc, UserCodeCheckVisibility, UserDefinedToolTip,
' UserGetFormattedValue) and falls back to a built-in default only when that hook gives nothing.
' Setters share one sequence: capture the old value, call ChangePropertyValue, raise
' notifications, flag the item model, the parent collection when attached and this view model as
' modified, then report the change through PropertyModified. Getters return placeholder values in
' design mode and Nothing or zero when no ItemModel is set.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core

Partial Public Class PaymentVehicleViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Generated"
    <VSEditor("tblPaymentVehicle", "EventPaymentType", MaxLength:=1)>
    Public Property EventPaymentType() As String
        Get
            ' Design mode is tested first, so a designer surface shows the literal placeholder
            ' text even when an ItemModel happens to be present.
            If Bootstrapper.IsDesignMode Then
                Return ("(EventPaymentType Value)")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.EventPaymentType
            Else
                ' With no ItemModel the property reads as Nothing. In VB, Nothing compares equal
                ' to "", so EventPaymentType_Visible treats this the same as an empty value.
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Both guards matter. A Nothing value is ignored entirely, so the field cannot be set
            ' to Nothing through this property ("" must be assigned instead). Without an ItemModel
            ' there is nothing to write to, so no flags are set and no notifications are raised.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                ' The old value is read before ChangePropertyValue runs, so PropertyModified below
                ' receives the value from before this assignment.
                Dim ov As String = ItemModel.EventPaymentType
                ' ChangePropertyValue reports through its Boolean result whether to notify.
                ' PropertyChanged for EventPaymentType is raised only when it returns True.
                If ChangePropertyValue(Of String)(ItemModel.EventPaymentType,
                  value, "EventPaymentType") Then
                    RaisePropertyChanged("EventPaymentType")
                End If
                ' These modification steps run whatever ChangePropertyValue returned. Assigning
                ' the value already held still marks the item model, the parent collection and
                ' this view model as modified, and still calls PropertyModified.
                ItemModel.MarkAsModified()
                ' The parent collection is flagged only while this item is attached to it. A
                ' detached item touches only its own flags.
                If Attached Then ParentCollection.Modified = True
                Modified = True
                ' This is called last, after every modified flag is set, with the column name, the
                ' old value ov and True.
                PropertyModified(Of String)("EventPaymentType", ov, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' When UserGetLabelDsc returns True, ub as left by that call is returned. Otherwise the
    ''' language table is queried with the column name as key and "Event Payment Type" as the
    ''' default text.
    ''' </summary>
    Public ReadOnly Property EventPaymentType_Label() As String
        Get
            Dim ub As String = ""
            If UserGetLabelDsc("EventPaymentType", ub) = False Then
                ub = XperiosLanguage.GetLanguageString("EventPaymentType", "Event Payment Type")
            End If
            Return ub
        End Get
    End Property
    ''' <summary>
    ''' Visibility resolves in three tiers. An explicit Hide or Show from UserCodeCheckVisibility
    ''' wins. Notspecified shows the field in every view mode except Read, where it shows only if it
    ''' holds a value. Any other enum value hides it.
    ''' </summary>
    Public ReadOnly Property EventPaymentType_Visible() As Boolean
        Get
            Dim ub As Boolean
            Dim vs As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("EventPaymentType")
            Select Case vs
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide : ub = False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show : ub = True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                    ' A VB String compared with "" is also equal when it is Nothing, so in Read
                    ' mode both a null and an empty EventPaymentType hide the field. For example,
                    ' "C" shows it, while "" or Nothing hides it. In design mode the placeholder
                    ' text is non-empty, so the field shows.
                    If EventPaymentType = "" Then ub = False Else ub = True
                Else
                    ub = True
                End If

            ' The field is hidden by default, so any enum value outside the three handled ones
            ' hides it.
            Case Else : ub = False
            End Select
            Return ub
        End Get
    End Property
    ''' <summary>
    ''' An empty or Nothing result from UserDefinedToolTip falls back to the language string keyed
    ''' EventPaymentType_ToolTip, with the default text "Enter Event Payment Type". A non-empty user
    ''' tooltip is returned unchanged.
    ''' </summary>
    Public ReadOnly Property EventPaymentType_ToolTip() As String
        Get
            Dim tt As String = UserDefinedToolTip("EventPaymentType")
            If tt = "" Then tt = XperiosLanguage.GetLanguageString("EventPaymentType_ToolTip", "Enter Event Payment Type")
            Return tt
        End Get
    End Property

    ''' <summary>
    ''' Expires follows the same read, write and flagging pattern as EventPaymentType. Its own
    ''' column name is the key for every hook and language lookup.
    ''' </summary>
    <VSEditor("tblPaymentVehicle", "Expires", MaxLength:=5)>
    Public Property Expires() As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode yields the non-empty placeholder, so Expires_Visible shows the field
                ' in a designer even in Read mode.
                Return ("(Expires Value)")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Expires
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing value is dropped silently, which leaves Expires unchanged and raises no
            ' notification.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim ov As String = ItemModel.Expires
                If ChangePropertyValue(Of String)(ItemModel.Expires,
                  value, "Expires") Then
                    RaisePropertyChanged("Expires")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                ' PropertyModified receives the Expires value from before this assignment,
                ' captured in ov, even when the new text equals the old.
                PropertyModified(Of String)("Expires", ov, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Expires_Label() As String
        Get
            Dim ub As String = ""
            ' A label supplied by the override hook takes precedence over the language table entry
            ' keyed "Expires".
            If UserGetLabelDsc("Expires", ub) = False Then
                ub = XperiosLanguage.GetLanguageString("Expires", "Expires")
            End If
            Return ub
        End Get
    End Property
    Public ReadOnly Property Expires_Visible() As Boolean
        Get
            Dim ub As Boolean
            Dim vs As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Expires")
            Select Case vs
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide : ub = False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show : ub = True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                    ' In Read mode Expires is hidden when it is Nothing or "" and shown for any
                    ' other text, such as "12/27". Outside Read mode it shows unless the hook
                    ' returns Hide.
                    If Expires = "" Then ub = False Else ub = True
                Else
                    ub = True
                End If

            Case Else : ub = False
            End Select
            Return ub
        End Get
    End Property
    Public ReadOnly Property Expires_ToolTip() As String
        Get
            Dim tt As String = UserDefinedToolTip("Expires")
            ' A blank user tooltip falls back to the language entry keyed Expires_ToolTip.
            If tt = "" Then tt = XperiosLanguage.GetLanguageString("Expires_ToolTip", "Enter Expires")
            Return tt
        End Get
    End Property

    ''' <summary>
    ''' UserGetFormattedValue may supply the display text. When it returns False, Fee is formatted
    ''' with the standard "c" currency specifier, which follows the current culture; for example,
    ''' 1234.5 under en-US becomes "$1,234.50". Because the text is built from the Fee getter,
    ''' design mode shows one currency unit.
    ''' </summary>
    Public ReadOnly Property Fee_Formatted() As String
        Get
            Dim ub As String = ""
            If UserGetFormattedValue("Fee", ub) = False Then
                ub = String.Format("{0:c}", Fee)
            End If
            Return ub
        End Get
    End Property
    <VSEditor("tblPaymentVehicle", "Fee")>
    Public Property Fee() As Decimal
        Get
            ' Decimal getters return 1 in design mode rather than a text placeholder.
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Fee
            Else
                ' A missing ItemModel reads as 0D, which Fee_Visible treats as an empty value in
                ' Read mode.
                Return 0D
            End If
        End Get
        Set(value As Decimal)
            ' Unlike the string setters there is no value check, since a Decimal cannot be
            ' Nothing. Zero is written like any other amount.
            If ItemModel IsNot Nothing Then
                Dim ov As Decimal = ItemModel.Fee
                If ChangePropertyValue(Of Decimal)(ItemModel.Fee,
                  value, "Fee") Then
                    RaisePropertyChanged("Fee")
                    ' Fee_Formatted is derived from Fee, so it is notified together with Fee.
                    ' Without this, a binding to the formatted text would keep showing the old
                    ' amount.
                    RaisePropertyChanged("Fee_Formatted")
                End If
                ' As with the string columns, the modification flags are set even when
                ' ChangePropertyValue returns False.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Decimal)("Fee", ov, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Fee_Label() As String
        Get
            Dim ub As String = ""
            If UserGetLabelDsc("Fee", ub) = False Then
                ub = XperiosLanguage.GetLanguageString("Fee", "Fee")
            End If
            Return ub
        End Get
    End Property
    Public ReadOnly Property Fee_Visible() As Boolean
        Get
            Dim ub As Boolean
            Dim vs As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Fee")
            Select Case vs
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide : ub = False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show : ub = True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                    ' In Read mode a decimal field hides only when it is exactly 0D. A Fee of 0
                    ' hides, while 0.01 or -5 shows.
                    If Fee = 0D Then ub = False Else ub = True
                Else
                    ub = True
                End If

            Case Else : ub = False
            End Select
            Return ub
        End Get
    End Property
    Public ReadOnly Property Fee_ToolTip() As String
        Get
            Dim tt As String = UserDefinedToolTip("Fee")
            ' The fallback tooltip comes from the language entry keyed Fee_ToolTip, with "Enter
            ' Fee" as the default text.
            If tt = "" Then tt = XperiosLanguage.GetLanguageString("Fee_ToolTip", "Enter Fee")
            Return tt
        End Get
    End Property

    ''' <summary>
    ''' This uses the same two-step formatting as Fee_Formatted: the override hook first, then the
    ''' culture's currency format of GoodsValue. Design mode and a missing ItemModel flow through as
    ''' 1 and 0 respectively.
    ''' </summary>
    Public ReadOnly Property GoodsValue_Formatted() As String
        Get
            Dim ub As String = ""
            If UserGetFormattedValue("GoodsValue", ub) = False Then
                ub = String.Format("{0:c}", GoodsValue)
            End If
            Return ub
        End Get
    End Property
    <VSEditor("tblPaymentVehicle", "GoodsValue")>
    Public Property GoodsValue() As Decimal
        Get
            ' The design-time value of 1 makes GoodsValue_Visible and GoodsValue_Formatted behave
            ' as for a non-zero amount.
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.GoodsValue
            Else
                Return 0D
            End If
        End Get
        Set(value As Decimal)
            ' Only a missing ItemModel stops the write; negative or zero amounts pass straight to
            ' ChangePropertyValue.
            If ItemModel IsNot Nothing Then
                Dim ov As Decimal = ItemModel.GoodsValue
                If ChangePropertyValue(Of Decimal)(ItemModel.GoodsValue,
                  value, "GoodsValue") Then
                    RaisePropertyChanged("GoodsValue")
                    ' The formatted text is renamed alongside the raw value so currency displays
                    ' refresh when the amount changes.
                    RaisePropertyChanged("GoodsValue_Formatted")
                End If
                ItemModel.MarkAsModified()
                ' The parent collection's Modified flag is raised before this item's own flag, and
                ' both are raised before PropertyModified runs.
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Decimal)("GoodsValue", ov, True)
            End If
        End Set
    End Property
    Public ReadOnly Property GoodsValue_Label() As String
        Get
            Dim ub As String = ""
            If UserGetLabelDsc("GoodsValue", ub) = False Then
                ub = XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
            End If
            Return ub
        End Get
    End Property
    Public ReadOnly Property GoodsValue_Visible() As Boolean
        Get
            Dim ub As Boolean
            Dim vs As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("GoodsValue")
            Select Case vs
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide : ub = False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show : ub = True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                    ' A GoodsValue of 0 in Read mode hides the field. For example, 0.00 hides it,
                    ' while 250 shows it.
                    If GoodsValue = 0D Then ub = False Else ub = True
                Else
                    ub = True
                End If

            Case Else : ub = False
            End Select
            Return ub
        End Get
    End Property
    Public ReadOnly Property GoodsValue_ToolTip() As String
        Get
            Dim tt As String = UserDefinedToolTip("GoodsValue")
            ' The fallback tooltip is the language entry keyed GoodsValue_ToolTip.
            If tt = "" Then tt = XperiosLanguage.GetLanguageString("GoodsValue_ToolTip", "Enter Goods Value")
            Return tt
        End Get
    End Property

    ''' <summary>
    ''' Last4Digits is a string column whose attribute carries MaxLength 4. It uses the same guarded
    ''' string setter as the other text columns.
    ''' </summary>
    <VSEditor("tblPaymentVehicle", "Last4Digits", MaxLength:=4)>
    Public Property Last4Digits() As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode yields a placeholder longer than four characters, which is
                ' display-only text and is never written to ItemModel.
                Return ("(Last4Digits Value)")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Last4Digits
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Assigning Nothing leaves the stored digits as they are. Clearing the field requires
            ' assigning "".
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim ov As String = ItemModel.Last4Digits
                If ChangePropertyValue(Of String)(ItemModel.Last4Digits,
                  value, "Last4Digits") Then
                    RaisePropertyChanged("Last4Digits")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                ' The old text captured in ov is passed on so PropertyModified can see what the
                ' digits were before this assignment.
                PropertyModified(Of String)("Last4Digits", ov, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Last4Digits_Label() As String
        Get
            Dim ub As String = ""
            If UserGetLabelDsc("Last4Digits", ub) = False Then
                ub = XperiosLanguage.GetLanguageString("Last4Digits", "Last 4 Digits")
            End If
            Return ub
        End Get
    End Property
    Public ReadOnly Property Last4Digits_Visible() As Boolean
        Get
            Dim ub As Boolean
            Dim vs As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Last4Digits")
            Select Case vs
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide : ub = False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show : ub = True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                    ' In Read mode the field hides when Nothing or "". A value such as "0000" is
                    ' non-empty, so it shows.
                    If Last4Digits = "" Then ub = False Else ub = True
                Else
                    ub = True
                End If

            Case Else : ub = False
            End Select
            Return ub
        End Get
    End Property
    Public ReadOnly Property Last4Digits_ToolTip() As String
        Get
            Dim tt As String = UserDefinedToolTip("Last4Digits")
            ' A blank user tooltip falls back to the entry keyed Last4Digits_ToolTip.
            If tt = "" Then tt = XperiosLanguage.GetLanguageString("Last4Digits_ToolTip", "Enter Last 4 Digits")
            Return tt
        End Get
    End Property

    ''' <summary>
    ''' The hook can override the display text. Otherwise the amount is formatted as currency in the
    ''' current culture; for example, 75 under en-US becomes "$75.00".
    ''' </summary>
    Public ReadOnly Property LinkedBursary1Amt_Formatted() As String
        Get
            Dim ub As String = ""
            If UserGetFormattedValue("LinkedBursary1Amt", ub) = False Then
                ub = String.Format("{0:c}", LinkedBursary1Amt)
            End If
            Return ub
        End Get
    End Property
    <VSEditor("tblPaymentVehicle", "LinkedBursary1Amt")>
    Public Property LinkedBursary1Amt() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                ' In design mode this amount reads 1, so its formatted text and visibility behave
                ' as for a non-zero value.
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.LinkedBursary1Amt
            Else
                Return 0D
            End If
        End Get
        Set(value As Decimal)
            ' The decimal setter writes any value, zero included, as long as an ItemModel exists.
            If ItemModel IsNot Nothing Then
                Dim ov As Decimal = ItemModel.LinkedBursary1Amt
                If ChangePropertyValue(Of Decimal)(ItemModel.LinkedBursary1Amt,
                  value, "LinkedBursary1Amt") Then
                    RaisePropertyChanged("LinkedBursary1Amt")
                    ' The formatted twin is notified only when ChangePropertyValue returns True,
                    ' the same condition that governs the raw property's notification.
                    RaisePropertyChanged("LinkedBursary1Amt_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                ' PropertyModified receives the amount from before this assignment, taken before
                ' ChangePropertyValue ran.
                PropertyModified(Of Decimal)("LinkedBursary1Amt", ov, True)
            End If
        End Set
    End Property
    Public ReadOnly Property LinkedBursary1Amt_Label() As String
        Get
            Dim ub As String = ""
            If UserGetLabelDsc("LinkedBursary1Amt", ub) = False Then
                ub = XperiosLanguage.GetLanguageString("LinkedBursary1Amt", "Linked Bursary 1 Amt")
            End If
            Return ub
        End Get
    End Property
    Public ReadOnly Property LinkedBursary1Amt_Visible() As Boolean
        Get
            Dim ub As Boolean
            Dim vs As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("LinkedBursary1Amt")
            Select Case vs
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide : ub = False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show : ub = True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                    ' In Read mode an amount of exactly 0D hides the field. A missing ItemModel
                    ' also reads 0D and so hides it.
                    If LinkedBursary1Amt = 0D Then ub = False Else ub = True
                Else
                    ub = True
                End If

            Case Else : ub = False
            End Select
            Return ub
        End Get
    End Property
    Public ReadOnly Property LinkedBursary1Amt_ToolTip() As String
        Get
            Dim tt As String = UserDefinedToolTip("LinkedBursary1Amt")
            ' The fallback tooltip is the language entry keyed LinkedBursary2Amt's sibling
            ' LinkedBursary1Amt_ToolTip.
            If tt = "" Then tt = XperiosLanguage.GetLanguageString("LinkedBursary1Amt_ToolTip", "Enter Linked Bursary 1 Amt")
            Return tt
        End Get
    End Property

    ''' <summary>
    ''' The currency text for the second bursary amount comes from the override hook when it
    ''' supplies one, and otherwise from the "c" format.
    ''' </summary>
    Public ReadOnly Property LinkedBursary2Amt_Formatted() As String
        Get
            Dim ub As String = ""
            If UserGetFormattedValue("LinkedBursary2Amt", ub) = False Then
                ub = String.Format("{0:c}", LinkedBursary2Amt)
            End If
            Return ub
        End Get
    End Property
    <VSEditor("tblPaymentVehicle", "LinkedBursary2Amt")>
    Public Property LinkedBursary2Amt() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.LinkedBursary2Amt
            Else
                Return 0D
            End If
        End Get
        Set(value As Decimal)
            ' Without an ItemModel the assignment is ignored, and no notifications or modified
            ' flags result.
            If ItemModel IsNot Nothing Then
                Dim ov As Decimal = ItemModel.LinkedBursary2Amt
                If ChangePropertyValue(Of Decimal)(ItemModel.LinkedBursary2Amt,
                  value, "LinkedBursary2Amt") Then
                    RaisePropertyChanged("LinkedBursary2Amt")
                    ' Bindings to LinkedBursary2Amt_Formatted depend on this second notification
                    ' to refresh after the amount changes.
                    RaisePropertyChanged("LinkedBursary2Amt_Formatted")
                End If
                ItemModel.MarkAsModified()
                ' The parent collection is marked modified only while this item is attached.
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Decimal)("LinkedBursary2Amt", ov, True)
            End If
        End Set
    End Property
    Public ReadOnly Property LinkedBursary2Amt_Label() As String
        Get
            Dim ub As String = ""
            If UserGetLabelDsc("LinkedBursary2Amt", ub) = False Then
                ub = XperiosLanguage.GetLanguageString("LinkedBursary2Amt", "Linked Bursary 2 Amt")
            End If
            Return ub
        End Get
    End Property
    Public ReadOnly Property LinkedBursary2Amt_Visible() As Boolean
        Get
            Dim ub As Boolean
            Dim vs As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("LinkedBursary2Amt")
            Select Case vs
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide : ub = False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show : ub = True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                    ' A second bursary amount of 0 in Read mode hides the field. Any non-zero
                    ' amount, including negatives, shows it.
                    If LinkedBursary2Amt = 0D Then ub = False Else ub = True
                Else
                    ub = True
                End If

            Case Else : ub = False
            End Select
            Return ub
        End Get
    End Property
    Public ReadOnly Property LinkedBursary2Amt_ToolTip() As String
        Get
            Dim tt As String = UserDefinedToolTip("LinkedBursary2Amt")
            If tt = "" Then tt = XperiosLanguage.GetLanguageString("LinkedBursary2Amt_ToolTip", "Enter Linked Bursary 2 Amt")
            Return tt
        End Get
    End Property

    ''' <summary>
    ''' The delivery amount's display text is built the same way: the hook first, then currency
    ''' formatting of the LinkedDeliveryAmount getter.
    ''' </summary>
    Public ReadOnly Property LinkedDeliveryAmount_Formatted() As String
        Get
            Dim ub As String = ""
            If UserGetFormattedValue("LinkedDeliveryAmount", ub) = False Then
                ub = String.Format("{0:c}", LinkedDeliveryAmount)
            End If
            Return ub
        End Get
    End Property
    <VSEditor("tblPaymentVehicle", "LinkedDeliveryAmount")>
    Public Property LinkedDeliveryAmount() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.LinkedDeliveryAmount
            Else
                Return 0D
            End If
        End Get
        Set(value As Decimal)
            ' The only guard is an ItemModel being present, because a decimal value cannot be
            ' Nothing.
            If ItemModel IsNot Nothing Then
                Dim ov As Decimal = ItemModel.LinkedDeliveryAmount
                If ChangePropertyValue(Of Decimal)(ItemModel.LinkedDeliveryAmount,
                  value, "LinkedDeliveryAmount") Then
                    RaisePropertyChanged("LinkedDeliveryAmount")
                    ' The formatted delivery amount is re-announced because it is computed from
                    ' LinkedDeliveryAmount on every read.
                    RaisePropertyChanged("LinkedDeliveryAmount_Formatted")
                End If
                ItemModel.MarkAsModified()
                ' The item model, the parent collection when attached, and this view model all end
                ' up flagged whether or not the value actually changed.
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Decimal)("LinkedDeliveryAmount", ov, True)
            End If
        End Set
    End Property
    Public ReadOnly Property LinkedDeliveryAmount_Label() As String
        Get
            Dim ub As String = ""
            If UserGetLabelDsc("LinkedDeliveryAmount", ub) = False Then
                ub = XperiosLanguage.GetLanguageString("LinkedDeliveryAmount", "Linked Delivery Amount")
            End If
            Return ub
        End Get
    End Property
    Public ReadOnly Property LinkedDeliveryAmount_Visible() As Boolean
        Get
            Dim ub As Boolean
            Dim vs As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("LinkedDeliveryAmount")
            Select Case vs
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide : ub = False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show : ub = True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                    ' In Read mode a delivery amount of 0 hides the field, while 4.99 shows it.
                    If LinkedDeliveryAmount = 0D Then ub = False Else ub = True
                Else
                    ub = True
                End If

            Case Else : ub = False
            End Select
            Return ub
        End Get
    End Property
    Public ReadOnly Property LinkedDeliveryAmount_ToolTip() As String
        Get
            Dim tt As String = UserDefinedToolTip("LinkedDeliveryAmount")
            If tt = "" Then tt = XperiosLanguage.GetLanguageString("LinkedDeliveryAmount_ToolTip", "Enter Linked Delivery Amount")
            Return tt
        End Get
    End Property

    ''' <summary>
    ''' The deposit amount's display text falls back to the "c" currency format when the hook
    ''' returns False.
    ''' </summary>
    Public ReadOnly Property LinkedDepositAmt_Formatted() As String
        Get
            Dim ub As String = ""
            If UserGetFormattedValue("LinkedDepositAmt", ub) = False Then
                ub = String.Format("{0:c}", LinkedDepositAmt)
            End If
            Return ub
        End Get
    End Property
    <VSEditor("tblPaymentVehicle", "LinkedDepositAmt")>
    Public Property LinkedDepositAmt() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.LinkedDepositAmt
            Else
                Return 0D
            End If
        End Get
        Set(value As Decimal)
            ' The deposit setter has the same shape as the other decimal setters, with no range or
            ' sign check on the new amount.
            If ItemModel IsNot Nothing Then
                Dim ov As Decimal = ItemModel.LinkedDepositAmt
                If ChangePropertyValue(Of Decimal)(ItemModel.LinkedDepositAmt,
                  value, "LinkedDepositAmt") Then
                    RaisePropertyChanged("LinkedDepositAmt")
                    ' LinkedDepositAmt_Formatted is notified together with the raw amount so both
                    ' bindings stay in step.
                    RaisePropertyChanged("LinkedDepositAmt_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Decimal)("LinkedDepositAmt", ov, True)
            End If
        End Set
    End Property
    Public ReadOnly Property LinkedDepositAmt_Label() As String
        Get
            Dim ub As String = ""
            If UserGetLabelDsc("LinkedDepositAmt", ub) = False Then
                ub = XperiosLanguage.GetLanguageString("LinkedDepositAmt", "Linked Deposit Amt")
            End If
            Return ub
        End Get
    End Property
    Public ReadOnly Property LinkedDepositAmt_Visible() As Boolean
        Get
            Dim ub As Boolean
            Dim vs As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("LinkedDepositAmt")
            Select Case vs
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide : ub = False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show : ub = True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                    ' A zero deposit in Read mode hides the field. Outside Read mode it shows
                    ' unless the hook returns Hide.
                    If LinkedDepositAmt = 0D Then ub = False Else ub = True
                Else
                    ub = True
                End If

            Case Else : ub = False
            End Select
            Return ub
        End Get
    End Property
    Public ReadOnly Property LinkedDepositAmt_ToolTip() As String
        Get
            Dim tt As String = UserDefinedToolTip("LinkedDepositAmt")
            If tt = "" Then tt = XperiosLanguage.GetLanguageString("LinkedDepositAmt_ToolTip", "Enter Linked Deposit Amt")
            Return tt
        End Get
    End Property

    ''' <summary>
    ''' Formatting for the discount-code amount uses the override hook first and the culture's
    ''' currency format second.
    ''' </summary>
    Public ReadOnly Property LinkedDiscountCodeAmt_Formatted() As String
        Get
            Dim ub As String = ""
            If UserGetFormattedValue("LinkedDiscountCodeAmt", ub) = False Then
                ub = String.Format("{0:c}", LinkedDiscountCodeAmt)
            End If
            Return ub
        End Get
    End Property
    <VSEditor("tblPaymentVehicle", "LinkedDiscountCodeAmt")>
    Public Property LinkedDiscountCodeAmt() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.LinkedDiscountCodeAmt
            Else
                Return 0D
            End If
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim ov As Decimal = ItemModel.LinkedDiscountCodeAmt
                ' The old discount amount is already held in ov, so PropertyModified can report it
                ' after the model has been updated.
                If ChangePropertyValue(Of Decimal)(ItemModel.LinkedDiscountCodeAmt,
                  value, "LinkedDiscountCodeAmt") Then
                    RaisePropertyChanged("LinkedDiscountCodeAmt")
                    ' Both the raw and the formatted discount properties are notified only on a
                    ' True result from ChangePropertyValue.
                    RaisePropertyChanged("LinkedDiscountCodeAmt_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Decimal)("LinkedDiscountCodeAmt", ov, True)
            End If
        End Set
    End Property
    Public ReadOnly Property LinkedDiscountCodeAmt_Label() As String
        Get
            Dim ub As String = ""
            If UserGetLabelDsc("LinkedDiscountCodeAmt", ub) = False Then
                ub = XperiosLanguage.GetLanguageString("LinkedDiscountCodeAmt", "Linked Discount Code Amt")
            End If
            Return ub
        End Get
    End Property
    Public ReadOnly Property LinkedDiscountCodeAmt_Visible() As Boolean
        Get
            Dim ub As Boolean
            Dim vs As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("LinkedDiscountCodeAmt")
            Select Case vs
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide : ub = False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show : ub = True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                    ' A discount amount of 0 in Read mode hides the field; any other value shows
                    ' it.
                    If LinkedDiscountCodeAmt = 0D Then ub = False Else ub = True
                Else
                    ub = True
                End If

            Case Else : ub = False
            End Select
            Return ub
        End Get
    End Property
    Public ReadOnly Property LinkedDiscountCodeAmt_ToolTip() As String
        Get
            Dim tt As String = UserDefinedToolTip("LinkedDiscountCodeAmt")
            If tt = "" Then tt = XperiosLanguage.GetLanguageString("LinkedDiscountCodeAmt_ToolTip", "Enter Linked Discount Code Amt")
            Return tt
        End Get
    End Property

    ''' <summary>
    ''' The linked fee's display text is produced by the same hook-then-currency sequence, using the
    ''' LinkedFee getter.
    ''' </summary>
    Public ReadOnly Property LinkedFee_Formatted() As String
        Get
            Dim ub As String = ""
            If UserGetFormattedValue("LinkedFee", ub) = False Then
                ub = String.Format("{0:c}", LinkedFee)
            End If
            Return ub
        End Get
    End Property
    <VSEditor("tblPaymentVehicle", "LinkedFee")>
    Public Property LinkedFee() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.LinkedFee
            Else
                Return 0D
            End If
        End Get
        Set(value As Decimal)
            ' A missing ItemModel makes the assignment a no-op, with no flags set and no events
            ' raised.
            If ItemModel IsNot Nothing Then
                Dim ov As Decimal = ItemModel.LinkedFee
                If ChangePropertyValue(Of Decimal)(ItemModel.LinkedFee,
                  value, "LinkedFee") Then
                    RaisePropertyChanged("LinkedFee")
                    ' The formatted linked fee is refreshed alongside LinkedFee because it is
                    ' derived from it.
                    RaisePropertyChanged("LinkedFee_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Decimal)("LinkedFee", ov, True)
            End If
        End Set
    End Property
    Public ReadOnly Property LinkedFee_Label() As String
        Get
            Dim ub As String = ""
            If UserGetLabelDsc("LinkedFee", ub) = False Then
                ub = XperiosLanguage.GetLanguageString("LinkedFee", "Linked Fee")
            End If
            Return ub
        End Get
    End Property
    Public ReadOnly Property LinkedFee_Visible() As Boolean
        Get
            Dim ub As Boolean
            Dim vs As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("LinkedFee")
            Select Case vs
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide : ub = False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show : ub = True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                    ' In Read mode a linked fee of 0 hides the field, while 12.50 shows it.
                    If LinkedFee = 0D Then ub = False Else ub = True
                Else
                    ub = True
                End If

            Case Else : ub = False
            End Select
            Return ub
        End Get
    End Property
    Public ReadOnly Property LinkedFee_ToolTip() As String
        Get
            Dim tt As String = UserDefinedToolTip("LinkedFee")
            ' A blank user tooltip falls back to the language entry keyed LinkedFee_ToolTip, with
            ' "Enter Linked Fee" as the default text.
            If tt = "" Then tt = XperiosLanguage.GetLanguageString("LinkedFee_ToolTip", "Enter Linked Fee")
            Return tt
        End Get
    End Property

    ''' <summary>
    ''' The hook supplies the text when it returns True. Otherwise LinkedGoodsValue is formatted
    ''' with the current culture's currency pattern, just as for the other amounts.
    ''' </summary>
    Public ReadOnly Property LinkedGoodsValue_Formatted() As String
        Get
            Dim ub As String = ""
            If UserGetFormattedValue("LinkedGoodsValue", ub) = False Then
                ub = String.Format("{0:c}", LinkedGoodsValue)
            End If
            Return ub
        End Get
    End Property
#End Region

End Class
