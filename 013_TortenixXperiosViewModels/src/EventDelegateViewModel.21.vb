' Exposes the event-delegate quantities, deposit amounts, discount and deposit invoice transaction
' ID through a pupil activity view model, reading and writing them on a backing item model. Every
' value getter checks its sources in a fixed order: a fixed design-mode sample, then ItemModel,
' then LKEventDelegateViewModel (looked up by a field-name string), then a default. Setters act
' only when ItemModel exists. They record the old value, write through ChangePropertyValue, and
' raise change notifications only when it reports a change. They then always flag the model, the
' parent collection and the view model as modified. Label and tooltip properties resolve display
' text from a user override first and a language string with an English default second.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class EventDelegateViewModel
    Inherits PupilActivityViewModel


#Region "Property Overrides"


    ''' <summary>
    ''' Uses the user-defined tooltip for "Debtor" if one exists, otherwise the language string
    ''' keyed "Debtor_ToolTip", falling back to the English default.
    ''' </summary>
    Public Overrides ReadOnly Property Debtor_ToolTip As String
        Get
            Dim erro = UserDefinedToolTip("Debtor")

            ' In Visual Basic, string equality treats Nothing as equal to "", so a Nothing from
            ' UserDefinedToolTip also falls through to the language lookup.
            If erro = "" Then erro = XperiosLanguage.GetLanguageString("Debtor_ToolTip", "Enter Debtor")

            Return erro
        End Get
    End Property


    ''' <summary>
    ''' Sets the pattern that every value property below repeats: a getter with prioritised sources
    ''' and a setter that writes only to ItemModel and then propagates the modified state upward.
    ''' </summary>
    Public Overrides Property DelegateQty As Integer
        Get
            ' Returning 1 before touching any model lets a designer show a sample value even when
            ' ItemModel and LKEventDelegateViewModel are both Nothing.
            If Bootstrapper.IsDesignMode Then Return 1

            ' ItemModel wins over the lookup view model, which is consulted only when no item
            ' model is present. For example, if ItemModel holds 4 and the lookup holds 7, the
            ' getter returns 4.
            If Not (ItemModel Is Nothing) Then
                Return ItemModel.DelegateQty
            ElseIf Not LKEventDelegateViewModel Is Nothing Then
                ' The lookup is keyed by the string "DelegateQty", so renaming the field requires
                ' changing this string to match.
                Return LKEventDelegateViewModel.GetValue(Of Integer)("DelegateQty")
            Else
                ' When there is neither an item model nor a lookup, the quantity reads as 0.
                Return 0
            End If
        End Get
        Set(ByVal value As Integer)
            ' Without an ItemModel the assignment is silently dropped and no modified flag is set,
            ' so a row backed only by the lookup view model cannot be changed through this
            ' property.
            If Not (ItemModel Is Nothing) Then
                ' The old value is captured before ChangePropertyValue runs so that
                ' PropertyModified receives the value as it was before the write.
                Dim oldValue = ItemModel.DelegateQty
                ' Change notification is raised only when ChangePropertyValue returns True.
                If ChangePropertyValue(Of Integer)(ItemModel.DelegateQty, value, "DelegateQty") Then
                    RaisePropertyChanged("DelegateQty")
                End If
                ' These dirty-marking steps sit outside the If, so they run even when
                ' ChangePropertyValue returns False. Writing 5 over 5 still marks the item, the
                ' collection and the view model as modified, and calls PropertyModified with old
                ' value 5.
                ItemModel.MarkAsModified()
                ' This runs only while Attached, and it requires ParentCollection to be a
                ' ListBaseViewModelCollection(Of IPupilActivityViewModel); any other type makes
                ' DirectCast throw InvalidCastException.
                If Me.Attached Then DirectCast(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                Me.Modified = True
                ' Reports the field name together with the pre-write value; the name string must
                ' match the property for listeners keyed by name.
                PropertyModified("DelegateQty", oldValue, True)
            End If
        End Set
    End Property


    ''' <summary>
    ''' erro starts as "". If UserGetLabelDsc returns False, the label becomes the language string
    ''' keyed by the bare field name "DelegateQty". If it returns True, erro is returned as the call
    ''' left it.
    ''' </summary>
    Public Overrides ReadOnly Property DelegateQty_Label As String
        Get
            Dim erro As String = ""

            If Not UserGetLabelDsc("DelegateQty", erro) Then erro = XperiosLanguage.GetLanguageString("DelegateQty", "Delegate Qty")

            Return erro
        End Get
    End Property


    ''' <summary>
    ''' Tooltip keys add a "_ToolTip" suffix, whereas label keys use the bare field name, so the two
    ''' never share a language entry.
    ''' </summary>
    Public Overrides ReadOnly Property DelegateQty_ToolTip As String
        Get
            Dim erro = UserDefinedToolTip("DelegateQty")

            If erro = "" Then erro = XperiosLanguage.GetLanguageString("DelegateQty_ToolTip", "Enter Delegate Qty")

            Return erro
        End Get
    End Property


    ''' <summary>
    ''' Uses the same source order as DelegateQty: design-mode 1, then ItemModel, then the lookup
    ''' keyed "DelegateType1Qty", then 0.
    ''' </summary>
    Public Overrides Property DelegateType1Qty As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1

            If Not (ItemModel Is Nothing) Then
                Return ItemModel.DelegateType1Qty
            ElseIf Not LKEventDelegateViewModel Is Nothing Then
                Return LKEventDelegateViewModel.GetValue(Of Integer)("DelegateType1Qty")
            Else
                Return 0
            End If
        End Get
        Set(ByVal value As Integer)
            ' Like the other setters, it does nothing without an ItemModel and flags modification
            ' even when the value is unchanged.
            If Not (ItemModel Is Nothing) Then
                Dim oldValue = ItemModel.DelegateType1Qty
                If ChangePropertyValue(Of Integer)(ItemModel.DelegateType1Qty, value, "DelegateType1Qty") Then
                    RaisePropertyChanged("DelegateType1Qty")
                End If
                ItemModel.MarkAsModified()
                ' Carries the same ParentCollection type requirement as every setter in this
                ' class.
                If Me.Attached Then DirectCast(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                Me.Modified = True
                PropertyModified("DelegateType1Qty", oldValue, True)
            End If
        End Set
    End Property


    ''' <summary>
    ''' Falls back to the language key "DelegateType1Qty" only when UserGetLabelDsc reports no user
    ''' label.
    ''' </summary>
    Public Overrides ReadOnly Property DelegateType1Qty_Label As String
        Get
            Dim erro As String = ""

            If Not UserGetLabelDsc("DelegateType1Qty", erro) Then erro = XperiosLanguage.GetLanguageString("DelegateType1Qty", "Delegate Type 1 Qty")

            Return erro
        End Get
    End Property


    ''' <summary>
    ''' A user tooltip overrides the "DelegateType1Qty_ToolTip" language entry; an empty or Nothing
    ''' user tooltip does not.
    ''' </summary>
    Public Overrides ReadOnly Property DelegateType1Qty_ToolTip As String
        Get
            Dim erro = UserDefinedToolTip("DelegateType1Qty")

            If erro = "" Then erro = XperiosLanguage.GetLanguageString("DelegateType1Qty_ToolTip", "Enter Delegate Type 1 Qty")

            Return erro
        End Get
    End Property


    ''' <summary>
    ''' Mirrors DelegateType1Qty, with the lookup keyed "DelegateType2Qty".
    ''' </summary>
    Public Overrides Property DelegateType2Qty As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1

            If Not (ItemModel Is Nothing) Then
                Return ItemModel.DelegateType2Qty
            ElseIf Not LKEventDelegateViewModel Is Nothing Then
                Return LKEventDelegateViewModel.GetValue(Of Integer)("DelegateType2Qty")
            Else
                Return 0
            End If
        End Get
        Set(ByVal value As Integer)
            ' oldValue is read before the write so that PropertyModified can report the
            ' transition, for example from 2 to 3.
            If Not (ItemModel Is Nothing) Then
                Dim oldValue = ItemModel.DelegateType2Qty
                If ChangePropertyValue(Of Integer)(ItemModel.DelegateType2Qty, value, "DelegateType2Qty") Then
                    RaisePropertyChanged("DelegateType2Qty")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then DirectCast(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                Me.Modified = True
                PropertyModified("DelegateType2Qty", oldValue, True)
            End If
        End Set
    End Property


    ''' <summary>
    ''' Label resolution follows the same rule: the user label if UserGetLabelDsc returns True,
    ''' otherwise the language string.
    ''' </summary>
    Public Overrides ReadOnly Property DelegateType2Qty_Label As String
        Get
            Dim erro As String = ""

            If Not UserGetLabelDsc("DelegateType2Qty", erro) Then erro = XperiosLanguage.GetLanguageString("DelegateType2Qty", "Delegate Type 2 Qty")

            Return erro
        End Get
    End Property


    ''' <summary>
    ''' Falls back to the language key "DelegateType2Qty_ToolTip" when no user tooltip is set.
    ''' </summary>
    Public Overrides ReadOnly Property DelegateType2Qty_ToolTip As String
        Get
            Dim erro = UserDefinedToolTip("DelegateType2Qty")

            If erro = "" Then erro = XperiosLanguage.GetLanguageString("DelegateType2Qty_ToolTip", "Enter Delegate Type 2 Qty")

            Return erro
        End Get
    End Property


    ''' <summary>
    ''' Mirrors the other quantity properties, with the lookup keyed "DelegateType3Qty".
    ''' </summary>
    Public Overrides Property DelegateType3Qty As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1

            If Not (ItemModel Is Nothing) Then
                Return ItemModel.DelegateType3Qty
            ElseIf Not LKEventDelegateViewModel Is Nothing Then
                Return LKEventDelegateViewModel.GetValue(Of Integer)("DelegateType3Qty")
            Else
                Return 0
            End If
        End Get
        Set(ByVal value As Integer)
            ' Writes are ignored without an ItemModel, even if a lookup view model is supplying
            ' the displayed value.
            If Not (ItemModel Is Nothing) Then
                Dim oldValue = ItemModel.DelegateType3Qty
                If ChangePropertyValue(Of Integer)(ItemModel.DelegateType3Qty, value, "DelegateType3Qty") Then
                    RaisePropertyChanged("DelegateType3Qty")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then DirectCast(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                Me.Modified = True
                PropertyModified("DelegateType3Qty", oldValue, True)
            End If
        End Set
    End Property


    ''' <summary>
    ''' Uses the bare key "DelegateType3Qty" for the label's language fallback.
    ''' </summary>
    Public Overrides ReadOnly Property DelegateType3Qty_Label As String
        Get
            Dim erro As String = ""

            If Not UserGetLabelDsc("DelegateType3Qty", erro) Then erro = XperiosLanguage.GetLanguageString("DelegateType3Qty", "Delegate Type 3 Qty")

            Return erro
        End Get
    End Property


    ''' <summary>
    ''' A user tooltip, when non-empty, takes precedence over the language string.
    ''' </summary>
    Public Overrides ReadOnly Property DelegateType3Qty_ToolTip As String
        Get
            Dim erro = UserDefinedToolTip("DelegateType3Qty")

            If erro = "" Then erro = XperiosLanguage.GetLanguageString("DelegateType3Qty_ToolTip", "Enter Delegate Type 3 Qty")

            Return erro
        End Get
    End Property


    ''' <summary>
    ''' This is the last of the integer quantity properties and uses the same design, item, lookup
    ''' and zero order.
    ''' </summary>
    Public Overrides Property DelegateType4Qty As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1

            If Not (ItemModel Is Nothing) Then
                Return ItemModel.DelegateType4Qty
            ElseIf Not LKEventDelegateViewModel Is Nothing Then
                Return LKEventDelegateViewModel.GetValue(Of Integer)("DelegateType4Qty")
            Else
                Return 0
            End If
        End Get
        Set(ByVal value As Integer)
            ' The modified flags are set after the notification, so listeners see the new value
            ' before the collection is flagged.
            If Not (ItemModel Is Nothing) Then
                Dim oldValue = ItemModel.DelegateType4Qty
                If ChangePropertyValue(Of Integer)(ItemModel.DelegateType4Qty, value, "DelegateType4Qty") Then
                    RaisePropertyChanged("DelegateType4Qty")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then DirectCast(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                Me.Modified = True
                PropertyModified("DelegateType4Qty", oldValue, True)
            End If
        End Set
    End Property


    ''' <summary>
    ''' Defaults to "Delegate Type 4 Qty" when neither a user label nor a language entry overrides
    ''' it.
    ''' </summary>
    Public Overrides ReadOnly Property DelegateType4Qty_Label As String
        Get
            Dim erro As String = ""

            If Not UserGetLabelDsc("DelegateType4Qty", erro) Then erro = XperiosLanguage.GetLanguageString("DelegateType4Qty", "Delegate Type 4 Qty")

            Return erro
        End Get
    End Property


    ''' <summary>
    ''' Falls back to the "DelegateType4Qty_ToolTip" language entry.
    ''' </summary>
    Public Overrides ReadOnly Property DelegateType4Qty_ToolTip As String
        Get
            Dim erro = UserDefinedToolTip("DelegateType4Qty")

            If erro = "" Then erro = XperiosLanguage.GetLanguageString("DelegateType4Qty_ToolTip", "Enter Delegate Type 4 Qty")

            Return erro
        End Get
    End Property


    ''' <summary>
    ''' DepositAmt is Decimal, so the integer literal 1 returned in design mode widens to the
    ''' Decimal 1.
    ''' </summary>
    Public Overrides Property DepositAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1

            If Not (ItemModel Is Nothing) Then
                Return ItemModel.DepositAmt
            ElseIf Not LKEventDelegateViewModel Is Nothing Then
                ' The type argument for GetValue is Decimal here; it must match the type the
                ' lookup stores under "DepositAmt".
                Return LKEventDelegateViewModel.GetValue(Of Decimal)("DepositAmt")
            Else
                Return 0
            End If
        End Get
        Set(ByVal value As Decimal)
            If Not (ItemModel Is Nothing) Then
                Dim oldValue = ItemModel.DepositAmt
                If ChangePropertyValue(Of Decimal)(ItemModel.DepositAmt, value, "DepositAmt") Then
                    RaisePropertyChanged("DepositAmt")
                    ' Raising DepositAmt_Formatted as well lets bindings to the formatted text
                    ' refresh, but only when the value actually changed.
                    RaisePropertyChanged("DepositAmt_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then DirectCast(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                Me.Modified = True
                PropertyModified("DepositAmt", oldValue, True)
            End If
        End Set
    End Property


    ''' <summary>
    ''' The label falls back to the "DepositAmt" language string.
    ''' </summary>
    Public Overrides ReadOnly Property DepositAmt_Label As String
        Get
            Dim erro As String = ""

            If Not UserGetLabelDsc("DepositAmt", erro) Then erro = XperiosLanguage.GetLanguageString("DepositAmt", "Deposit Amt")

            Return erro
        End Get
    End Property


    ''' <summary>
    ''' The tooltip falls back to the "DepositAmt_ToolTip" language string.
    ''' </summary>
    Public Overrides ReadOnly Property DepositAmt_ToolTip As String
        Get
            Dim erro = UserDefinedToolTip("DepositAmt")

            If erro = "" Then erro = XperiosLanguage.GetLanguageString("DepositAmt_ToolTip", "Enter Deposit Amt")

            Return erro
        End Get
    End Property


    ''' <summary>
    ''' Follows the Decimal pattern, with the lookup keyed "DepositBursary1Amt" and a default of 0.
    ''' </summary>
    Public Overrides Property DepositBursary1Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1

            If Not (ItemModel Is Nothing) Then
                Return ItemModel.DepositBursary1Amt
            ElseIf Not LKEventDelegateViewModel Is Nothing Then
                Return LKEventDelegateViewModel.GetValue(Of Decimal)("DepositBursary1Amt")
            Else
                Return 0
            End If
        End Get
        Set(ByVal value As Decimal)
            If Not (ItemModel Is Nothing) Then
                Dim oldValue = ItemModel.DepositBursary1Amt
                If ChangePropertyValue(Of Decimal)(ItemModel.DepositBursary1Amt, value, "DepositBursary1Amt") Then
                    RaisePropertyChanged("DepositBursary1Amt")
                    ' The formatted companion is notified together with the raw value.
                    RaisePropertyChanged("DepositBursary1Amt_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then DirectCast(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                Me.Modified = True
                PropertyModified("DepositBursary1Amt", oldValue, True)
            End If
        End Set
    End Property


    ''' <summary>
    ''' Uses the user label, or else the language key "DepositBursary1Amt".
    ''' </summary>
    Public Overrides ReadOnly Property DepositBursary1Amt_Label As String
        Get
            Dim erro As String = ""

            If Not UserGetLabelDsc("DepositBursary1Amt", erro) Then erro = XperiosLanguage.GetLanguageString("DepositBursary1Amt", "Deposit Bursary 1 Amt")

            Return erro
        End Get
    End Property


    ''' <summary>
    ''' Uses the user tooltip, or else the key "DepositBursary1Amt_ToolTip".
    ''' </summary>
    Public Overrides ReadOnly Property DepositBursary1Amt_ToolTip As String
        Get
            Dim erro = UserDefinedToolTip("DepositBursary1Amt")

            If erro = "" Then erro = XperiosLanguage.GetLanguageString("DepositBursary1Amt_ToolTip", "Enter Deposit Bursary 1 Amt")

            Return erro
        End Get
    End Property


    ''' <summary>
    ''' Follows the same Decimal pattern, with the lookup keyed "DepositBursary2Amt".
    ''' </summary>
    Public Overrides Property DepositBursary2Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1

            If Not (ItemModel Is Nothing) Then
                Return ItemModel.DepositBursary2Amt
            ElseIf Not LKEventDelegateViewModel Is Nothing Then
                Return LKEventDelegateViewModel.GetValue(Of Decimal)("DepositBursary2Amt")
            Else
                Return 0
            End If
        End Get
        Set(ByVal value As Decimal)
            If Not (ItemModel Is Nothing) Then
                Dim oldValue = ItemModel.DepositBursary2Amt
                If ChangePropertyValue(Of Decimal)(ItemModel.DepositBursary2Amt, value, "DepositBursary2Amt") Then
                    RaisePropertyChanged("DepositBursary2Amt")
                    ' The formatted text refreshes only on a reported change.
                    RaisePropertyChanged("DepositBursary2Amt_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then DirectCast(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                Me.Modified = True
                PropertyModified("DepositBursary2Amt", oldValue, True)
            End If
        End Set
    End Property


    ''' <summary>
    ''' The label's language fallback key is "DepositBursary2Amt".
    ''' </summary>
    Public Overrides ReadOnly Property DepositBursary2Amt_Label As String
        Get
            Dim erro As String = ""

            If Not UserGetLabelDsc("DepositBursary2Amt", erro) Then erro = XperiosLanguage.GetLanguageString("DepositBursary2Amt", "Deposit Bursary 2 Amt")

            Return erro
        End Get
    End Property


    ''' <summary>
    ''' The tooltip's language fallback key is "DepositBursary2Amt_ToolTip".
    ''' </summary>
    Public Overrides ReadOnly Property DepositBursary2Amt_ToolTip As String
        Get
            Dim erro = UserDefinedToolTip("DepositBursary2Amt")

            If erro = "" Then erro = XperiosLanguage.GetLanguageString("DepositBursary2Amt_ToolTip", "Enter Deposit Bursary 2 Amt")

            Return erro
        End Get
    End Property


    ''' <summary>
    ''' Follows the same Decimal pattern, with the lookup keyed "DepositDiscountCodeAmt".
    ''' </summary>
    Public Overrides Property DepositDiscountCodeAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1

            If Not (ItemModel Is Nothing) Then
                Return ItemModel.DepositDiscountCodeAmt
            ElseIf Not LKEventDelegateViewModel Is Nothing Then
                Return LKEventDelegateViewModel.GetValue(Of Decimal)("DepositDiscountCodeAmt")
            Else
                Return 0
            End If
        End Get
        Set(ByVal value As Decimal)
            If Not (ItemModel Is Nothing) Then
                Dim oldValue = ItemModel.DepositDiscountCodeAmt
                If ChangePropertyValue(Of Decimal)(ItemModel.DepositDiscountCodeAmt, value, "DepositDiscountCodeAmt") Then
                    RaisePropertyChanged("DepositDiscountCodeAmt")
                    ' Keeps the formatted companion in step with the raw amount.
                    RaisePropertyChanged("DepositDiscountCodeAmt_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then DirectCast(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                Me.Modified = True
                PropertyModified("DepositDiscountCodeAmt", oldValue, True)
            End If
        End Set
    End Property


    ''' <summary>
    ''' The label's language fallback key is "DepositDiscountCodeAmt".
    ''' </summary>
    Public Overrides ReadOnly Property DepositDiscountCodeAmt_Label As String
        Get
            Dim erro As String = ""

            If Not UserGetLabelDsc("DepositDiscountCodeAmt", erro) Then erro = XperiosLanguage.GetLanguageString("DepositDiscountCodeAmt", "Deposit Discount Code Amt")

            Return erro
        End Get
    End Property


    ''' <summary>
    ''' The tooltip's language fallback key is "DepositDiscountCodeAmt_ToolTip".
    ''' </summary>
    Public Overrides ReadOnly Property DepositDiscountCodeAmt_ToolTip As String
        Get
            Dim erro = UserDefinedToolTip("DepositDiscountCodeAmt")

            If erro = "" Then erro = XperiosLanguage.GetLanguageString("DepositDiscountCodeAmt_ToolTip", "Enter Deposit Discount Code Amt")

            Return erro
        End Get
    End Property


    ''' <summary>
    ''' Follows the same Decimal pattern, with the lookup keyed "DepositGoodsValue".
    ''' </summary>
    Public Overrides Property DepositGoodsValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1

            If Not (ItemModel Is Nothing) Then
                Return ItemModel.DepositGoodsValue
            ElseIf Not LKEventDelegateViewModel Is Nothing Then
                Return LKEventDelegateViewModel.GetValue(Of Decimal)("DepositGoodsValue")
            Else
                Return 0
            End If
        End Get
        Set(ByVal value As Decimal)
            If Not (ItemModel Is Nothing) Then
                Dim oldValue = ItemModel.DepositGoodsValue
                If ChangePropertyValue(Of Decimal)(ItemModel.DepositGoodsValue, value, "DepositGoodsValue") Then
                    RaisePropertyChanged("DepositGoodsValue")
                    ' The formatted companion is raised alongside the raw value.
                    RaisePropertyChanged("DepositGoodsValue_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then DirectCast(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                Me.Modified = True
                PropertyModified("DepositGoodsValue", oldValue, True)
            End If
        End Set
    End Property


    ''' <summary>
    ''' The label's language fallback key is "DepositGoodsValue".
    ''' </summary>
    Public Overrides ReadOnly Property DepositGoodsValue_Label As String
        Get
            Dim erro As String = ""

            If Not UserGetLabelDsc("DepositGoodsValue", erro) Then erro = XperiosLanguage.GetLanguageString("DepositGoodsValue", "Deposit Goods Value")

            Return erro
        End Get
    End Property


    ''' <summary>
    ''' The tooltip's language fallback key is "DepositGoodsValue_ToolTip".
    ''' </summary>
    Public Overrides ReadOnly Property DepositGoodsValue_ToolTip As String
        Get
            Dim erro = UserDefinedToolTip("DepositGoodsValue")

            If erro = "" Then erro = XperiosLanguage.GetLanguageString("DepositGoodsValue_ToolTip", "Enter Deposit Goods Value")

            Return erro
        End Get
    End Property


    ''' <summary>
    ''' This is the only nullable property here: when no source supplies a value it returns Nothing,
    ''' meaning no value, instead of 0.
    ''' </summary>
    Public Overrides Property DepositInvoiceTransID As System.Nullable(Of Global.System.Guid)
        Get
            ' In design mode it returns a fixed Guid parsed from a literal, so the designer always
            ' has a value to show.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            If Not (ItemModel Is Nothing) Then
                ' If the model's ID has no value, the getter returns Nothing, which for
                ' Nullable(Of Guid) is an empty nullable, so callers must test HasValue.
                If ItemModel.DepositInvoiceTransID.HasValue Then
                    Return ItemModel.DepositInvoiceTransID
                Else
                    Return Nothing
                End If
            ElseIf Not LKEventDelegateViewModel Is Nothing Then
                ' The lookup is read as Nullable(Of Guid), so an absent ID stays empty rather than
                ' being forced to a Guid.
                Return LKEventDelegateViewModel.GetValue(Of System.Nullable(Of Global.System.Guid))("DepositInvoiceTransID")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As System.Nullable(Of Global.System.Guid))
            If Not (ItemModel Is Nothing) Then
                Dim oldValue = ItemModel.DepositInvoiceTransID
                ' ChangePropertyValue compares nullable values, so setting Nothing over an
                ' existing ID is a change just like setting a new ID.
                If ChangePropertyValue(Of System.Nullable(Of Global.System.Guid))(ItemModel.DepositInvoiceTransID, value, "DepositInvoiceTransID") Then
                    RaisePropertyChanged("DepositInvoiceTransID")
                    ' Also raises the visibility and related-lookup properties so that both
                    ' re-evaluate whenever the ID changes, including to or from no value.
                    RaisePropertyChanged("DepositInvoiceTransID_Visible")
                    RaisePropertyChanged("DepositInvoiceTransID_DepositInvoiceTransIDLK")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then DirectCast(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                Me.Modified = True
                ' Passes the old nullable value, which may be empty, to PropertyModified.
                PropertyModified("DepositInvoiceTransID", oldValue, True)
            End If
        End Set
    End Property


    ''' <summary>
    ''' The label's language fallback key is "DepositInvoiceTransID".
    ''' </summary>
    Public Overrides ReadOnly Property DepositInvoiceTransID_Label As String
        Get
            Dim erro As String = ""

            If Not UserGetLabelDsc("DepositInvoiceTransID", erro) Then erro = XperiosLanguage.GetLanguageString("DepositInvoiceTransID", "Deposit Invoice Trans ID")

            Return erro
        End Get
    End Property


    ''' <summary>
    ''' The tooltip's language fallback key is "DepositInvoiceTransID_ToolTip".
    ''' </summary>
    Public Overrides ReadOnly Property DepositInvoiceTransID_ToolTip As String
        Get
            Dim erro = UserDefinedToolTip("DepositInvoiceTransID")

            If erro = "" Then erro = XperiosLanguage.GetLanguageString("DepositInvoiceTransID_ToolTip", "Enter Deposit Invoice Trans ID")

            Return erro
        End Get
    End Property


    ''' <summary>
    ''' Follows the Decimal pattern, with the lookup keyed "DepositVATValue".
    ''' </summary>
    Public Overrides Property DepositVATValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1

            If Not (ItemModel Is Nothing) Then
                Return ItemModel.DepositVATValue
            ElseIf Not LKEventDelegateViewModel Is Nothing Then
                Return LKEventDelegateViewModel.GetValue(Of Decimal)("DepositVATValue")
            Else
                Return 0
            End If
        End Get
        Set(ByVal value As Decimal)
            If Not (ItemModel Is Nothing) Then
                Dim oldValue = ItemModel.DepositVATValue
                If ChangePropertyValue(Of Decimal)(ItemModel.DepositVATValue, value, "DepositVATValue") Then
                    RaisePropertyChanged("DepositVATValue")
                    ' Refreshes the formatted VAT text only when the value changed.
                    RaisePropertyChanged("DepositVATValue_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then DirectCast(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                Me.Modified = True
                PropertyModified("DepositVATValue", oldValue, True)
            End If
        End Set
    End Property


    ''' <summary>
    ''' The label falls back to the "DepositVATValue" language entry.
    ''' </summary>
    Public Overrides ReadOnly Property DepositVATValue_Label As String
        Get
            Dim erro As String = ""

            If Not UserGetLabelDsc("DepositVATValue", erro) Then erro = XperiosLanguage.GetLanguageString("DepositVATValue", "Deposit VATValue")

            Return erro
        End Get
    End Property


    ''' <summary>
    ''' The tooltip falls back to the "DepositVATValue_ToolTip" language entry.
    ''' </summary>
    Public Overrides ReadOnly Property DepositVATValue_ToolTip As String
        Get
            Dim erro = UserDefinedToolTip("DepositVATValue")

            If erro = "" Then erro = XperiosLanguage.GetLanguageString("DepositVATValue_ToolTip", "Enter Deposit VATValue")

            Return erro
        End Get
    End Property


    ''' <summary>
    ''' Follows the Decimal pattern, with the lookup keyed "Discount" and a default of 0.
    ''' </summary>
    Public Overrides Property Discount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1

            If Not (ItemModel Is Nothing) Then
                Return ItemModel.Discount
            ElseIf Not LKEventDelegateViewModel Is Nothing Then
                Return LKEventDelegateViewModel.GetValue(Of Decimal)("Discount")
            Else
                Return 0
            End If
        End Get
        Set(ByVal value As Decimal)
            If Not (ItemModel Is Nothing) Then
                Dim oldValue = ItemModel.Discount
                If ChangePropertyValue(Of Decimal)(ItemModel.Discount, value, "Discount") Then
                    RaisePropertyChanged("Discount")
                    ' Notifies Discount_Formatted together with Discount.
                    RaisePropertyChanged("Discount_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then DirectCast(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                Me.Modified = True
                ' Always reports the pre-write discount, even when the value is unchanged.
                PropertyModified("Discount", oldValue, True)
            End If
        End Set
    End Property


    ''' <summary>
    ''' Uses the user label, or else the language key "Discount" with the default text "Discount".
    ''' </summary>
    Public Overrides ReadOnly Property Discount_Label As String
        Get
            Dim erro As String = ""

            If Not UserGetLabelDsc("Discount", erro) Then erro = XperiosLanguage.GetLanguageString("Discount", "Discount")

            Return erro
        End Get
    End Property


#End Region


#Region "Command Overrides"

#End Region


End Class
