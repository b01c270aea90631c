' Wraps one group equipment order record for data binding, exposing each column as a property
' together with derived label, tooltip, visibility and formatted-text properties. Reads come from
' the typed item model when one is loaded, otherwise from the lookup view model by field name, and
' design mode short-circuits both with placeholder values. Writes go only to the item model; each
' column setter then marks the model, this view model and, when attached, the parent collection as
' modified, and reports the old value through PropertyModified. Equipment and VAT code lookup
' lists come from the parent collection when there is one, with local fields as the fallback.
Partial Public Class GroupEquipmentOrderViewModel : Inherits ListModifyItemBaseViewModel
#Region "Global Properties/Methods for VelneNor"

#Region "Declarations"

    ''' <summary>
    ''' Reference to the Collection that contains the <see cref="GroupEquipmentOrderViewModel"/>
    ''' </summary>
    ''' <returns></returns>
    Public Shadows ReadOnly Property ParentCollection As GroupEquipmentOrderViewModelCollection
        Get
            ' The parent is stored untyped in the base class and cast back here. An item built
            ' without a collection gives Nothing, and a parent of another collection type makes
            ' this cast throw.
            Return CType(Me.ParentListCollection, GroupEquipmentOrderViewModelCollection)
        End Get
    End Property
    ''' <summary>
    ''' Sets the value of the <see cref="BaseModel"/>
    ''' </summary>
    ''' <returns></returns>
    Public Shadows Property ItemModel() As Models.GroupEquipmentOrderModel
        Get
            ' Typed view over ItemModelBase. Every column getter tests this for Nothing to choose
            ' between the model and the lookup view model, and every column setter does nothing
            ' while it is Nothing.
            Return CType(Me.ItemModelBase, Models.GroupEquipmentOrderModel)
        End Get
        Set(ByVal value As Models.GroupEquipmentOrderModel)
            ' Writes the base field that the getter casts, so a model of any other type would make
            ' later reads of ItemModel throw.
            Me.ItemModelBase = value
        End Set
    End Property

#End Region

