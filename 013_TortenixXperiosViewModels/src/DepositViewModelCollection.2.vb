' Exposes each stored deposit field to the view as a bindable value, together with its label,
' visibility, tooltip and, for some fields, formatted text and a check-box switch. Each value
' getter reads from the attached DepositModel, or from LKDepositViewModel by column name when no
' model is attached, and returns fixed values in design mode. Each setter writes only through
' ItemModel, raises change notifications for the value and its dependent properties, marks the
' model, this view model and, when attached, the parent collection as modified, and then reports
' the old value to PropertyModified. User hooks (UserGetLabelDsc, UserDefinedToolTip,
' UserCodeCheckVisibility, UserGetFormattedValue) are consulted first, and built-in defaults apply
' only when they supply nothing.
Option Explicit On
Option Strict On
Option Infer Off

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class DepositViewModel

        Private m_RefundCardTransaction_CardTransactionLK As LKCardTransactionViewModel
        Private m_CardTransaction_CardTransactionLK As LKCardTransactionViewModel
        Private m_Debtor_DebtorLK As LKDebtorViewModel

#Region " LookupLists "

        ''' <summary>
        ''' Return list of ReceiptTypeEnum options description for drop down list.
        ''' </summary>
        Public ReadOnly Property ReceiptTypeEnums As IEnumerable(Of KeyValuePair(Of DepositModel.ReceiptTypeEnum, String))
            Get
                ' Builds the option list from the enum on every access and sorts it by description
                ' text, so the drop-down is alphabetical rather than in numeric key order.
                Dim list As List(Of KeyValuePair(Of DepositModel.ReceiptTypeEnum, String)) = CoreFunctions.GetEnumList(Of DepositModel.ReceiptTypeEnum)
                Return list.OrderBy(Function(x) x.Value)
            End Get
        End Property

        ''' <summary>
        ''' Return selected option from list of ReceiptTypeEnum options.
        ''' </summary>
        Public ReadOnly Property SelectedReceiptType As KeyValuePair(Of DepositModel.ReceiptTypeEnum, String)
            Get
                ' Matches the enum key, converted to Integer, against the stored ReceiptType byte.
                ' When no option matches, FirstOrDefault returns a default pair whose Value is
                ' Nothing.
                Return (From x In ReceiptTypeEnums
                        Where CType(x.Key, Integer) = ReceiptType).FirstOrDefault()
            End Get
        End Property
#End Region

#Region " ViewModel Properties "

        ''' <summary>
        ''' ViewModel collection that this viewmodel belongs to
        ''' </summary>
        Public Shadows ReadOnly Property ParentCollection() As DepositViewModelCollection
            Get
                ' Narrows the base collection reference to its deposit type. CType throws
                ' InvalidCastException if the base holds another collection type.
                Return CType(Me.ParentListCollection, DepositViewModelCollection)
            End Get
        End Property

        ''' <summary>
        ''' Model attached to ViewModel
        ''' </summary>
        Public Shadows Property ItemModel() As DepositModel
            Get
                ' Every Model Properties setter below goes through this cast, so the base item
                ' must be a DepositModel or the cast throws.
                Return CType(Me.ItemModelBase, DepositModel)
            End Get
            Set(value As DepositModel)
                Me.ItemModelBase = value
            End Set
        End Property

#End Region

#Region " Model Properties "