#End Region

    ''' <summary>
    ''' Local equipment lookup list, read only when ParentCollection is Nothing. Items that have a
    ''' collection use the collection's shared list instead.
    ''' </summary>
    Private m_GroupEquipmentLK As Generic.List(Of LKGroupEquipmentViewModel)
    ''' <summary>
    ''' Same fallback role as the equipment list, but for VAT code choices.
    ''' </summary>
    Private m_VATCodeLK As Generic.List(Of LKVATCodeViewModel)
    Private m_InvoiceTransID_DLInvoiceLK As LKDLInvoiceViewModel
    Private m_GroupEquipment_GroupEquipmentLK As LKGroupEquipmentViewModel
    Private m_GroupMemberID_GroupMemberLK As LKGroupMemberViewModel
    Private m_VATCode_VATCodeLK As LKVATCodeViewModel

#Region "Properties"

#Region "Group Equipment Order Properties"
    ''' <summary>
    ''' Gets or Sets the cell formatted Goods Value
    ''' </summary>
    Public ReadOnly Property GoodsValue_Formatted() As String
        Get
            ' The user formatting hook gets the first chance to fill this string. Only when the
            ' hook returns False is the built-in currency format used.
            Dim m_GoodsValue_Formatted As String = ""
            If Me.UserGetFormattedValue("GoodsValue", m_GoodsValue_Formatted) = False Then
                ' Without a format provider, "c" uses the current culture's currency symbol and
                ' decimal places. For example, 12.5 under en-GB gives £12.50.
                m_GoodsValue_Formatted = String.Format("{0:c}", Me.GoodsValue)
            End If
            Return m_GoodsValue_Formatted
        End Get
    End Property
    ''' <summary>
    ''' Gets or Sets the Goods Value
    ''' </summary>
    <VSEditor("tblGroupEquipmentOrder", "GoodsValue")>
    Public Property GoodsValue() As Decimal
        Get
            ' The fixed 1 keeps the value non-zero in design mode, so GoodsValue_Visible treats it
            ' as present in grid view.
            If Bootstrapper.IsDesignMode = True Then Return 1
            ' The item model wins over the lookup view model. The lookup is read by field name, so
            ' this string must match the lookup record's field.
            If ItemModel IsNot Nothing Then
                Return ItemModel.GoodsValue
            ElseIf LKGroupEquipmentOrderViewModel IsNot Nothing Then
                Return LKGroupEquipmentOrderViewModel.GetValue(Of Decimal)("GoodsValue")
            End If
            ' With neither source present, Nothing converts to the Decimal default 0, which
            ' GoodsValue_Visible then treats as empty in grid mode.
            Return Nothing
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                ' The old value is captured before the change so that PropertyModified can report
                ' what it replaced.
                Dim cur = ItemModel.GoodsValue
                ' Change notifications fire only when ChangePropertyValue reports a change.
                ' GoodsValue_Formatted is raised as well because its text is derived from this
                ' amount.
                If ChangePropertyValue(Of Decimal)(ItemModel.GoodsValue, value, "GoodsValue") Then
                    RaisePropertyChanged("GoodsValue")
                    RaisePropertyChanged("GoodsValue_Formatted")
                End If
                ' The dirty flags and PropertyModified below run even when the value did not
                ' change, so assigning the same amount still marks the record modified.
                ItemModel.MarkAsModified()
                ' Only attached items were added to the collection's VmList by the constructor, so
                ' only they mark the collection as modified.
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("GoodsValue", cur, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Gets the description for the display of labels
    ''' </summary>
    Public ReadOnly Property GoodsValue_Label() As String
        Get
            Dim m_GoodsValue_Label As String = ""
            ' User-defined label text takes precedence. Otherwise the language table is asked for
            ' the key GoodsValue, with the English text as the default.
            If Me.UserGetLabelDsc("GoodsValue", m_GoodsValue_Label) = False Then
                m_GoodsValue_Label = XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
            End If
            Return m_GoodsValue_Label
        End Get
    End Property
    ''' <summary>
    ''' Gets whether the UI element should be visible or not
    ''' </summary>
    Public ReadOnly Property GoodsValue_Visible() As Boolean
        Get
            ' An explicit Hide or Show from user code wins. Notspecified falls through to the view
            ' mode rules, and any other result ends at the final Return False.
            Select Case Me.UserCodeCheckVisibility("GoodsValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewMode.Grid
                            ' In grid mode a zero amount hides the cell: 0 gives False, while
                            ' 12.50 gives True. Every other view mode shows the cell.
                            If Me.GoodsValue = Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Gets the UI tool tip
    ''' </summary>
    Public ReadOnly Property GoodsValue_ToolTip() As String
        Get
            ' An empty user tooltip falls back to the language string. Nothing also counts as
            ' empty, because VB string comparison treats Nothing as equal to "".
            Dim m_GoodsValue_ToolTip As String = Me.UserDefinedToolTip("GoodsValue")
            If m_GoodsValue_ToolTip = "" Then
                m_GoodsValue_ToolTip = XperiosLanguage.GetLanguageString("GoodsValue_ToolTip", "Enter Goods Value")
            End If
            Return m_GoodsValue_ToolTip
        End Get
    End Property
    ''' <summary>
    ''' Gets or Sets the Group Equipment
    ''' </summary>
    <VSEditor("tblGroupEquipmentOrder", "GroupEquipment")>
    Public Property GroupEquipment() As Guid
        Get
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                ' Same source order as GoodsValue: the model first, then the lookup record's
                ' GroupEquipment field.
                Return ItemModel.GroupEquipment
            ElseIf LKGroupEquipmentOrderViewModel IsNot Nothing Then
                Return LKGroupEquipmentOrderViewModel.GetValue(Of Guid)("GroupEquipment")
            End If
            ' With neither source present, the Guid default is returned.
            Return Nothing
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim cur = ItemModel.GroupEquipment
                If ChangePropertyValue(Of Guid)(ItemModel.GroupEquipment, value, "GroupEquipment") Then
                    ' GroupEquipment_GroupEquipmentLK is raised as well so that the resolved
                    ' equipment entry bound to this key refreshes with it.
                    RaisePropertyChanged("GroupEquipment")
                    RaisePropertyChanged("GroupEquipment_GroupEquipmentLK")
                End If
                ' As with every column setter, the record is marked modified whether or not the
                ' key actually changed.
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("GroupEquipment", cur, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Gets the description for the display of labels
    ''' </summary>
    Public ReadOnly Property GroupEquipment_Label() As String
        Get
            Dim m_GroupEquipment_Label As String = ""
            ' The user label hook goes first; otherwise the language key GroupEquipment is used,
            ' with the English text as the default.
            If Me.UserGetLabelDsc("GroupEquipment", m_GroupEquipment_Label) = False Then
                m_GroupEquipment_Label = XperiosLanguage.GetLanguageString("GroupEquipment", "Group Equipment")
            End If
            Return m_GroupEquipment_Label
        End Get
    End Property
    ''' <summary>
    ''' Gets whether the UI element should be visible or not
    ''' </summary>
    Public ReadOnly Property GroupEquipment_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupEquipment")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Unlike the amount and date columns, this key is shown in grid mode and in
                    ' every other mode when user code gives no ruling.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewMode.Grid
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Gets the UI tool tip
    ''' </summary>
    Public ReadOnly Property GroupEquipment_ToolTip() As String
        Get
            Dim m_GroupEquipment_ToolTip As String = Me.UserDefinedToolTip("GroupEquipment")
            If m_GroupEquipment_ToolTip = "" Then
                m_GroupEquipment_ToolTip = XperiosLanguage.GetLanguageString("GroupEquipment_ToolTip", "Enter Group Equipment")
            End If
            Return m_GroupEquipment_ToolTip
        End Get
    End Property
    ''' <summary>
    ''' Gets or Sets the Group Equipment Order
    ''' </summary>
    <VSEditor("tblGroupEquipmentOrder", "GroupEquipmentOrder")>
    Public Property GroupEquipmentOrder() As Guid
        Get
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.GroupEquipmentOrder
            ElseIf LKGroupEquipmentOrderViewModel IsNot Nothing Then
                ' The lookup stores this record's own key under "ID", not under the property name.
                ' The two sources therefore use different field names for the same value.
                Return LKGroupEquipmentOrderViewModel.GetValue(Of Guid)("ID")
            End If
            Return Nothing
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim cur = ItemModel.GroupEquipmentOrder
                ' Only the property itself is raised, because no other member in this class is
                ' derived from this key.
                If ChangePropertyValue(Of Guid)(ItemModel.GroupEquipmentOrder, value, "GroupEquipmentOrder") Then
                    RaisePropertyChanged("GroupEquipmentOrder")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("GroupEquipmentOrder", cur, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Gets the description for the display of labels
    ''' </summary>
    Public ReadOnly Property GroupEquipmentOrder_Label() As String
        Get
            Dim m_GroupEquipmentOrder_Label As String = ""
            If Me.UserGetLabelDsc("GroupEquipmentOrder", m_GroupEquipmentOrder_Label) = False Then
                m_GroupEquipmentOrder_Label = XperiosLanguage.GetLanguageString("GroupEquipmentOrder", "Group Equipment Order")
            End If
            Return m_GroupEquipmentOrder_Label
        End Get
    End Property
    ''' <summary>
    ''' Gets whether the UI element should be visible or not
    ''' </summary>
    Public ReadOnly Property GroupEquipmentOrder_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupEquipmentOrder")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewMode.Grid
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Gets the UI tool tip
    ''' </summary>
    Public ReadOnly Property GroupEquipmentOrder_ToolTip() As String
        Get
            Dim m_GroupEquipmentOrder_ToolTip As String = Me.UserDefinedToolTip("GroupEquipmentOrder")
            If m_GroupEquipmentOrder_ToolTip = "" Then
                m_GroupEquipmentOrder_ToolTip = XperiosLanguage.GetLanguageString("GroupEquipmentOrder_ToolTip", "Enter Group Equipment Order")
            End If
            Return m_GroupEquipmentOrder_ToolTip
        End Get
    End Property
    ''' <summary>
    ''' Gets or Sets the Group Member ID
    ''' </summary>
    <VSEditor("tblGroupEquipmentOrder", "GroupMemberID")>
    Public Property GroupMemberID() As Guid
        Get
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.GroupMemberID
            ElseIf LKGroupEquipmentOrderViewModel IsNot Nothing Then
                ' The lookup field name matches the property name here, unlike
                ' GroupEquipmentOrder.
                Return LKGroupEquipmentOrderViewModel.GetValue(Of Guid)("GroupMemberID")
            End If
            Return Nothing
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim cur = ItemModel.GroupMemberID
                If ChangePropertyValue(Of Guid)(ItemModel.GroupMemberID, value, "GroupMemberID") Then
                    RaisePropertyChanged("GroupMemberID")
                    ' The resolved member lookup entry depends on this key, so it is refreshed
                    ' together with it.
                    RaisePropertyChanged("GroupMemberID_GroupMemberLK")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                ' The previous member key is reported as the old value, even when
                ' ChangePropertyValue found no difference.
                PropertyModified("GroupMemberID", cur, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Gets the description for the display of labels
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Label() As String
        Get
            Dim m_GroupMemberID_Label As String = ""
            If Me.UserGetLabelDsc("GroupMemberID", m_GroupMemberID_Label) = False Then
                m_GroupMemberID_Label = XperiosLanguage.GetLanguageString("GroupMemberID", "Group Member ID")
            End If
            Return m_GroupMemberID_Label
        End Get
    End Property
    ''' <summary>
    ''' Gets whether the UI element should be visible or not
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupMemberID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewMode.Grid
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Gets the UI tool tip
    ''' </summary>
    Public ReadOnly Property GroupMemberID_ToolTip() As String
        Get
            Dim m_GroupMemberID_ToolTip As String = Me.UserDefinedToolTip("GroupMemberID")
            If m_GroupMemberID_ToolTip = "" Then
                m_GroupMemberID_ToolTip = XperiosLanguage.GetLanguageString("GroupMemberID_ToolTip", "Enter Group Member ID")
            End If
            Return m_GroupMemberID_ToolTip
        End Get
    End Property
    ''' <summary>
    ''' Gets or Sets the Invoice Trans ID
    ''' </summary>
    <VSEditor("tblGroupEquipmentOrder", "InvoiceTransID")>
    Public Property InvoiceTransID() As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                ' An empty nullable is returned as Nothing explicitly, so callers see no value
                ' rather than a default Guid.
                If ItemModel.InvoiceTransID.HasValue = True Then
                    Return ItemModel.InvoiceTransID
                Else
                    Return Nothing
                End If
            ElseIf LKGroupEquipmentOrderViewModel IsNot Nothing Then
                ' The lookup read uses Guid? so that a record without an invoice stays Nothing
                ' instead of becoming a default key.
                Return LKGroupEquipmentOrderViewModel.GetValue(Of Guid?)("InvoiceTransID")
            End If
            Return Nothing
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim cur = ItemModel.InvoiceTransID
                If ChangePropertyValue(Of Guid?)(ItemModel.InvoiceTransID, value, "InvoiceTransID") Then
                    ' Visibility depends on whether a key exists, and the DLInvoice lookup entry
                    ' and its TransNo are derived from the key, so all four are raised together.
                    RaisePropertyChanged("InvoiceTransID")
                    RaisePropertyChanged("InvoiceTransID_Visible")
                    RaisePropertyChanged("InvoiceTransID_DLInvoiceLK")
                    RaisePropertyChanged("InvoiceTransID_TransNo")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("InvoiceTransID", cur, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Gets the description for the display of labels
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_Label() As String
        Get
            Dim m_InvoiceTransID_Label As String = ""
            If Me.UserGetLabelDsc("InvoiceTransID", m_InvoiceTransID_Label) = False Then
                m_InvoiceTransID_Label = XperiosLanguage.GetLanguageString("InvoiceTransID", "Invoice Trans ID")
            End If
            Return m_InvoiceTransID_Label
        End Get
    End Property
    ''' <summary>
    ''' Show as a boolean, removing the awkward grid display shutter
    ''' </summary>
    Public Property InvoiceTransID_IsChecked() As Boolean
        Get
            ' Checked simply means that an invoice key is present.
            Return Me.InvoiceTransID.HasValue
        End Get
        Set(value As Boolean)
            ' The prior HasValue is captured so PropertyModified can report the state before the
            ' assignment.
            Dim tmp = Me.InvoiceTransID.HasValue
            ' Unchecking clears the key through the InvoiceTransID setter, which does its own
            ' notification and dirty marking. Checking leaves the key untouched, so the box reads
            ' back False if no key existed.
            If Not value Then Me.InvoiceTransID = Nothing
            ' These notifications and PropertyModified run on every assignment, including
            ' assignments that change nothing.
            RaisePropertyChanged("InvoiceTransID_IsChecked")
            RaisePropertyChanged("InvoiceTransID_Visible")
            PropertyModified("InvoiceTransID_IsChecked", tmp, True)
        End Set
    End Property
    ''' <summary>
    ''' Gets whether the UI element should be visible or not
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewMode.Grid
                            ' In grid mode, a row without an invoice key hides the cell.
                            If Me.InvoiceTransID Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Gets the UI tool tip
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_ToolTip() As String
        Get
            Dim m_InvoiceTransID_ToolTip As String = Me.UserDefinedToolTip("InvoiceTransID")
            If m_InvoiceTransID_ToolTip = "" Then
                m_InvoiceTransID_ToolTip = XperiosLanguage.GetLanguageString("InvoiceTransID_ToolTip", "Enter Invoice Trans ID")
            End If
            Return m_InvoiceTransID_ToolTip
        End Get
    End Property
    ''' <summary>
    ''' Gets or Sets the cell formatted Order Date
    ''' </summary>
    Public ReadOnly Property OrderDate_Formatted() As String
        Get
            Dim m_OrderDate_Formatted As String = ""
            If Me.UserGetFormattedValue("OrderDate", m_OrderDate_Formatted) = False Then
                ' Uses the UI culture for the abbreviated month name and a two-digit year.
                ' GoodsValue_Formatted, by contrast, formats with the current culture.
                m_OrderDate_Formatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.OrderDate)
            End If
            Return m_OrderDate_Formatted
        End Get
    End Property
    ''' <summary>
    ''' Gets or Sets the Order Date
    ''' </summary>
    <VSEditor("tblGroupEquipmentOrder", "OrderDate")>
    Public Property OrderDate() As Date
        Get
            ' Design mode returns a fixed date, so OrderDate_Visible sees a non-default value.
            If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.OrderDate
            ElseIf LKGroupEquipmentOrderViewModel IsNot Nothing Then
                Return LKGroupEquipmentOrderViewModel.GetValue(Of Date)("OrderDate")
            End If
            ' Nothing becomes the Date default, Date.MinValue, which OrderDate_Visible treats as
            ' no date in grid mode.
            Return Nothing
        End Get
        Set(value As Date)
            If ItemModel IsNot Nothing Then
                Dim cur = ItemModel.OrderDate
                If ChangePropertyValue(Of Date)(ItemModel.OrderDate, value, "OrderDate") Then
                    RaisePropertyChanged("OrderDate")
                    ' The formatted text is derived from the date, so it is raised alongside it.
                    RaisePropertyChanged("OrderDate_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                ' The old date is reported to PropertyModified after the model and flags are
                ' updated.
                PropertyModified("OrderDate", cur, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Gets the description for the display of labels
    ''' </summary>
    Public ReadOnly Property OrderDate_Label() As String
        Get
            Dim m_OrderDate_Label As String = ""
            If Me.UserGetLabelDsc("OrderDate", m_OrderDate_Label) = False Then
                m_OrderDate_Label = XperiosLanguage.GetLanguageString("OrderDate", "Order Date")
            End If
            Return m_OrderDate_Label
        End Get
    End Property
    ''' <summary>
    ''' Gets whether the UI element should be visible or not
    ''' </summary>
    Public ReadOnly Property OrderDate_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("OrderDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewMode.Grid
                            ' Comparing with Nothing matches only the default Date value, so any
                            ' real date shows in grid mode.
                            If Me.OrderDate = Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Gets the UI tool tip
    ''' </summary>
    Public ReadOnly Property OrderDate_ToolTip() As String
        Get
            Dim m_OrderDate_ToolTip As String = Me.UserDefinedToolTip("OrderDate")
            If m_OrderDate_ToolTip = "" Then
                m_OrderDate_ToolTip = XperiosLanguage.GetLanguageString("OrderDate_ToolTip", "Enter Order Date")
            End If
            Return m_OrderDate_ToolTip
        End Get
    End Property
    ''' <summary>
    ''' Gets or Sets the Qty
    ''' </summary>
    <VSEditor("tblGroupEquipmentOrder", "Qty")>
    Public Property Qty() As Integer
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.Qty
            ElseIf LKGroupEquipmentOrderViewModel IsNot Nothing Then
                Return LKGroupEquipmentOrderViewModel.GetValue(Of Integer)("Qty")
            End If
            ' Nothing converts to the Integer default 0, the same value the grid visibility rule
            ' hides.
            Return Nothing
        End Get
        Set(value As Integer)
            If ItemModel IsNot Nothing Then
                Dim cur = ItemModel.Qty
                ' Only Qty is raised, because no formatted or derived property depends on it.
                If ChangePropertyValue(Of Integer)(ItemModel.Qty, value, "Qty") Then
                    RaisePropertyChanged("Qty")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("Qty", cur, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Gets the description for the display of labels
    ''' </summary>
    Public ReadOnly Property Qty_Label() As String
        Get
            Dim m_Qty_Label As String = ""
            If Me.UserGetLabelDsc("Qty", m_Qty_Label) = False Then
                m_Qty_Label = XperiosLanguage.GetLanguageString("Qty", "Qty")
            End If
            Return m_Qty_Label
        End Get
    End Property
    ''' <summary>
    ''' Gets whether the UI element should be visible or not
    ''' </summary>
    Public ReadOnly Property Qty_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Qty")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewMode.Grid
                            ' In grid mode a quantity of 0 hides the cell. Negative quantities are
                            ' non-zero and therefore show.
                            If Me.Qty = Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Gets the UI tool tip
    ''' </summary>
    Public ReadOnly Property Qty_ToolTip() As String
        Get
            Dim m_Qty_ToolTip As String = Me.UserDefinedToolTip("Qty")
            If m_Qty_ToolTip = "" Then
                m_Qty_ToolTip = XperiosLanguage.GetLanguageString("Qty_ToolTip", "Enter Qty")
            End If
            Return m_Qty_ToolTip
        End Get
    End Property
    ''' <summary>
    ''' Gets or Sets the Size
    ''' </summary>
    <VSEditor("tblGroupEquipmentOrder", "Size", MaxLength:=10)>
    Public Property Size() As String
        Get
            ' Design mode shows placeholder text, so the cell is non-empty and visible in grid
            ' mode.
            If Bootstrapper.IsDesignMode = True Then Return "(Size Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.Size
            ElseIf LKGroupEquipmentOrderViewModel IsNot Nothing Then
                Return LKGroupEquipmentOrderViewModel.GetValue(Of String)("Size")
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing value is ignored entirely: the size is not cleared, and no dirty flags
            ' change. An empty string is accepted and stored like any other text.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim cur = ItemModel.Size
                ' The old text is captured before the change for PropertyModified; a notification
                ' fires only on a reported difference.
                If ChangePropertyValue(Of String)(ItemModel.Size, value, "Size") Then
                    RaisePropertyChanged("Size")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("Size", cur, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Gets the description for the display of labels
    ''' </summary>
    Public ReadOnly Property Size_Label() As String
        Get
            Dim m_Size_Label As String = ""
            If Me.UserGetLabelDsc("Size", m_Size_Label) = False Then
                m_Size_Label = XperiosLanguage.GetLanguageString("Size", "Size")
            End If
            Return m_Size_Label
        End Get
    End Property
    ''' <summary>
    ''' Gets whether the UI element should be visible or not
    ''' </summary>
    Public ReadOnly Property Size_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Size")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewMode.Grid
                            ' VB string equality treats Nothing and "" alike, so an empty size and
                            ' a missing one both hide the cell in grid mode.
                            If Me.Size = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Gets the UI tool tip
    ''' </summary>
    Public ReadOnly Property Size_ToolTip() As String
        Get
            Dim m_Size_ToolTip As String = Me.UserDefinedToolTip("Size")
            If m_Size_ToolTip = "" Then
                m_Size_ToolTip = XperiosLanguage.GetLanguageString("Size_ToolTip", "Enter Size")
            End If
            Return m_Size_ToolTip
        End Get
    End Property
    ''' <summary>
    ''' Gets or Sets the VATCode
    ''' </summary>
    <VSEditor("tblGroupEquipmentOrder", "VATCode")>
    Public Property VATCode() As Guid
        Get
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.VATCode
            ElseIf LKGroupEquipmentOrderViewModel IsNot Nothing Then
                ' The model comes first, then the lookup record's VATCode field.
                Return LKGroupEquipmentOrderViewModel.GetValue(Of Guid)("VATCode")
            End If
            Return Nothing
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim cur = ItemModel.VATCode
                If ChangePropertyValue(Of Guid)(ItemModel.VATCode, value, "VATCode") Then
                    RaisePropertyChanged("VATCode")
                    ' The resolved VAT lookup entry depends on this key, so it is refreshed with
                    ' it.
                    RaisePropertyChanged("VATCode_VATCodeLK")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("VATCode", cur, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Gets the description for the display of labels
    ''' </summary>
    Public ReadOnly Property VATCode_Label() As String
        Get
            Dim m_VATCode_Label As String = ""
            If Me.UserGetLabelDsc("VATCode", m_VATCode_Label) = False Then
                m_VATCode_Label = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return m_VATCode_Label
        End Get
    End Property
    ''' <summary>
    ''' Gets whether the UI element should be visible or not
    ''' </summary>
    Public ReadOnly Property VATCode_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The VAT code is shown in grid mode and in every other mode when user code
                    ' does not decide.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewMode.Grid
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Gets the UI tool tip
    ''' </summary>
    Public ReadOnly Property VATCode_ToolTip() As String
        Get
            Dim m_VATCode_ToolTip As String = Me.UserDefinedToolTip("VATCode")
            If m_VATCode_ToolTip = "" Then
                m_VATCode_ToolTip = XperiosLanguage.GetLanguageString("VATCode_ToolTip", "Enter VATCode")
            End If
            Return m_VATCode_ToolTip
        End Get
    End Property

#End Region

#Region "Look Up Properties"

    Public ReadOnly Property LKGroupEquipmentOrderViewModel() As LKGroupEquipmentOrderViewModel
        Get
            ' Casts the base lookup view model. Nothing gives Nothing, which sends column getters
            ' without an item model to their type defaults, and a lookup of another type makes
            ' this throw.
            Return CType(Me.LKViewModel, LKGroupEquipmentOrderViewModel)
        End Get
    End Property
    ''' <summary>
    ''' Default is to return what ever the parent returns. Override to a specific class as necessary
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            ' Items without a collection have no root. Otherwise the root is whatever the
            ' collection reports.
            If Me.ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return Me.ParentCollection.RootViewModel
            End If
        End Get
    End Property
    Public Sub New(ParentCollection As GroupEquipmentOrderViewModelCollection, Attach As Boolean, ItemModel As Core.IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)
        ' Parent, model, lookup and attach state are all assigned before InitialiseViewModel, so
        ' the base initialisation runs with them in place.
        Me.ParentListCollection = ParentCollection
        ' The null-conditional lets a Nothing collection through, which leaves ParentViewModel as
        ' Nothing.
        Me.ParentViewModel = ParentCollection?.ParentViewModel
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        MyBase.ComplexViewModel = ComplexViewModel
        ' Attaching needs a non-Nothing collection, because VmList is reached without a null
        ' check. A detached item is never added and never sets the collection's Modified flag.
        If Attach Then
            Me.ParentCollection.VmList.Add(Me)
        End If
        ' Set before InitialiseViewModel so the item type description is available during base
        ' initialisation.
        Me.ItemTypeDsc = "GroupEquipmentOrders"
        Me.InitialiseViewModel()
    End Sub
    Protected Overrides Sub InitLookupViewModel()
        ' Builds an empty lookup view model with a fresh lookup model and replaces whatever
        ' LKViewModel was held before.
        Dim vm As New LKGroupEquipmentOrderViewModel With {.LKGroupEquipmentOrderModel = New Models.LKGroupEquipmentOrderModel}
        Me.LKViewModel = vm
    End Sub
    Public Property GroupEquipmentLK() As Generic.List(Of LKGroupEquipmentViewModel)
        Get
            ' The parent's list wins, so all items in one collection read the same equipment list.
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.GroupEquipmentLK
            End If
            Return m_GroupEquipmentLK
        End Get
        Set(value As Generic.List(Of LKGroupEquipmentViewModel))
            ' The setter updates only the local field, so while a parent collection exists, the
            ' getter keeps returning the collection's list. GroupEquipment is raised so that bound
            ' selectors re-resolve against the new list.
            If ChangePropertyValue(Of Generic.List(Of LKGroupEquipmentViewModel))(m_GroupEquipmentLK, value, "") Then
                RaisePropertyChanged("GroupEquipment")
            End If
        End Set
    End Property
    Public ReadOnly Property AvailableGroupEquipmentLK() As Generic.List(Of LKGroupEquipmentViewModel)
        Get
            ' A list from GetAvailableLK takes precedence and is copied into a new list by ToList.
            ' Otherwise the full list is passed through FilterLookup with the column name, and
            ' Nothing is returned when no list exists.
            Dim l = Me.GetAvailableLK(Of LKGroupEquipmentViewModel)()
            If l IsNot Nothing Then Return l.ToList
            If GroupEquipmentLK IsNot Nothing Then Return FilterLookup(Of LKGroupEquipmentViewModel)("GroupEquipment", GroupEquipmentLK)
            Return Nothing
        End Get
    End Property
    Public Property VATCodeLK() As Generic.List(Of LKVATCodeViewModel)
        Get
            ' As with equipment, the collection's shared VAT list is preferred, and the local
            ' field is read only without a collection.
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.VATCodeLK
            End If
            Return m_VATCodeLK
        End Get
        Set(value As Generic.List(Of LKVATCodeViewModel))
            ' Only the local field changes here; VATCode is raised so that bound selectors refresh
            ' against the list.
            If ChangePropertyValue(Of Generic.List(Of LKVATCodeViewModel))(m_VATCodeLK, value, "") Then
                RaisePropertyChanged("VATCode")
            End If
        End Set
    End Property
    Public ReadOnly Property AvailableVATCodeLK() As Generic.List(Of LKVATCodeViewModel)
        Get
            ' Same precedence as AvailableGroupEquipmentLK: available entries first, then the
            ' filtered full VAT list, and otherwise Nothing.
            Dim l = Me.GetAvailableLK(Of LKVATCodeViewModel)()
            If l IsNot Nothing Then Return l.ToList
            If VATCodeLK IsNot Nothing Then Return FilterLookup(Of LKVATCodeViewModel)("VATCode", VATCodeLK)
            Return Nothing
        End Get
    End Property


    ''' <summary>
    ''' Retrieves the Trans No for the chosen Invoice Trans ID
    ''' </summary>
    <VSEditor("tblDLInvoice", "TransNo")>
    Public ReadOnly Property InvoiceTransID_TransNo() As Integer
        Get
            ' Design mode returns a fixed transaction number instead of resolving a lookup.
            If Bootstrapper.IsDesignMode Then Return 1
            ' With no resolved invoice entry, Nothing becomes 0, so a missing invoice and a
            ' transaction number of 0 read the same.
            If Me.InvoiceTransID_DLInvoiceLK Is Nothing Then
                Return Nothing
            Else
                Return Me.InvoiceTransID_DLInvoiceLK.TransNo
            End If
        End Get
    End Property
    ''' <summary>
    ''' Gets the description for the display of labels
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_TransNo_Label() As String
        Get
            Dim m_TransNo_Label As String = ""
            ' The user label hook is asked with the full property name, but the language fallback
            ' uses the shorter key TransNo.
            If Me.UserGetLabelDsc("InvoiceTransID_TransNo", m_TransNo_Label) = False Then
                m_TransNo_Label = XperiosLanguage.GetLanguageString("TransNo", "Trans No")
            End If
            Return m_TransNo_Label
        End Get
    End Property

#End Region

#End Region

End Class