#Region " Property CardTransaction "
        ''' <summary>
        ''' Getter order: design mode, then the attached model, then the lookup row by column name,
        ''' otherwise Nothing. The setter does nothing when no model is attached, so a view model
        ''' backed only by LKDepositViewModel is read-only here.
        ''' </summary>
        <VSEditor("tblDeposit", "CardTransaction")>
        Public Property CardTransaction() As Guid?
            Get
                ' Design mode returns a fixed value without touching the model, so designers can
                ' render the binding.
                If Bootstrapper.IsDesignMode Then
                    Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                ElseIf (ItemModel IsNot Nothing) Then
                    ' Passes a null model value through as Nothing, so the IsChecked and Visible
                    ' checks treat the field as empty.
                    If (ItemModel.CardTransaction.HasValue) Then
                        Return ItemModel.CardTransaction
                    Else
                        Return Nothing
                    End If
                ElseIf (LKDepositViewModel IsNot Nothing) Then
                    ' The column name passed here must match the lookup's column name exactly,
                    ' because the value is fetched by that string.
                    Return LKDepositViewModel.GetValue(Of Guid?)("CardTransaction")
                Else
                    Return Nothing
                End If
            End Get
            Set(value As Guid?)
                If (ItemModel IsNot Nothing) Then
                    ' The previous value is captured before ChangePropertyValue runs, because
                    ' PropertyModified needs the value from before the write.
                    Dim oldvalue As Guid? = ItemModel.CardTransaction
                    ' Notifications are raised only when ChangePropertyValue reports a change.
                    ' Visible is included because its View-mode rule depends on whether the value
                    ' is null, and the lookup property depends on this key.
                    If (Me.ChangePropertyValue(ItemModel.CardTransaction, value, "CardTransaction")) Then
                        RaisePropertyChanged("CardTransaction")
                        RaisePropertyChanged("CardTransaction_Visible")
                        RaisePropertyChanged("CardTransaction_CardTransactionLK")
                    End If
                    ' These steps run whether or not the value changed, so assigning the same
                    ' value still flags the model, this view model and the parent collection as
                    ' modified.
                    ItemModel.MarkAsModified()
                    ' Only an attached view model flags its owning collection, since
                    ' ParentCollection is only reached on this path.
                    If Attached Then ParentCollection.Modified = True
                    Modified = True
                    ' Reports the change to the base class with the value from before the write.
                    ' The key matches the property name, the same key used by the user hooks.
                    Me.PropertyModified("CardTransaction", oldvalue, True)

                End If
            End Set
        End Property
        ''' <summary>
        ''' A user label from UserGetLabelDsc, returned through its ByRef argument, wins. Otherwise
        ''' the localized string under the same key is used, with the English text as its fallback.
        ''' </summary>
        Public ReadOnly Property CardTransaction_Label() As String
            Get
                Dim l As String = ""
                If Not UserGetLabelDsc("CardTransaction", l) Then
                    l = XperiosLanguage.GetLanguageString("CardTransaction", "Card Transaction")
                End If
                Return l
            End Get

        End Property
        ''' <summary>
        ''' Derived only from whether CardTransaction is null. No separate flag is stored.
        ''' </summary>
        Public Property CardTransaction_IsChecked() As Boolean
            Get
                Dim check As Boolean
                check = (CardTransaction IsNot Nothing)
                Return check
            End Get

            Set(ByVal value As Boolean)
                Dim old As Boolean
                Dim prop As Guid? = CardTransaction
                old = CardTransaction IsNot Nothing

                ' Only unchecking acts: it clears CardTransaction through its setter, which raises
                ' the value notifications and marks the model modified. Checking changes no data
                ' and only refreshes the bindings below.
                If value = False Then
                    prop = Nothing
                    CardTransaction = prop
                End If

                ' Both notifications are raised on every set, even when value is True and nothing
                ' was written.
                RaisePropertyChanged("CardTransaction_IsChecked")
                RaisePropertyChanged("CardTransaction_Visible")

                ' The old checked state is captured before the clear, so PropertyModified receives
                ' the state from before this call.
                Me.PropertyModified("CardTransaction_IsChecked", old, True)

            End Set
        End Property
        Public ReadOnly Property CardTransaction_Visible() As Boolean
            Get
                ' The user visibility hook overrides everything. Hide and Show are final, and any
                ' value outside the three known members also hides the field.
                Select Case UserCodeCheckVisibility("CardTransaction")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    ' With no user rule, the field is hidden in View mode when it has no value,
                    ' and shown in every other mode.
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        If Me.ViewMode = BaseModuleEnums.ViewModeEnum.View Then
                            If Me.CardTransaction Is Nothing Then Return False
                        End If

                        Return True
                    Case Else
                        Return False
                End Select
            End Get
        End Property
        ''' <summary>
        ''' An empty string from UserDefinedToolTip means no user tooltip, so the localized default
        ''' is used.
        ''' </summary>
        Public ReadOnly Property CardTransaction_ToolTip() As String
            Get
                Dim Tooltip As String = UserDefinedToolTip("CardTransaction")
                If Tooltip = "" Then Tooltip = XperiosLanguage.GetLanguageString("CardTransaction_ToolTip", "Enter Card Transaction")
                Return Tooltip

            End Get
        End Property
#End Region

#Region " Property Debtor "
        ''' <summary>
        ''' Non-nullable key. With no model and no lookup, returning Nothing yields Guid's default
        ''' value rather than a null.
        ''' </summary>
        <VSEditor("tblDeposit", "Debtor")>
        Public Property Debtor() As Guid
            Get
                If Bootstrapper.IsDesignMode Then
                    Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                ElseIf (ItemModel IsNot Nothing) Then
                    Return ItemModel.Debtor
                ElseIf (LKDepositViewModel IsNot Nothing) Then
                    Return LKDepositViewModel.GetValue(Of Guid)("Debtor")
                Else
                    Return Nothing
                End If
            End Get
            Set(value As Guid)
                If (ItemModel IsNot Nothing) Then
                    Dim oldvalue As Guid = ItemModel.Debtor
                    If (Me.ChangePropertyValue(ItemModel.Debtor, value, "Debtor")) Then
                        RaisePropertyChanged("Debtor")
                        ' Raises no Debtor_Visible notification, because Debtor_Visible below does
                        ' not depend on the value.
                        RaisePropertyChanged("Debtor_DebtorLK")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Modified = True
                    Me.PropertyModified("Debtor", oldvalue, True)

                End If
            End Set
        End Property
        Public ReadOnly Property Debtor_Label() As String
            Get
                Dim l As String = ""
                If Not UserGetLabelDsc("Debtor", l) Then
                    l = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
                End If
                Return l
            End Get

        End Property

        ''' <summary>
        ''' With no user rule, Debtor is shown in every view mode, including View, even when empty.
        ''' </summary>
        Public ReadOnly Property Debtor_Visible() As Boolean
            Get
                Select Case UserCodeCheckVisibility("Debtor")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        If Me.ViewMode = BaseModuleEnums.ViewModeEnum.View Then
                        End If

                        Return True
                    Case Else
                        Return False
                End Select
            End Get
        End Property
        Public ReadOnly Property Debtor_ToolTip() As String
            Get
                Dim Tooltip As String = UserDefinedToolTip("Debtor")
                If Tooltip = "" Then Tooltip = XperiosLanguage.GetLanguageString("Debtor_ToolTip", "Enter Debtor")
                Return Tooltip

            End Get
        End Property
#End Region

#Region " Property Narrative "
        ''' <summary>
        ''' The attribute ties the property to the Narrative column of tblDeposit with a MaxLength
        ''' of 256. The setter does not enforce that length itself.
        ''' </summary>
        <VSEditor("tblDeposit", "Narrative", MaxLength:=256)>
        Public Property Narrative() As String
            Get
                If Bootstrapper.IsDesignMode Then
                    Return "(Narrative Value)"
                ElseIf (ItemModel IsNot Nothing) Then
                    Return ItemModel.Narrative
                ElseIf (LKDepositViewModel IsNot Nothing) Then
                    Return LKDepositViewModel.GetValue(Of String)("Narrative")
                Else
                    Return Nothing
                End If
            End Get
            Set(value As String)
                ' Assigning Nothing is ignored entirely, so Narrative cannot be cleared to null
                ' through this setter. An empty string is still written.
                If (value IsNot Nothing) Then
                    If (ItemModel IsNot Nothing) Then
                        Dim oldvalue As String = ItemModel.Narrative
                        ' Only Narrative is notified. Narrative_Visible is not raised here,
                        ' although it depends on this value in View mode.
                        If Me.ChangePropertyValue(ItemModel.Narrative, value, "Narrative") Then
                            RaisePropertyChanged("Narrative")
                        End If
                        ItemModel.MarkAsModified()
                        If Attached Then ParentCollection.Modified = True
                        Modified = True
                        Me.PropertyModified("Narrative", oldvalue, True)

                    End If
                End If
            End Set
        End Property
        Public ReadOnly Property Narrative_Label() As String
            Get
                Dim l As String = ""
                If Not UserGetLabelDsc("Narrative", l) Then
                    l = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
                End If
                Return l
            End Get

        End Property

        Public ReadOnly Property Narrative_Visible() As Boolean
            Get
                Select Case UserCodeCheckVisibility("Narrative")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        If Me.ViewMode = BaseModuleEnums.ViewModeEnum.View Then
                            ' VB string equality treats Nothing as equal to "", so both a null and
                            ' an empty narrative are hidden in View mode.
                            If (Narrative = "") Then Return False
                        End If

                        Return True
                    Case Else
                        Return False
                End Select
            End Get
        End Property
        Public ReadOnly Property Narrative_ToolTip() As String
            Get
                Dim Tooltip As String = UserDefinedToolTip("Narrative")
                If Tooltip = "" Then Tooltip = XperiosLanguage.GetLanguageString("Narrative_ToolTip", "Enter Narrative")
                Return Tooltip

            End Get
        End Property
#End Region

#Region " Property ReceiptType "
        ''' <summary>
        ''' A user-supplied format from UserGetFormattedValue wins. Otherwise the stored byte is
        ''' mapped to fixed English text.
        ''' </summary>
        Public ReadOnly Property ReceiptType_Formatted() As String
            Get
                Dim value As String = ""
                If Me.UserGetFormattedValue("ReceiptType", value) = False Then
                    ' For example, a stored 1 gives "Cheque" and a stored 4 gives "Online". Any
                    ' value outside 0, 1 and 4 gives "".
                    Select Case ReceiptType
                        Case 0
                            value = "Cash"
                        Case 1
                            value = "Cheque"
                        Case 4
                            value = "Online"
                        Case Else
                            value = ""
                    End Select

                End If

                Return value

            End Get
        End Property

        ''' <summary>
        ''' Nullable byte holding the receipt-type key. SelectedReceiptType and
        ''' ReceiptType_Formatted both read it.
        ''' </summary>
        <VSEditor("tblDeposit", "ReceiptType")>
        Public Property ReceiptType() As Byte?
            Get
                If Bootstrapper.IsDesignMode Then
                    ' Design mode returns 0, which ReceiptType_Formatted shows as "Cash".
                    Return 0
                ElseIf (ItemModel IsNot Nothing) Then
                    Return ItemModel.ReceiptType
                ElseIf (LKDepositViewModel IsNot Nothing) Then
                    Return LKDepositViewModel.GetValue(Of Byte?)("ReceiptType")
                Else
                    Return Nothing
                End If
            End Get
            Set(value As Byte?)
                ' A null assignment is ignored, so once set, the receipt type can only be replaced
                ' and never cleared through this setter.
                If (value IsNot Nothing) Then
                    If (ItemModel IsNot Nothing) Then
                        Dim oldvalue As Byte? = ItemModel.ReceiptType
                        ' value.Value is safe here because of the null check above. The unwrapped
                        ' byte is what ChangePropertyValue compares against the model.
                        If Me.ChangePropertyValue(ItemModel.ReceiptType, value.Value, "ReceiptType") Then
                            RaisePropertyChanged("ReceiptType")
                            ' The formatted text is derived from this value, so it is refreshed
                            ' together with it.
                            RaisePropertyChanged("ReceiptType_Formatted")
                        End If
                        ItemModel.MarkAsModified()
                        If Attached Then ParentCollection.Modified = True
                        Modified = True
                        Me.PropertyModified("ReceiptType", oldvalue, True)

                    End If
                End If
            End Set
        End Property
        Public ReadOnly Property ReceiptType_Label() As String
            Get
                Dim l As String = ""
                If Not UserGetLabelDsc("ReceiptType", l) Then
                    l = XperiosLanguage.GetLanguageString("ReceiptType", "Receipt Type")
                End If
                Return l
            End Get

        End Property

        ''' <summary>
        ''' With no user rule, ReceiptType is shown in every view mode, whatever its value.
        ''' </summary>
        Public ReadOnly Property ReceiptType_Visible() As Boolean
            Get
                Select Case UserCodeCheckVisibility("ReceiptType")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        If Me.ViewMode = BaseModuleEnums.ViewModeEnum.View Then
                        End If

                        Return True
                    Case Else
                        Return False
                End Select
            End Get
        End Property
        ''' <summary>
        ''' Visibility of the single Cash option is keyed as "ReceiptType_Cash", so a user rule can
        ''' hide this option alone. With no rule it is always shown, whatever the view mode or the
        ''' current value.
        ''' </summary>
        Public ReadOnly Property ReceiptType_Cash_Visible() As Boolean
            Get
                Select Case UserCodeCheckVisibility("ReceiptType_Cash")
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
        ''' Same rule as the Cash option, under the key "ReceiptType_Cheque".
        ''' </summary>
        Public ReadOnly Property ReceiptType_Cheque_Visible() As Boolean
            Get
                Select Case UserCodeCheckVisibility("ReceiptType_Cheque")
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
        ''' Same rule as the Cash option, under the key "ReceiptType_Online".
        ''' </summary>
        Public ReadOnly Property ReceiptType_Online_Visible() As Boolean
            Get
                Select Case UserCodeCheckVisibility("ReceiptType_Online")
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

        Public ReadOnly Property ReceiptType_ToolTip() As String
            Get
                Dim Tooltip As String = UserDefinedToolTip("ReceiptType")
                If Tooltip = "" Then Tooltip = XperiosLanguage.GetLanguageString("ReceiptType_ToolTip", "Enter Receipt Type")
                Return Tooltip

            End Get
        End Property
#End Region

#Region " Property RefundCardTransaction "
        ''' <summary>
        ''' Follows the same read and write path as CardTransaction. It refreshes its own Visible
        ''' and lookup properties when it changes.
        ''' </summary>
        <VSEditor("tblDeposit", "RefundCardTransaction")>
        Public Property RefundCardTransaction() As Guid?
            Get
                If Bootstrapper.IsDesignMode Then
                    Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                ElseIf (ItemModel IsNot Nothing) Then
                    If (ItemModel.RefundCardTransaction.HasValue) Then
                        Return ItemModel.RefundCardTransaction
                    Else
                        Return Nothing
                    End If
                ElseIf (LKDepositViewModel IsNot Nothing) Then
                    Return LKDepositViewModel.GetValue(Of Guid?)("RefundCardTransaction")
                Else
                    Return Nothing
                End If
            End Get
            Set(value As Guid?)
                If (ItemModel IsNot Nothing) Then
                    Dim oldvalue As Guid? = ItemModel.RefundCardTransaction
                    If (Me.ChangePropertyValue(ItemModel.RefundCardTransaction, value, "RefundCardTransaction")) Then
                        RaisePropertyChanged("RefundCardTransaction")
                        RaisePropertyChanged("RefundCardTransaction_Visible")
                        ' Notifies the lookup property tied to this key, so a bound lookup display
                        ' re-reads it after the key changes.
                        RaisePropertyChanged("RefundCardTransaction_RefundCardTransactionLK")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Modified = True
                    Me.PropertyModified("RefundCardTransaction", oldvalue, True)

                End If
            End Set
        End Property
        Public ReadOnly Property RefundCardTransaction_Label() As String
            Get
                Dim l As String = ""
                If Not UserGetLabelDsc("RefundCardTransaction", l) Then
                    l = XperiosLanguage.GetLanguageString("RefundCardTransaction", "Refund Card Transaction")
                End If
                Return l
            End Get

        End Property
        ''' <summary>
        ''' Checked means RefundCardTransaction is not null. As with CardTransaction_IsChecked, only
        ''' unchecking changes data.
        ''' </summary>
        Public Property RefundCardTransaction_IsChecked() As Boolean
            Get
                Dim check As Boolean
                check = (RefundCardTransaction IsNot Nothing)
                Return check
            End Get

            Set(ByVal value As Boolean)
                Dim old As Boolean
                Dim prop As Guid? = RefundCardTransaction
                old = RefundCardTransaction IsNot Nothing

                ' Clearing goes through the RefundCardTransaction setter, so the change is
                ' recorded under both keys: the value and the IsChecked key.
                If value = False Then
                    prop = Nothing
                    RefundCardTransaction = prop
                End If

                RaisePropertyChanged("RefundCardTransaction_IsChecked")
                RaisePropertyChanged("RefundCardTransaction_Visible")

                Me.PropertyModified("RefundCardTransaction_IsChecked", old, True)

            End Set
        End Property
        Public ReadOnly Property RefundCardTransaction_Visible() As Boolean
            Get
                Select Case UserCodeCheckVisibility("RefundCardTransaction")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        ' In View mode an empty refund card transaction is hidden. In other modes
                        ' it is shown.
                        If Me.ViewMode = BaseModuleEnums.ViewModeEnum.View Then
                            If Me.RefundCardTransaction Is Nothing Then Return False
                        End If

                        Return True
                    Case Else
                        Return False
                End Select
            End Get
        End Property
        Public ReadOnly Property RefundCardTransaction_ToolTip() As String
            Get
                Dim Tooltip As String = UserDefinedToolTip("RefundCardTransaction")
                If Tooltip = "" Then Tooltip = XperiosLanguage.GetLanguageString("RefundCardTransaction_ToolTip", "Enter Refund Card Transaction")
                Return Tooltip

            End Get
        End Property
#End Region

#Region " Property RefundDate "
        ''' <summary>
        ''' User formatting wins. Otherwise a non-null date is rendered with the current UI culture
        ''' as a two-digit day, abbreviated month name and two-digit year. A null date gives "".
        ''' </summary>
        Public ReadOnly Property RefundDate_Formatted() As String
            Get
                Dim value As String = ""
                If Me.UserGetFormattedValue("RefundDate", value) = False Then
                    If RefundDate.HasValue Then
                        ' The current UI culture is used rather than the current culture, so the
                        ' month abbreviation follows the display language.
                        value = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", RefundDate)

                    End If
                End If

                Return value

            End Get

        End Property
        <VSEditor("tblDeposit", "RefundDate")>
        Public Property RefundDate() As Date?
            Get
                If Bootstrapper.IsDesignMode Then
                    ' Design mode returns a fixed date parsed with CDate, so design-time output
                    ' depends on the culture parsing that text.
                    Return CDate("01-Jan-2000")
                ElseIf (ItemModel IsNot Nothing) Then
                    If (ItemModel.RefundDate.HasValue) Then
                        Return ItemModel.RefundDate
                    Else
                        Return Nothing
                    End If
                ElseIf (LKDepositViewModel IsNot Nothing) Then
                    Return LKDepositViewModel.GetValue(Of Date?)("RefundDate")
                Else
                    Return Nothing
                End If
            End Get
            Set(value As Date?)
                If (ItemModel IsNot Nothing) Then
                    Dim oldvalue As Date? = ItemModel.RefundDate
                    ' The formatted text and visibility both derive from this date, so both are
                    ' refreshed when it changes.
                    If (Me.ChangePropertyValue(ItemModel.RefundDate, value, "RefundDate")) Then
                        RaisePropertyChanged("RefundDate")
                        RaisePropertyChanged("RefundDate_Formatted")
                        RaisePropertyChanged("RefundDate_Visible")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Modified = True
                    Me.PropertyModified("RefundDate", oldvalue, True)

                End If
            End Set
        End Property
        Public ReadOnly Property RefundDate_Label() As String
            Get
                Dim l As String = ""
                If Not UserGetLabelDsc("RefundDate", l) Then
                    l = XperiosLanguage.GetLanguageString("RefundDate", "Refund Date")
                End If
                Return l
            End Get

        End Property
        ''' <summary>
        ''' Unlike the other IsChecked properties, both directions write a value. Checking stores
        ''' today's date, and unchecking stores null.
        ''' </summary>
        Public Property RefundDate_IsChecked() As Boolean
            Get
                Dim check As Boolean
                check = (RefundDate IsNot Nothing)
                Return check
            End Get

            Set(ByVal value As Boolean)
                Dim old As Boolean
                Dim prop As Date? = RefundDate
                old = RefundDate IsNot Nothing

                ' Date.Now.Date removes the time of day. Checking also replaces an existing refund
                ' date with today, because the assignment below is unconditional.
                If value = True Then
                    prop = Date.Now.Date
                Else
                    prop = Nothing
                End If
                ' Goes through the RefundDate setter, so the formatted text, visibility and
                ' modified flags are updated by that path.
                RefundDate = prop

                RaisePropertyChanged("RefundDate_IsChecked")
                RaisePropertyChanged("RefundDate_Visible")

                ' Records the checked state from before this call under its own key, separately
                ' from the RefundDate change the setter records.
                Me.PropertyModified("RefundDate_IsChecked", old, True)

            End Set
        End Property
        Public ReadOnly Property RefundDate_Visible() As Boolean
            Get
                Select Case UserCodeCheckVisibility("RefundDate")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        If Me.ViewMode = BaseModuleEnums.ViewModeEnum.View Then
                            ' In View mode a null refund date is hidden. Unchecking
                            ' RefundDate_IsChecked therefore hides the field once the view is in
                            ' that mode.
                            If Me.RefundDate Is Nothing Then Return False
                        End If

                        Return True
                    Case Else
                        Return False
                End Select
            End Get
        End Property
        Public ReadOnly Property RefundDate_ToolTip() As String
            Get
                Dim Tooltip As String = UserDefinedToolTip("RefundDate")
                If Tooltip = "" Then Tooltip = XperiosLanguage.GetLanguageString("RefundDate_ToolTip", "Enter Refund Date")
                Return Tooltip

            End Get
        End Property
#End Region

#Region " Property SourceID "
        ''' <summary>
        ''' Nullable key with the same getter chain as CardTransaction. A change refreshes
        ''' SourceID_Visible.
        ''' </summary>
        <VSEditor("tblDeposit", "SourceID")>
        Public Property SourceID() As Guid?
            Get
                If Bootstrapper.IsDesignMode Then
                    Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                ElseIf (ItemModel IsNot Nothing) Then
                    If (ItemModel.SourceID.HasValue) Then
                        Return ItemModel.SourceID
                    Else
                        Return Nothing
                    End If
                ElseIf (LKDepositViewModel IsNot Nothing) Then
                    Return LKDepositViewModel.GetValue(Of Guid?)("SourceID")
                Else
                    Return Nothing
                End If
            End Get
            Set(value As Guid?)
                If (ItemModel IsNot Nothing) Then
                    Dim oldvalue As Guid? = ItemModel.SourceID
                    If (Me.ChangePropertyValue(ItemModel.SourceID, value, "SourceID")) Then
                        RaisePropertyChanged("SourceID")
                        RaisePropertyChanged("SourceID_Visible")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Modified = True
                    Me.PropertyModified("SourceID", oldvalue, True)

                End If
            End Set
        End Property
        Public ReadOnly Property SourceID_Label() As String
            Get
                Dim l As String = ""
                If Not UserGetLabelDsc("SourceID", l) Then
                    l = XperiosLanguage.GetLanguageString("SourceID", "Source ID")
                End If
                Return l
            End Get

        End Property
        Public Property SourceID_IsChecked() As Boolean
            Get
                Dim check As Boolean
                check = (SourceID IsNot Nothing)
                Return check
            End Get

            Set(ByVal value As Boolean)
                Dim old As Boolean
                Dim prop As Guid? = SourceID
                old = SourceID IsNot Nothing

                ' Only unchecking clears SourceID. Checking leaves the value unchanged and only
                ' raises the notifications below.
                If value = False Then
                    prop = Nothing
                    SourceID = prop
                End If

                RaisePropertyChanged("SourceID_IsChecked")
                RaisePropertyChanged("SourceID_Visible")

                Me.PropertyModified("SourceID_IsChecked", old, True)

            End Set
        End Property
        Public ReadOnly Property SourceID_Visible() As Boolean
            Get
                Select Case UserCodeCheckVisibility("SourceID")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        If Me.ViewMode = BaseModuleEnums.ViewModeEnum.View Then
                            ' In View mode a null SourceID is hidden. In other modes it is shown.
                            If Me.SourceID Is Nothing Then Return False
                        End If

                        Return True
                    Case Else
                        Return False
                End Select
            End Get
        End Property
        Public ReadOnly Property SourceID_ToolTip() As String
            Get
                Dim Tooltip As String = UserDefinedToolTip("SourceID")
                If Tooltip = "" Then Tooltip = XperiosLanguage.GetLanguageString("SourceID_ToolTip", "Enter Source ID")
                Return Tooltip

            End Get
        End Property
#End Region

#Region " Property SourceType "
        ''' <summary>
        ''' Non-nullable byte. Design mode returns 1, and with no model and no lookup Nothing
        ''' becomes 0.
        ''' </summary>
        <VSEditor("tblDeposit", "SourceType")>
        Public Property SourceType() As Byte
            Get
                If Bootstrapper.IsDesignMode Then
                    Return 1
                ElseIf (ItemModel IsNot Nothing) Then
                    Return ItemModel.SourceType
                ElseIf (LKDepositViewModel IsNot Nothing) Then
                    Return LKDepositViewModel.GetValue(Of Byte)("SourceType")
                Else
                    Return Nothing
                End If
            End Get
            Set(value As Byte)
                If (ItemModel IsNot Nothing) Then
                    Dim oldvalue As Byte = ItemModel.SourceType
                    ' Only the SourceType notification is raised, because no property in this
                    ' class is derived from it.
                    If (Me.ChangePropertyValue(ItemModel.SourceType, value, "SourceType")) Then
                        RaisePropertyChanged("SourceType")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Modified = True
                    Me.PropertyModified("SourceType", oldvalue, True)

                End If
            End Set
        End Property
        ''' <summary>
        ''' Uses the same label lookup as the other fields: a user label first, otherwise the
        ''' localized "Source Type" text.
        ''' </summary>
        Public ReadOnly Property SourceType_Label() As String
            Get
                Dim l As String = ""
                If Not UserGetLabelDsc("SourceType", l) Then
                    l = XperiosLanguage.GetLanguageString("SourceType", "Source Type")
                End If
                Return l
            End Get

        End Property

#End Region

#End Region

    End Class
