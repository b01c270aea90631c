' Wraps one group equipment order record for data binding. Outside design mode, each editable
' field reads from the loaded ItemModel, falls back to the lookup view model when no model is
' loaded, and writes back through a setter that raises change notifications and flags the item as
' modified, and its collection too when attached. Around each editable field sit _Label, _Visible,
' _ToolTip and sometimes _Formatted properties, which first consult the user-code hooks and only
' then apply built-in text and View-mode emptiness rules. Read-only GroupMemberID_,
' GroupEquipment_ and InvoiceTransID_ properties resolve a cached lookup: member and equipment
' from lists shared through ParentCollection or filled by LoadLookups, and invoices from a proxy
' request started in the background. GetItem reads the record through GroupEquipmentOrderProxy and
' refreshes every binding, and Save runs checks, user hooks and the update before UpdateLKData
' pushes sync data.
#Region "Imports statements"
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports System.Collections.ObjectModel
Imports System.Threading

#End Region


Partial Public Class GroupEquipmentOrderViewModel
    Inherits Tortenix.Core.ViewModels.ListModifyItemBaseViewModel

#Region "General"
    ''' <summary>
    ''' Backing field for ParentCollection. It stays Nothing for a free-standing order, and that is
    ''' the test the parent accessors, the lookup list getters and GetItem use to decide whether to
    ''' rely on the collection or on this instance's own data.
    ''' </summary>
    Private m_ParentCollection As GroupEquipmentOrderViewModelCollection

    ''' <summary>
    ''' Hides the base property with the specific collection type, so callers reach members such as
    ''' vmList, GroupMemberLK and ParentRecordCardViewModel without a cast. The constructor sets it
    ''' before attaching the item, because the attach step adds to this collection.
    ''' </summary>
    Public Shadows Property ParentCollection() As GroupEquipmentOrderViewModelCollection
        Get
            Return m_ParentCollection
        End Get
        Set(value As GroupEquipmentOrderViewModelCollection)
            ' Only a real change is announced. The base ParentListCollection is kept pointing at
            ' the same collection because this Shadows property hides the base one.
            If ChangePropertyValue(Of GroupEquipmentOrderViewModelCollection)(m_ParentCollection, value, "") Then
                RaisePropertyChanged("ParentCollection")
                MyBase.ParentListCollection = value
            End If
        End Set
    End Property

    'ItemModel just type cast to the specific type for this lo level model
    Public Shadows Property ItemModel() As GroupEquipmentOrderModel
        Get
            ' CType throws InvalidCastException if ItemModelBase holds a model of another type. A
            ' Nothing base value passes through as Nothing, which the getters below test for.
            Return CType(MyBase.ItemModelBase, GroupEquipmentOrderModel)
        End Get
        Set(value As GroupEquipmentOrderModel)
            ' The assignment goes straight to the base, so this property adds no change
            ' notification of its own.
            MyBase.ItemModelBase = value
        End Set
    End Property
#End Region


#Region "GroupEquipmentOrder"
    '
    <VSEditor("tblGroupEquipmentOrder", "GroupEquipmentOrder")>
    Public Property GroupEquipmentOrder() As Guid
        Get
            ' All field getters follow the same order. Design mode returns a fixed value without
            ' touching ItemModel or the lookup. Otherwise the loaded model wins, and only without
            ' one is the value read from the lookup view model by column name.
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Not ItemModel Is Nothing Then
                Return ItemModel.GroupEquipmentOrder
            ElseIf Not LKGroupEquipmentOrderViewModel Is Nothing Then
                ' The key is read from the lookup's "ID" column, not from a column named
                ' GroupEquipmentOrder as the other fields' names would suggest.
                Return LKGroupEquipmentOrderViewModel.GetValue(Of Guid)("ID")
            Else
                ' Guid is a value type, so Nothing here yields its default value rather than null.
                ' The same holds for the Date, Integer, Decimal and Single getters below.
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            ' All setters read ItemModel first, so they require a loaded model; there is no lookup
            ' fallback on write. The previous value is captured before ChangePropertyValue so that
            ' PropertyModified receives the old value.
            Dim prevValue As Guid = ItemModel.GroupEquipmentOrder
            If ChangePropertyValue(Of Guid)(ItemModel.GroupEquipmentOrder, value, "GroupEquipmentOrder") Then
                RaisePropertyChanged("GroupEquipmentOrder")
            End If
            ' These marking steps run whether or not the value actually changed, so assigning the
            ' current value still flags the item as modified, and also its collection when the
            ' item is attached.
            ItemModel.MarkAsModified()

            ' When Attached is True, ParentCollection is expected to be set, as the constructor
            ' arranges when it attaches. A detached item flags only its own Modified and the
            ' model.
            If Me.Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            ' PropertyModified is called last, after every modified flag is set.
            PropertyModified("GroupEquipmentOrder", prevValue, True)
        End Set
    End Property
    '
#End Region

#Region "GroupEquipmentOrder GUI Bindings"
    ''' <summary>
    ''' The label is computed on every read and never cached, so a change in the user hook or in the
    ''' text source shows up on the next read.
    ''' </summary>
    Public ReadOnly Property GroupEquipmentOrder_Label() As String
        Get
            ' S is handed to UserGetLabelDsc. When that call returns True, whatever it left in S
            ' becomes the label, and only a False result replaces S with the text lookup.
            Dim S As String = ""
            ' A user-defined label wins. Otherwise EnsembleViewModel.GetTextString is asked with
            ' the field key and a readable default text.
            If Not UserGetLabelDsc("GroupEquipmentOrder", S) Then S = EnsembleViewModel.GetTextString("GroupEquipmentOrder", "Group Equipment Order")
            Return S
        End Get
    End Property
    Public ReadOnly Property GroupEquipmentOrder_Visible() As Boolean
        Get
            ' The visibility rules work as follows. A user override to hide or show wins. With no
            ' override, this field is shown in every mode. Any other override result hides it.
            Select Case UserCodeCheckVisibility("GroupEquipmentOrder")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Default
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Unlike the label, the tooltip has no text-lookup step. The fallback hint is a fixed English
    ''' string built from the property name.
    ''' </summary>
    Public ReadOnly Property GroupEquipmentOrder_ToolTip() As String
        Get
            Dim S As String = UserDefinedToolTip("GroupEquipmentOrder")
            ' VB treats Nothing as equal to "", so a null override also falls back to the built-in
            ' hint.
            If S = "" Then S = "Enter GroupEquipmentOrder"
            Return S
        End Get
    End Property
#End Region

#Region "GroupMemberID"
    '
    <VSEditor("tblGroupEquipmentOrder", "GroupMemberID")>
    Public Property GroupMemberID() As Guid
        Get
            ' The getter resolves in the same order as GroupEquipmentOrder, except that the lookup
            ' column read here is GroupMemberID itself rather than ID.
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Not ItemModel Is Nothing Then
                Return ItemModel.GroupMemberID
            ElseIf Not LKGroupEquipmentOrderViewModel Is Nothing Then
                Return LKGroupEquipmentOrderViewModel.GetValue(Of Guid)("GroupMemberID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            Dim prevValue As Guid = ItemModel.GroupMemberID
            ' The GroupMemberID_GroupMemberLK setter writes through this property when a different
            ' member is picked, so a pick from the member list runs this whole sequence, including
            ' PropertyModified.
            If ChangePropertyValue(Of Guid)(ItemModel.GroupMemberID, value, "GroupMemberID") Then
                ' Only GroupMemberID is announced. GroupMemberID_DisplayName and the other joined
                ' member fields are not raised here; on their next read they see that the cached
                ' lookup's ID differs and search the list again.
                RaisePropertyChanged("GroupMemberID")
            End If
            ItemModel.MarkAsModified()

            If Me.Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified("GroupMemberID", prevValue, True)
        End Set
    End Property
    '
#End Region

#Region "GroupMemberID GUI Bindings"
    ''' <summary>
    ''' The default label text is Group Member ID. The same key, GroupMemberID, feeds both the user
    ''' override and the text lookup.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Label() As String
        Get
            Dim S As String = ""
            If Not UserGetLabelDsc("GroupMemberID", S) Then S = EnsembleViewModel.GetTextString("GroupMemberID", "Group Member ID")
            Return S
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Show
                    Return True
                ' GroupMemberID has no emptiness test, so the Default case shows it in every mode
                ' and only a user override can hide it.
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Default
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_ToolTip() As String
        Get
            Dim S As String = UserDefinedToolTip("GroupMemberID")
            If S = "" Then S = "Enter GroupMemberID"
            Return S
        End Get
    End Property
#End Region

#Region "GroupEquipment"
    '
    <VSEditor("tblGroupEquipmentOrder", "GroupEquipment")>
    Public Property GroupEquipment() As Guid
        Get
            ' This getter resolves like GroupMemberID, with the lookup column named
            ' GroupEquipment.
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Not ItemModel Is Nothing Then
                Return ItemModel.GroupEquipment
            ElseIf Not LKGroupEquipmentOrderViewModel Is Nothing Then
                Return LKGroupEquipmentOrderViewModel.GetValue(Of Guid)("GroupEquipment")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            Dim prevValue As Guid = ItemModel.GroupEquipment
            ' The GroupEquipment_GroupEquipmentLK setter writes through this property when a
            ' different equipment entry is picked.
            If ChangePropertyValue(Of Guid)(ItemModel.GroupEquipment, value, "GroupEquipment") Then
                ' As with GroupMemberID, the joined GroupEquipment_ fields and
                ' GroupEquipment_DisplayName are not announced here; they re-resolve on their next
                ' read.
                RaisePropertyChanged("GroupEquipment")
            End If
            ItemModel.MarkAsModified()

            If Me.Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified("GroupEquipment", prevValue, True)
        End Set
    End Property
    '
#End Region

#Region "GroupEquipment GUI Bindings"
    Public ReadOnly Property GroupEquipment_Label() As String
        Get
            Dim S As String = ""
            ' The default text Group Equipment is also the default for
            ' GroupEquipment_GroupEquipmentDsc_Label, although that label uses a different key.
            If Not UserGetLabelDsc("GroupEquipment", S) Then S = EnsembleViewModel.GetTextString("GroupEquipment", "Group Equipment")
            Return S
        End Get
    End Property
    Public ReadOnly Property GroupEquipment_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupEquipment")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Default
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property GroupEquipment_ToolTip() As String
        Get
            Dim S As String = UserDefinedToolTip("GroupEquipment")
            If S = "" Then S = "Enter GroupEquipment"
            Return S
        End Get
    End Property
#End Region

#Region "OrderDate"
    '
    Public ReadOnly Property OrderDate_Formatted() As String
        Get
            ' S starts empty, but for OrderDate the fallback formatting always assigns it, so the
            ' result is empty only when the user hook returns True and leaves S empty.
            Dim S As String = ""
            ' The pattern gives a two-digit day, the abbreviated month name from the UI culture,
            ' and a two-digit year. OrderDate is always formatted, so a default date is rendered
            ' rather than left blank.
            If Not UserGetFormattedValue("OrderDate", S) Then S = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", OrderDate)
            Return S
        End Get
    End Property
    <VSEditor("tblGroupEquipmentOrder", "OrderDate")>
    Public Property OrderDate() As Date
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf Not ItemModel Is Nothing Then
                Return ItemModel.OrderDate
            ElseIf Not LKGroupEquipmentOrderViewModel Is Nothing Then
                Return LKGroupEquipmentOrderViewModel.GetValue(Of Date)("OrderDate")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date)
            ' Date is a value type, so prevValue holds a copy that ChangePropertyValue cannot
            ' alter; PropertyModified therefore receives the date as it was before the assignment.
            Dim prevValue As Date = ItemModel.OrderDate
            If ChangePropertyValue(Of Date)(ItemModel.OrderDate, value, "OrderDate") Then
                RaisePropertyChanged("OrderDate")
                ' OrderDate_Formatted is built from OrderDate, so it is raised alongside it.
                ' OrderDate_Visible also reads OrderDate in View mode but is not raised here.
                RaisePropertyChanged("OrderDate_Formatted")
            End If
            ItemModel.MarkAsModified()

            If Me.Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified("OrderDate", prevValue, True)
        End Set
    End Property
    '
#End Region

#Region "OrderDate GUI Bindings"
    Public ReadOnly Property OrderDate_Label() As String
        Get
            Dim S As String = ""
            If Not UserGetLabelDsc("OrderDate", S) Then S = EnsembleViewModel.GetTextString("OrderDate", "Order Date")
            Return S
        End Get
    End Property
    Public ReadOnly Property OrderDate_Visible() As Boolean
        Get
            ' For fields with an emptiness test, only View mode hides empty values. Other modes
            ' show them so they can be filled in.
            Select Case UserCodeCheckVisibility("OrderDate")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Default
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        ' Comparing a Date with Nothing tests for the default Date value, which is
                        ' also what the getter returns when neither a model nor a lookup is
                        ' available.
                        If OrderDate = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property OrderDate_ToolTip() As String
        Get
            Dim S As String = UserDefinedToolTip("OrderDate")
            If S = "" Then S = "Enter OrderDate"
            Return S
        End Get
    End Property
#End Region

#Region "Size"
    '
    <VSEditor("tblGroupEquipmentOrder", "Size", MaxLength:=10)>
    Public Property Size() As String
        Get
            ' Design mode returns a bracketed placeholder so a designer shows visible text.
            ' Several other string fields in this class follow the same (Name Value) style.
            If Bootstrapper.isDesignMode Then
                Return "(Size Value)"
            ElseIf Not ItemModel Is Nothing Then
                ' Neither the getter nor the setter checks length. MaxLength:=10 on the VSEditor
                ' attribute is the only place the limit appears in this class.
                Return ItemModel.Size
            ElseIf Not LKGroupEquipmentOrderViewModel Is Nothing Then
                Return LKGroupEquipmentOrderViewModel.GetValue(Of String)("Size")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing assignment is ignored outright: Size keeps its value and nothing is marked
            ' modified. To clear the size, assign an empty string.
            If value Is Nothing Then Exit Property
            Dim prevValue As String = ItemModel.Size
            If ChangePropertyValue(Of String)(ItemModel.Size, value, "Size") Then
                ' Size has no _Formatted property, so only Size itself is announced.
                RaisePropertyChanged("Size")
            End If
            ItemModel.MarkAsModified()

            If Me.Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified("Size", prevValue, True)
        End Set
    End Property
    '
#End Region

#Region "Size GUI Bindings"
    Public ReadOnly Property Size_Label() As String
        Get
            Dim S As String = ""
            If Not UserGetLabelDsc("Size", S) Then S = EnsembleViewModel.GetTextString("Size", "Size")
            Return S
        End Get
    End Property
    Public ReadOnly Property Size_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Size")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Default
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        ' In VB an empty string compares equal to Nothing, so both a null and an
                        ' empty Size hide the field in View mode.
                        If Size = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Size_ToolTip() As String
        Get
            Dim S As String = UserDefinedToolTip("Size")
            If S = "" Then S = "Enter Size"
            Return S
        End Get
    End Property
#End Region

#Region "Qty"
    '
    <VSEditor("tblGroupEquipmentOrder", "Qty")>
    Public Property Qty() As Integer
        Get
            ' Design mode shows 1. Every numeric field in this class uses 1 as its design value.
            If Bootstrapper.isDesignMode Then
                Return 1
            ElseIf Not ItemModel Is Nothing Then
                Return ItemModel.Qty
            ElseIf Not LKGroupEquipmentOrderViewModel Is Nothing Then
                Return LKGroupEquipmentOrderViewModel.GetValue(Of Integer)("Qty")
            Else
                ' Nothing converts to 0 for an Integer, so with neither a model nor a lookup Qty
                ' reads 0, and Qty_Visible hides it in View mode.
                Return Nothing
            End If
        End Get
        Set(value As Integer)
            ' Qty has no formatted counterpart, and nothing in this class derives GoodsValue from
            ' it, so a new quantity raises only Qty.
            Dim prevValue As Integer = ItemModel.Qty
            If ChangePropertyValue(Of Integer)(ItemModel.Qty, value, "Qty") Then
                RaisePropertyChanged("Qty")
            End If
            ItemModel.MarkAsModified()

            If Me.Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified("Qty", prevValue, True)
        End Set
    End Property
    '
#End Region

#Region "Qty GUI Bindings"
    Public ReadOnly Property Qty_Label() As String
        Get
            Dim S As String = ""
            If Not UserGetLabelDsc("Qty", S) Then S = EnsembleViewModel.GetTextString("Qty", "Qty")
            Return S
        End Get
    End Property
    Public ReadOnly Property Qty_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Qty")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Default
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode a zero quantity hides the field. Other modes always show it
                        ' so it can be entered.
                        If Qty = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Qty_ToolTip() As String
        Get
            Dim S As String = UserDefinedToolTip("Qty")
            If S = "" Then S = "Enter Qty"
            Return S
        End Get
    End Property
#End Region

#Region "GoodsValue"
    '
    Public ReadOnly Property GoodsValue_Formatted() As String
        Get
            ' S is replaced by the currency text only when UserGetFormattedValue returns False.
            Dim S As String = ""
            ' "{0:c}" has no format provider, so currency follows the current culture, not the UI
            ' culture used for dates. For example, 12.5 appears as 12.50 with that culture's
            ' currency symbol and separators.
            If Not UserGetFormattedValue("GoodsValue", S) Then S = String.Format("{0:c}", GoodsValue)
            Return S
        End Get
    End Property
    <VSEditor("tblGroupEquipmentOrder", "GoodsValue")>
    Public Property GoodsValue() As Decimal
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            ElseIf Not ItemModel Is Nothing Then
                Return ItemModel.GoodsValue
            ElseIf Not LKGroupEquipmentOrderViewModel Is Nothing Then
                Return LKGroupEquipmentOrderViewModel.GetValue(Of Decimal)("GoodsValue")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Decimal)
            Dim prevValue As Decimal = ItemModel.GoodsValue
            If ChangePropertyValue(Of Decimal)(ItemModel.GoodsValue, value, "GoodsValue") Then
                RaisePropertyChanged("GoodsValue")
                ' GoodsValue_Formatted is raised with GoodsValue because its text is built from
                ' it. VATValue_Formatted is not raised, since VATValue is stored separately.
                RaisePropertyChanged("GoodsValue_Formatted")
            End If
            ItemModel.MarkAsModified()

            If Me.Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified("GoodsValue", prevValue, True)
        End Set
    End Property
    '
#End Region

#Region "GoodsValue GUI Bindings"
    Public ReadOnly Property GoodsValue_Label() As String
        Get
            Dim S As String = ""
            If Not UserGetLabelDsc("GoodsValue", S) Then S = EnsembleViewModel.GetTextString("GoodsValue", "Goods Value")
            Return S
        End Get
    End Property
    Public ReadOnly Property GoodsValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GoodsValue")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Default
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        ' This is a Decimal comparison, so 0.00 also counts as zero and hides the
                        ' value in View mode, just as a missing model does.
                        If GoodsValue = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property GoodsValue_ToolTip() As String
        Get
            Dim S As String = UserDefinedToolTip("GoodsValue")
            If S = "" Then S = "Enter GoodsValue"
            Return S
        End Get
    End Property
#End Region

#Region "VATRate"
    '
    <VSEditor("tblGroupEquipmentOrder", "VATRate")>
    Public Property VATRate() As Single
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            ElseIf Not ItemModel Is Nothing Then
                Return ItemModel.VATRate
            ElseIf Not LKGroupEquipmentOrderViewModel Is Nothing Then
                Return LKGroupEquipmentOrderViewModel.GetValue(Of Single)("VATRate")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Single)
            Dim prevValue As Single = ItemModel.VATRate
            If ChangePropertyValue(Of Single)(ItemModel.VATRate, value, "VATRate") Then
                ' VATRate has no _Formatted property, so only VATRate is announced.
                RaisePropertyChanged("VATRate")
            End If
            ItemModel.MarkAsModified()

            If Me.Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified("VATRate", prevValue, True)
        End Set
    End Property
    '
#End Region

#Region "VATRate GUI Bindings"
    Public ReadOnly Property VATRate_Label() As String
        Get
            Dim S As String = ""
            If Not UserGetLabelDsc("VATRate", S) Then S = EnsembleViewModel.GetTextString("VATRate", "VATRate")
            Return S
        End Get
    End Property
    Public ReadOnly Property VATRate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATRate")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Default
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        ' VATRate is a Single, and only an exact 0 hides it in View mode.
                        If VATRate = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property VATRate_ToolTip() As String
        Get
            Dim S As String = UserDefinedToolTip("VATRate")
            If S = "" Then S = "Enter VATRate"
            Return S
        End Get
    End Property
#End Region

#Region "VATValue"
    '
    Public ReadOnly Property VATValue_Formatted() As String
        Get
            Dim S As String = ""
            If Not UserGetFormattedValue("VATValue", S) Then S = String.Format("{0:c}", VATValue)
            Return S
        End Get
    End Property
    ''' <summary>
    ''' VATValue is stored as given. Nothing in this class derives it from GoodsValue and VATRate or
    ''' updates it when they change.
    ''' </summary>
    <VSEditor("tblGroupEquipmentOrder", "VATValue")>
    Public Property VATValue() As Decimal
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            ElseIf Not ItemModel Is Nothing Then
                Return ItemModel.VATValue
            ElseIf Not LKGroupEquipmentOrderViewModel Is Nothing Then
                Return LKGroupEquipmentOrderViewModel.GetValue(Of Decimal)("VATValue")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Decimal)
            Dim prevValue As Decimal = ItemModel.VATValue
            If ChangePropertyValue(Of Decimal)(ItemModel.VATValue, value, "VATValue") Then
                RaisePropertyChanged("VATValue")
                ' VATValue_Formatted depends only on VATValue, so the two are raised together.
                ' VATValue_Visible picks up the new value on its next read.
                RaisePropertyChanged("VATValue_Formatted")
            End If
            ItemModel.MarkAsModified()

            If Me.Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified("VATValue", prevValue, True)
        End Set
    End Property
    '
#End Region

#Region "VATValue GUI Bindings"
    Public ReadOnly Property VATValue_Label() As String
        Get
            Dim S As String = ""
            If Not UserGetLabelDsc("VATValue", S) Then S = EnsembleViewModel.GetTextString("VATValue", "VATValue")
            Return S
        End Get
    End Property
    Public ReadOnly Property VATValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATValue")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Default
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        If VATValue = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property VATValue_ToolTip() As String
        Get
            Dim S As String = UserDefinedToolTip("VATValue")
            If S = "" Then S = "Enter VATValue"
            Return S
        End Get
    End Property
#End Region

#Region "InvoiceTransID"
    '
    <VSEditor("tblGroupEquipmentOrder", "InvoiceTransID")>
    Public Property InvoiceTransID() As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Not ItemModel Is Nothing Then
                ' The HasValue test passes an empty InvoiceTransID through as Nothing, keeping the
                ' null rather than a default Guid.
                If ItemModel.InvoiceTransID.HasValue Then
                    Return ItemModel.InvoiceTransID
                Else
                    Return Nothing
                End If
            ElseIf Not LKGroupEquipmentOrderViewModel Is Nothing Then
                Return LKGroupEquipmentOrderViewModel.GetValue(Of Guid?)("InvoiceTransID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' Unlike Size, a Nothing value is not filtered out, so assigning Nothing clears the
            ' invoice link. InvoiceTransID_IsChecked relies on this to unlink.
            Dim prevValue As Guid? = ItemModel.InvoiceTransID
            If ChangePropertyValue(Of Guid?)(ItemModel.InvoiceTransID, value, "InvoiceTransID") Then
                ' Only InvoiceTransID is announced. InvoiceTransID_IsChecked and
                ' InvoiceTransID_Visible are raised by the _IsChecked setter, not here, and
                ' InvoiceTransID_DisplayName changes once the invoice lookup reloads.
                RaisePropertyChanged("InvoiceTransID")
            End If
            ItemModel.MarkAsModified()

            If Me.Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified("InvoiceTransID", prevValue, True)
        End Set
    End Property
    '
#End Region

#Region "InvoiceTransID GUI Bindings"
    Public ReadOnly Property InvoiceTransID_Label() As String
        Get
            Dim S As String = ""
            If Not UserGetLabelDsc("InvoiceTransID", S) Then S = EnsembleViewModel.GetTextString("InvoiceTransID", "Invoice Trans ID")
            Return S
        End Get
    End Property
    ''' <summary>
    ''' The check state is derived from InvoiceTransID and has no field of its own, so it cannot
    ''' disagree with the invoice link.
    ''' </summary>
    Public Property InvoiceTransID_IsChecked() As Boolean
        Get
            Return InvoiceTransID.HasValue
        End Get
        Set(value As Boolean)
            ' prevValue records whether an invoice was linked before the change, so
            ' PropertyModified below receives it.
            Dim prevValue As Boolean = InvoiceTransID.HasValue
            ' Only unchecking acts, and it clears InvoiceTransID. Setting True changes no data.
            ' The notifications make bindings re-read the getter, which stays False until an
            ' InvoiceTransID is assigned.
            If value = False Then
                ' This goes through the InvoiceTransID setter, so it needs a loaded ItemModel. It
                ' also marks the item as modified, and the collection too when the item is
                ' attached.
                InvoiceTransID = Nothing
            End If
            RaisePropertyChanged("InvoiceTransID_IsChecked")
            ' In View mode, visibility depends on InvoiceTransID.HasValue, so it is refreshed
            ' together with the check state.
            RaisePropertyChanged("InvoiceTransID_Visible")
            ' PropertyModified is reached on every assignment, including a True that changed
            ' nothing. After an uncheck, the InvoiceTransID setter has already reported its own
            ' change before this call.
            PropertyModified("InvoiceTransID_IsChecked", prevValue, True)
        End Set
    End Property
    Public ReadOnly Property InvoiceTransID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Default
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode an order with no linked invoice hides this field. Other
                        ' modes show it so an invoice can be linked.
                        If Not InvoiceTransID.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_ToolTip() As String
        Get
            Dim S As String = UserDefinedToolTip("InvoiceTransID")
            If S = "" Then S = "Enter InvoiceTransID"
            Return S
        End Get
    End Property
#End Region

#Region "Form sizing"

    Public ReadOnly Property FormWidth() As Integer
        Get
            ' Any non-positive user size falls back to 800 by 500. UserGetFormWidth is called
            ' twice, so both calls are expected to return the same value.
            If UserGetFormWidth() > 0 Then Return UserGetFormWidth()
            Return 800
        End Get
    End Property

    Public ReadOnly Property FormHeight() As Integer
        Get
            If UserGetFormHeight() > 0 Then Return UserGetFormHeight()
            Return 500
        End Get
    End Property

#End Region

#Region "Members"

    Private Property vmLK() As ObservableCollection(Of ILKGroupEquipmentOrderViewModel)

#End Region

#Region "ViewModel specific code"
    ''' <summary>
    ''' This is the base LKViewModel typed for this record. The field getters read from it only
    ''' while ItemModel is Nothing.
    ''' </summary>
    Public ReadOnly Property LKGroupEquipmentOrderViewModel() As LKGroupEquipmentOrderViewModel
        Get
            ' InitLookupViewModel fills LKViewModel with a LKGroupEquipmentOrderViewModel, and
            ' this property hands it back under that type.
            Return LKViewModel
        End Get
    End Property

#End Region

#Region "Parent record card and sub-screens house keeping"
    ''' <summary>
    ''' Both parent accessors return Nothing for a free-standing model instead of throwing.
    ''' </summary>
    Public ReadOnly Property ParentRecordCardViewModel As Tortenix.Core.ViewModels.IRecordCardBaseViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentRecordCardViewModel
        End Get
    End Property

    Public ReadOnly Property ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

    Public Sub New(ParentCollection As GroupEquipmentOrderViewModelCollection, Attach As Boolean)
        ' ParentCollection must be set before the Attach step, which adds this model to
        ' ParentCollection.vmList. Attach True therefore requires a non-null collection.
        Me.ParentCollection = ParentCollection

        ' Attached decides later whether the property setters also mark the whole collection as
        ' modified.
        Me.Attached = Attach
        ' A detached item stays out of vmList but still holds ParentCollection, so its lookup
        ' lists and parent accessors still come from the collection. Only the marking in the
        ' setters and lookup pickers depends on Attached.
        If Attach Then Me.ParentCollection.vmList.Add(Me)

        ' This runs after attaching, so initialisation sees the final ParentCollection and
        ' Attached values.
        ViewModelInitialisation()
    End Sub

    Private Sub ViewModelInitialisation()
        ' Every new instance starts on the first tab.
        SelectedTabIndex = 0
        ItemTypeDsc = "GroupEquipmentOrders"
        ' Menu and toolbar setup is skipped in design mode.
        If Not Bootstrapper.isDesignMode Then DefineMenuToolBar()
    End Sub

    ''' <summary>
    ''' This record has no linked tables to load, but GetItem still calls this after every
    ''' successful read.
    ''' </summary>
    Protected Overrides Sub LoadLinkedTables()
    End Sub

    Protected Overrides Sub InitLookupViewModel()
        'When we initialise a lookup view model here then it will always be a linked table
        'in other words, a one to many relationshiop.
        Dim LK As LKGroupEquipmentOrderViewModel = New LKGroupEquipmentOrderViewModel
        ' Each instance gets its own lookup view model with a fresh lookup model.
        LK.LKGroupEquipmentOrderModel = New LKGroupEquipmentOrderModel
        Me.LKViewModel = LK
    End Sub

#End Region

#Region "Linked properties"

    Public Property GroupMemberLK() As List(Of LKGroupMemberViewModel)
        Get
            ' With a parent collection, the lists come from the collection, so every order in the
            ' list shares one copy. m_GroupMemberLK is read only for a free-standing model.
            If Not ParentCollection Is Nothing Then
                'Simply return the parent collection value
                Return ParentCollection.GroupMemberLK
            End If
            Return m_GroupMemberLK
        End Get
        Set(value As List(Of LKGroupMemberViewModel))
            If ChangePropertyValue(Of List(Of LKGroupMemberViewModel))(m_GroupMemberLK, value, "") Then RaisePropertyChanged("GroupMember")
        End Set
    End Property
    ''' <summary>
    ''' Member list for a free-standing order, filled by LoadLookups. It is Nothing until that runs,
    ''' and while it is, AvailableGroupMemberLK and GroupMemberID_GroupMemberLK return Nothing.
    ''' </summary>
    Dim m_GroupMemberLK As List(Of LKGroupMemberViewModel)

    Public ReadOnly Property AvailableGroupMemberLK() As List(Of LKGroupMemberViewModel)
        Get
            ' A list from GetAvailableLK takes precedence. Otherwise archived members are filtered
            ' out. The result is Nothing, not an empty list, while the lookup has not been loaded.
            Dim LKV As IEnumerable(Of LKGroupMemberViewModel) = Me.GetAvailableLK(Of LKGroupMemberViewModel)()
            ' ToList copies the sequence into a new list on every read, so a caller that edits the
            ' result leaves the source untouched.
            If Not LKV Is Nothing Then Return LKV.ToList
            If GroupMemberLK Is Nothing Then
                Return Nothing
            Else
                ' For example, a lookup of three members with one marked Archive gives a two-entry
                ' list here. An order whose member is archived still resolves through
                ' GroupMemberID_GroupMemberLK, which searches the unfiltered GroupMemberLK.
                Return GroupMemberLK.Where(Function(x) x.Archive = False).ToList
            End If
        End Get
    End Property

    Public Property GroupEquipmentLK() As List(Of LKGroupEquipmentViewModel)
        Get
            If Not ParentCollection Is Nothing Then
                'Simply return the parent collection value
                Return ParentCollection.GroupEquipmentLK
            End If
            Return m_GroupEquipmentLK
        End Get
        Set(value As List(Of LKGroupEquipmentViewModel))
            If ChangePropertyValue(Of List(Of LKGroupEquipmentViewModel))(m_GroupEquipmentLK, value, "") Then RaisePropertyChanged("GroupEquipment")
        End Set
    End Property
    ''' <summary>
    ''' Equipment list for a free-standing order, filled by LoadLookups and Nothing until then.
    ''' </summary>
    Dim m_GroupEquipmentLK As List(Of LKGroupEquipmentViewModel)

    Public ReadOnly Property AvailableGroupEquipmentLK() As List(Of LKGroupEquipmentViewModel)
        Get
            ' The same precedence applies for equipment: GetAvailableLK first, then only
            ' non-archived entries, and Nothing while the lookup is not loaded.
            Dim LKV As IEnumerable(Of LKGroupEquipmentViewModel) = Me.GetAvailableLK(Of LKGroupEquipmentViewModel)()
            If Not LKV Is Nothing Then Return LKV.ToList
            If GroupEquipmentLK Is Nothing Then
                Return Nothing
            Else
                ' The filter builds a new list on each read. Archived equipment is left out of the
                ' choices but still resolves through GroupEquipment_GroupEquipmentLK, which
                ' searches the unfiltered GroupEquipmentLK.
                Return GroupEquipmentLK.Where(Function(x) x.Archive = False).ToList
            End If
        End Get
    End Property

#End Region

#Region "Linked Joined views"

    Public Property GroupMemberID_GroupMemberLK As LKGroupMemberViewModel
        Get
            ' When the parent record card is a group member screen, that card's own lookup is
            ' returned directly, without searching the list or comparing against GroupMemberID.
            ' The test uses GetType Is, which is an exact type match, so a class derived from
            ' GroupMemberViewModel does not take this path.
            If Not ParentCollection Is Nothing AndAlso Not ParentCollection.ParentRecordCardViewModel Is Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType Is GetType(GroupMemberViewModel) Then Return CType(ParentCollection.ParentRecordCardViewModel, GroupMemberViewModel).LKGroupMemberViewModel
            ' If the lookups are not loaded yet, this returns Nothing rather than iterating a null
            ' list. Which list is checked depends on whether there is a parent collection,
            ' matching where the search below looks.
            If Not ParentCollection Is Nothing AndAlso ParentCollection.GroupMemberLK Is Nothing Then Return Nothing
            If ParentCollection Is Nothing AndAlso GroupMemberLK Is Nothing Then Return Nothing
            ' The cached lookup is reused while its ID still matches GroupMemberID. A changed ID
            ' triggers a linear search of the list. If no entry has the ID, the search does not
            ' update the cache.
            If m_GroupMemberID_GroupMemberLK Is Nothing OrElse m_GroupMemberID_GroupMemberLK.ID <> GroupMemberID Then
                If Not ParentCollection Is Nothing Then
                    ' The first entry whose ID equals GroupMemberID is taken, so any later
                    ' duplicate in the list is never returned.
                    For Each LK As LKGroupMemberViewModel In ParentCollection.GroupMemberLK
                        If LK.ID = GroupMemberID Then
                            m_GroupMemberID_GroupMemberLK = LK
                            Exit For
                        End If
                    Next
                Else
                    ' This branch reads GroupMemberLK, which without a parent returns
                    ' m_GroupMemberLK, already checked for Nothing above.
                    For Each LK As LKGroupMemberViewModel In GroupMemberLK
                        If LK.ID = GroupMemberID Then
                            m_GroupMemberID_GroupMemberLK = LK
                            Exit For
                        End If
                    Next
                End If
            End If
            ' While the cached ID differs from GroupMemberID, each read repeats the linear search.
            ' Once they match, reads return the cache without touching the list.
            Return m_GroupMemberID_GroupMemberLK
        End Get
        Set(value As LKGroupMemberViewModel)
            ' Assigning Nothing clears only the cache and leaves GroupMemberID as it is. A
            ' non-null pick is written through to GroupMemberID only when the ID differs, so
            ' re-selecting the current member flags nothing as modified.
            m_GroupMemberID_GroupMemberLK = value
            If Not m_GroupMemberID_GroupMemberLK Is Nothing Then
                If GroupMemberID <> m_GroupMemberID_GroupMemberLK.ID Then
                    ' This assignment goes through the GroupMemberID setter, so it needs a loaded
                    ' ItemModel and raises GroupMemberID before the marking below.
                    GroupMemberID = m_GroupMemberID_GroupMemberLK.ID
                    ' The GroupMemberID setter has already marked the item, and the collection
                    ' when attached. This repeats the marking at list level for attached items and
                    ' at item level otherwise.
                    If Me.Attached Then
                        ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Cache behind GroupMemberID_GroupMemberLK. The GroupMemberID setter does not reset it; the
    ''' getter notices a stale entry only by comparing its ID with GroupMemberID.
    ''' </summary>
    Dim m_GroupMemberID_GroupMemberLK As LKGroupMemberViewModel
    Public ReadOnly Property GroupMemberID_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DisplayName)"
            ' The display name and all GroupMemberID_ fields below read through the lookup above.
            ' They return Nothing, or the type's default, when the member is not in the loaded
            ' list.
            Dim LK As LKGroupMemberViewModel = GroupMemberID_GroupMemberLK
            If LK Is Nothing Then Return Nothing
            Return LK.DisplayName
        End Get
    End Property

    ''' <summary>
    ''' The VSEditor attribute on the joined member fields names tblGroupMember and its column, not
    ''' this order's table. These properties have no setter.
    ''' </summary>
    <VSEditor("tblGroupMember", "GroupID")>
    Public ReadOnly Property GroupMemberID_GroupID As Guid
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LK As LKGroupMemberViewModel = GroupMemberID_GroupMemberLK
            If LK Is Nothing Then Return Nothing
            Return LK.GroupID
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_GroupID_Label() As String
        Get
            Dim S As String = ""
            ' The user override is keyed GroupMemberID_GroupID, but the text lookup uses the plain
            ' key GroupID. GroupEquipment_GroupID_Label passes that same key, so both labels share
            ' the text unless one is overridden.
            If Not UserGetLabelDsc("GroupMemberID_GroupID", S) Then S = EnsembleViewModel.GetTextString("GroupID", "Group ID")
            Return S
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_GroupID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_GroupID")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Default
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblGroupMember", "PupilID")>
    Public ReadOnly Property GroupMemberID_PupilID As Guid
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LK As LKGroupMemberViewModel = GroupMemberID_GroupMemberLK
            If LK Is Nothing Then Return Nothing
            Return LK.PupilID
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_PupilID_Label() As String
        Get
            Dim S As String = ""
            If Not UserGetLabelDsc("GroupMemberID_PupilID", S) Then S = EnsembleViewModel.GetTextString("PupilID", "Pupil ID")
            Return S
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_PupilID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_PupilID")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Default
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Status is a one-character code. Design mode shows A, which the _Formatted property turns
    ''' into Active.
    ''' </summary>
    <VSEditor("tblGroupMember", "Status", MaxLength:=1)>
    Public ReadOnly Property GroupMemberID_Status As String
        Get
            If Bootstrapper.isDesignMode Then Return "A"
            Dim LK As LKGroupMemberViewModel = GroupMemberID_GroupMemberLK
            If LK Is Nothing Then Return Nothing
            Return LK.Status
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_Status_Formatted() As String
        Get
            Dim S As String = ""
            If Not UserGetFormattedValue("GroupMemberID_Status", S) Then
                If GroupMemberID_Status Is Nothing Then
                    S = ""
                Else
                    ' Each single-letter code maps to display text. Any code not listed, and a
                    ' null status, shows as an empty string.
                    Select Case GroupMemberID_Status
                        ' For example, W gives Waiting List and X gives an empty string. The match
                        ' is on the whole string, so a longer code never matches.
                        Case "A"
                            S = "Active"
                        Case "C"
                            S = "Cancelled"
                        Case "R"
                            S = "Requested Cancellation"
                        Case "W"
                            S = "Waiting List"
                        Case Else
                            S = ""
                    End Select
                End If
            End If
            Return S
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_Status_Label() As String
        Get
            Dim S As String = ""
            ' InvoiceTransID_Status_Label also passes the plain key Status, so the two status
            ' labels share default text from the text lookup.
            If Not UserGetLabelDsc("GroupMemberID_Status", S) Then S = EnsembleViewModel.GetTextString("Status", "Status")
            Return S
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_Status_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Status")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Default
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        ' String comparison with Nothing treats null and "" alike, so a member
                        ' with no status hides this field in View mode.
                        If GroupMemberID_Status = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblGroupMember", "StartDate")>
    Public ReadOnly Property GroupMemberID_StartDate As Date?
        Get
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
            Dim LK As LKGroupMemberViewModel = GroupMemberID_GroupMemberLK
            ' The property is a Date?, so this Nothing is a real null. _Formatted then stays
            ' empty, and _Visible hides the date in View mode.
            If LK Is Nothing Then Return Nothing
            Return LK.StartDate
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_StartDate_Formatted() As String
        Get
            Dim S As String = ""
            ' Unlike OrderDate, a missing start date stays an empty string instead of being
            ' formatted.
            If Not UserGetFormattedValue("GroupMemberID_StartDate", S) Then If GroupMemberID_StartDate.HasValue Then S = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", GroupMemberID_StartDate)
            Return S
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_StartDate_Label() As String
        Get
            Dim S As String = ""
            If Not UserGetLabelDsc("GroupMemberID_StartDate", S) Then S = EnsembleViewModel.GetTextString("StartDate", "Start Date")
            Return S
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_StartDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_StartDate")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Default
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        If Not GroupMemberID_StartDate.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblGroupMember", "FinishDate")>
    Public ReadOnly Property GroupMemberID_FinishDate As Date?
        Get
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
            Dim LK As LKGroupMemberViewModel = GroupMemberID_GroupMemberLK
            If LK Is Nothing Then Return Nothing
            Return LK.FinishDate
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_FinishDate_Formatted() As String
        Get
            Dim S As String = ""
            If Not UserGetFormattedValue("GroupMemberID_FinishDate", S) Then If GroupMemberID_FinishDate.HasValue Then S = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", GroupMemberID_FinishDate)
            Return S
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_FinishDate_Label() As String
        Get
            Dim S As String = ""
            If Not UserGetLabelDsc("GroupMemberID_FinishDate", S) Then S = EnsembleViewModel.GetTextString("FinishDate", "Finish Date")
            Return S
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_FinishDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_FinishDate")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Default
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        If Not GroupMemberID_FinishDate.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblGroupMember", "Subject")>
    Public ReadOnly Property GroupMemberID_Subject As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LK As LKGroupMemberViewModel = GroupMemberID_GroupMemberLK
            If LK Is Nothing Then Return Nothing
            Return LK.Subject
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_Subject_Label() As String
        Get
            Dim S As String = ""
            If Not UserGetLabelDsc("GroupMemberID_Subject", S) Then S = EnsembleViewModel.GetTextString("Subject", "Subject")
            Return S
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_Subject_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Subject")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Default
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        If Not GroupMemberID_Subject.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblGroupMember", "Part", MaxLength:=50)>
    Public ReadOnly Property GroupMemberID_Part As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Part Value)"
            Dim LK As LKGroupMemberViewModel = GroupMemberID_GroupMemberLK
            If LK Is Nothing Then Return Nothing
            Return LK.Part
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_Part_Label() As String
        Get
            Dim S As String = ""
            If Not UserGetLabelDsc("GroupMemberID_Part", S) Then S = EnsembleViewModel.GetTextString("Part", "Part")
            Return S
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_Part_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Part")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Default
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        If GroupMemberID_Part = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblGroupMember", "MemberNo", MaxLength:=20)>
    Public ReadOnly Property GroupMemberID_MemberNo As String
        Get
            If Bootstrapper.isDesignMode Then Return "(MemberNo Value)"
            Dim LK As LKGroupMemberViewModel = GroupMemberID_GroupMemberLK
            If LK Is Nothing Then Return Nothing
            Return LK.MemberNo
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_MemberNo_Label() As String
        Get
            Dim S As String = ""
            If Not UserGetLabelDsc("GroupMemberID_MemberNo", S) Then S = EnsembleViewModel.GetTextString("MemberNo", "Member No")
            Return S
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_MemberNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_MemberNo")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Default
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        If GroupMemberID_MemberNo = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblGroupMember", "Notes", MaxLength:=255)>
    Public ReadOnly Property GroupMemberID_Notes As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Notes Value)"
            Dim LK As LKGroupMemberViewModel = GroupMemberID_GroupMemberLK
            If LK Is Nothing Then Return Nothing
            Return LK.Notes
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_Notes_Label() As String
        Get
            Dim S As String = ""
            If Not UserGetLabelDsc("GroupMemberID_Notes", S) Then S = EnsembleViewModel.GetTextString("Notes", "Notes")
            Return S
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_Notes_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Notes")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Default
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        If GroupMemberID_Notes = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblGroupMember", "Booker")>
    Public ReadOnly Property GroupMemberID_Booker As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LK As LKGroupMemberViewModel = GroupMemberID_GroupMemberLK
            If LK Is Nothing Then Return Nothing
            Return LK.Booker
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_Booker_Label() As String
        Get
            Dim S As String = ""
            If Not UserGetLabelDsc("GroupMemberID_Booker", S) Then S = EnsembleViewModel.GetTextString("Booker", "Booker")
            Return S
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_Booker_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Booker")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Default
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        If Not GroupMemberID_Booker.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblGroupMember", "LeaveReason")>
    Public ReadOnly Property GroupMemberID_LeaveReason As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LK As LKGroupMemberViewModel = GroupMemberID_GroupMemberLK
            If LK Is Nothing Then Return Nothing
            Return LK.LeaveReason
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_LeaveReason_Label() As String
        Get
            Dim S As String = ""
            If Not UserGetLabelDsc("GroupMemberID_LeaveReason", S) Then S = EnsembleViewModel.GetTextString("LeaveReason", "Leave Reason")
            Return S
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_LeaveReason_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_LeaveReason")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Default
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        If Not GroupMemberID_LeaveReason.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblGroupMember", "ApplicationDateTime")>
    Public ReadOnly Property GroupMemberID_ApplicationDateTime As Date
        Get
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
            Dim LK As LKGroupMemberViewModel = GroupMemberID_GroupMemberLK
            ' This property is a plain Date, so a missing member gives the default Date.
            ' _Formatted still formats that default, while _Visible hides it in View mode.
            If LK Is Nothing Then Return Nothing
            Return LK.ApplicationDateTime
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_ApplicationDateTime_Formatted() As String
        Get
            Dim S As String = ""
            ' The dd-MMM-yy pattern drops the time of day, so two applications made on the same
            ' day look identical here.
            If Not UserGetFormattedValue("GroupMemberID_ApplicationDateTime", S) Then S = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", GroupMemberID_ApplicationDateTime)
            Return S
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_ApplicationDateTime_Label() As String
        Get
            Dim S As String = ""
            If Not UserGetLabelDsc("GroupMemberID_ApplicationDateTime", S) Then S = EnsembleViewModel.GetTextString("ApplicationDateTime", "Application Date Time")
            Return S
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_ApplicationDateTime_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_ApplicationDateTime")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Default
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        ' Only the default Date counts as empty. Any real application time keeps
                        ' the field visible, whatever its time of day.
                        If GroupMemberID_ApplicationDateTime = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblGroupMember", "ApplicationRef", MaxLength:=20)>
    Public ReadOnly Property GroupMemberID_ApplicationRef As String
        Get
            If Bootstrapper.isDesignMode Then Return "(ApplicationRef Value)"
            Dim LK As LKGroupMemberViewModel = GroupMemberID_GroupMemberLK
            If LK Is Nothing Then Return Nothing
            Return LK.ApplicationRef
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_ApplicationRef_Label() As String
        Get
            Dim S As String = ""
            If Not UserGetLabelDsc("GroupMemberID_ApplicationRef", S) Then S = EnsembleViewModel.GetTextString("ApplicationRef", "Application Ref")
            Return S
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_ApplicationRef_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_ApplicationRef")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Default
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        If GroupMemberID_ApplicationRef = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblGroupMember", "AdditionalInformationForm")>
    Public ReadOnly Property GroupMemberID_AdditionalInformationForm As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LK As LKGroupMemberViewModel = GroupMemberID_GroupMemberLK
            If LK Is Nothing Then Return Nothing
            Return LK.AdditionalInformationForm
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_AdditionalInformationForm_Label() As String
        Get
            Dim S As String = ""
            If Not UserGetLabelDsc("GroupMemberID_AdditionalInformationForm", S) Then S = EnsembleViewModel.GetTextString("AdditionalInformationForm", "Additional Information Form")
            Return S
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_AdditionalInformationForm_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_AdditionalInformationForm")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Default
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        If Not GroupMemberID_AdditionalInformationForm.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblGroupMember", "AdditionalInformationXML", MaxLength:=10000)>
    Public ReadOnly Property GroupMemberID_AdditionalInformationXML As String
        Get
            If Bootstrapper.isDesignMode Then Return "(AdditionalInformationXML Value)"
            Dim LK As LKGroupMemberViewModel = GroupMemberID_GroupMemberLK
            If LK Is Nothing Then Return Nothing
            Return LK.AdditionalInformationXML
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_AdditionalInformationXML_Formatted() As String
        Get
            Dim S As String = ""
            ' Unless the user hook supplies the text, the XML passes through
            ' CoreFunctions.FormatXMLContent. That includes a Nothing value when no member lookup
            ' is found.
            If Not UserGetFormattedValue("GroupMemberID_AdditionalInformationXML", S) Then S = CoreFunctions.FormatXMLContent(GroupMemberID_AdditionalInformationXML)
            Return S
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_AdditionalInformationXML_Label() As String
        Get
            Dim S As String = ""
            If Not UserGetLabelDsc("GroupMemberID_AdditionalInformationXML", S) Then S = EnsembleViewModel.GetTextString("AdditionalInformationXML", "Additional Information XML")
            Return S
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_AdditionalInformationXML_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_AdditionalInformationXML")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Default
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        If GroupMemberID_AdditionalInformationXML = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblGroupMember", "AuditionApplicant")>
    Public ReadOnly Property GroupMemberID_AuditionApplicant As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LK As LKGroupMemberViewModel = GroupMemberID_GroupMemberLK
            If LK Is Nothing Then Return Nothing
            Return LK.AuditionApplicant
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_AuditionApplicant_Label() As String
        Get
            Dim S As String = ""
            If Not UserGetLabelDsc("GroupMemberID_AuditionApplicant", S) Then S = EnsembleViewModel.GetTextString("AuditionApplicant", "Audition Applicant")
            Return S
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_AuditionApplicant_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_AuditionApplicant")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Default
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        If Not GroupMemberID_AuditionApplicant.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This is the member record's own InvoiceTransID, read from the member lookup. It is separate
    ''' from this order's InvoiceTransID and does not start the invoice request.
    ''' </summary>
    <VSEditor("tblGroupMember", "InvoiceTransID")>
    Public ReadOnly Property GroupMemberID_InvoiceTransID As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LK As LKGroupMemberViewModel = GroupMemberID_GroupMemberLK
            If LK Is Nothing Then Return Nothing
            Return LK.InvoiceTransID
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_InvoiceTransID_Label() As String
        Get
            Dim S As String = ""
            If Not UserGetLabelDsc("GroupMemberID_InvoiceTransID", S) Then S = EnsembleViewModel.GetTextString("InvoiceTransID", "Invoice Trans ID")
            Return S
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_InvoiceTransID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_InvoiceTransID")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Default
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        If Not GroupMemberID_InvoiceTransID.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblGroupMember", "Debtor")>
    Public ReadOnly Property GroupMemberID_Debtor As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LK As LKGroupMemberViewModel = GroupMemberID_GroupMemberLK
            If LK Is Nothing Then Return Nothing
            Return LK.Debtor
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_Debtor_Label() As String
        Get
            Dim S As String = ""
            If Not UserGetLabelDsc("GroupMemberID_Debtor", S) Then S = EnsembleViewModel.GetTextString("Debtor", "Debtor")
            Return S
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_Debtor_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Debtor")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Default
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        If Not GroupMemberID_Debtor.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblGroupMember", "Tags", MaxLength:=4000)>
    Public ReadOnly Property GroupMemberID_Tags As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Tags Value)"
            Dim LK As LKGroupMemberViewModel = GroupMemberID_GroupMemberLK
            If LK Is Nothing Then Return Nothing
            Return LK.Tags
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_Tags_Label() As String
        Get
            Dim S As String = ""
            If Not UserGetLabelDsc("GroupMemberID_Tags", S) Then S = EnsembleViewModel.GetTextString("Tags", "Tags")
            Return S
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_Tags_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Tags")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Default
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        If GroupMemberID_Tags = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute names tblGroup, yet the value comes from the member lookup like the other
    ''' GroupMemberID_ fields, so that lookup carries these group columns as well.
    ''' </summary>
    <VSEditor("tblGroup", "GroupDsc", MaxLength:=100)>
    Public ReadOnly Property GroupMemberID_GroupDsc As String
        Get
            If Bootstrapper.isDesignMode Then Return "(GroupDsc Value)"
            Dim LK As LKGroupMemberViewModel = GroupMemberID_GroupMemberLK
            If LK Is Nothing Then Return Nothing
            Return LK.GroupDsc
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_GroupDsc_Label() As String
        Get
            Dim S As String = ""
            ' The default label text is just Group.
            If Not UserGetLabelDsc("GroupMemberID_GroupDsc", S) Then S = EnsembleViewModel.GetTextString("GroupDsc", "Group")
            Return S
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_GroupDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_GroupDsc")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Default
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        If GroupMemberID_GroupDsc = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' ServiceType is a non-nullable Guid with no emptiness test, so the Default visibility case
    ''' shows it even when no member lookup is found.
    ''' </summary>
    <VSEditor("tblGroup", "ServiceType")>
    Public ReadOnly Property GroupMemberID_ServiceType As Guid
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LK As LKGroupMemberViewModel = GroupMemberID_GroupMemberLK
            If LK Is Nothing Then Return Nothing
            Return LK.ServiceType
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_ServiceType_Label() As String
        Get
            Dim S As String = ""
            If Not UserGetLabelDsc("GroupMemberID_ServiceType", S) Then S = EnsembleViewModel.GetTextString("ServiceType", "Service Type")
            Return S
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_ServiceType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_ServiceType")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Default
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Contact names come from tblContact columns carried by the member lookup. A missing member
    ''' gives Nothing, which hides them in View mode.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property GroupMemberID_FirstName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(FirstName Value)"
            Dim LK As LKGroupMemberViewModel = GroupMemberID_GroupMemberLK
            If LK Is Nothing Then Return Nothing
            Return LK.FirstName
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_FirstName_Label() As String
        Get
            Dim S As String = ""
            If Not UserGetLabelDsc("GroupMemberID_FirstName", S) Then S = EnsembleViewModel.GetTextString("FirstName", "First Name")
            Return S
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_FirstName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_FirstName")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Default
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        If GroupMemberID_FirstName = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property GroupMemberID_LastName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(LastName Value)"
            Dim LK As LKGroupMemberViewModel = GroupMemberID_GroupMemberLK
            If LK Is Nothing Then Return Nothing
            Return LK.LastName
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_LastName_Label() As String
        Get
            Dim S As String = ""
            If Not UserGetLabelDsc("GroupMemberID_LastName", S) Then S = EnsembleViewModel.GetTextString("LastName", "Last Name")
            Return S
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_LastName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_LastName")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Default
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        If GroupMemberID_LastName = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property GroupMemberID_BlockAllCommunication As Boolean
        Get
            ' For a Boolean, Nothing means False, both in design mode and when no member lookup is
            ' found.
            If Bootstrapper.isDesignMode Then Return Nothing
            Dim LK As LKGroupMemberViewModel = GroupMemberID_GroupMemberLK
            If LK Is Nothing Then Return Nothing
            Return LK.BlockAllCommunication
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_BlockAllCommunication_Label() As String
        Get
            Dim S As String = ""
            If Not UserGetLabelDsc("GroupMemberID_BlockAllCommunication", S) Then S = EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
            Return S
        End Get
    End Property
    ''' <summary>
    ''' A False flag is shown just like a True one. Only a user override can hide it.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_BlockAllCommunication_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_BlockAllCommunication")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Default
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Property GroupEquipment_GroupEquipmentLK As LKGroupEquipmentViewModel
        Get
            ' This is the same shortcut as for group members. On a group equipment record card the
            ' card's own lookup is returned, matched by exact type.
            If Not ParentCollection Is Nothing AndAlso Not ParentCollection.ParentRecordCardViewModel Is Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType Is GetType(GroupEquipmentViewModel) Then Return CType(ParentCollection.ParentRecordCardViewModel, GroupEquipmentViewModel).LKGroupEquipmentViewModel
            If Not ParentCollection Is Nothing AndAlso ParentCollection.GroupEquipmentLK Is Nothing Then Return Nothing
            If ParentCollection Is Nothing AndAlso GroupEquipmentLK Is Nothing Then Return Nothing
            ' The cache is refreshed by linear search only when GroupEquipment no longer matches
            ' the cached ID. A search that finds nothing leaves the cache as it was.
            If m_GroupEquipment_GroupEquipmentLK Is Nothing OrElse m_GroupEquipment_GroupEquipmentLK.ID <> GroupEquipment Then
                If Not ParentCollection Is Nothing Then
                    ' The first match wins, as in the member search.
                    For Each LK As LKGroupEquipmentViewModel In ParentCollection.GroupEquipmentLK
                        If LK.ID = GroupEquipment Then
                            m_GroupEquipment_GroupEquipmentLK = LK
                            Exit For
                        End If
                    Next
                Else
                    ' Without a parent, this reads m_GroupEquipmentLK through GroupEquipmentLK,
                    ' already checked for Nothing above.
                    For Each LK As LKGroupEquipmentViewModel In GroupEquipmentLK
                        If LK.ID = GroupEquipment Then
                            m_GroupEquipment_GroupEquipmentLK = LK
                            Exit For
                        End If
                    Next
                End If
            End If
            ' Each read repeats the search while the cached ID differs from GroupEquipment. Once
            ' they match, the cache is returned directly.
            Return m_GroupEquipment_GroupEquipmentLK
        End Get
        Set(value As LKGroupEquipmentViewModel)
            ' The same rules apply as in the member lookup setter. Nothing clears only the cache,
            ' and GroupEquipment is written only when the ID differs.
            m_GroupEquipment_GroupEquipmentLK = value
            If Not m_GroupEquipment_GroupEquipmentLK Is Nothing Then
                If GroupEquipment <> m_GroupEquipment_GroupEquipmentLK.ID Then
                    ' This goes through the GroupEquipment setter, so ItemModel must be loaded,
                    ' and GroupEquipment is raised before the marking below.
                    GroupEquipment = m_GroupEquipment_GroupEquipmentLK.ID
                    If Me.Attached Then
                        ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Cache behind GroupEquipment_GroupEquipmentLK. The GroupEquipment setter leaves it alone, and
    ''' the getter spots a stale entry by comparing IDs.
    ''' </summary>
    Dim m_GroupEquipment_GroupEquipmentLK As LKGroupEquipmentViewModel
    ''' <summary>
    ''' The name resolves through GroupEquipment_GroupEquipmentLK, so it is Nothing until the
    ''' equipment lookup is loaded and contains the chosen ID.
    ''' </summary>
    Public ReadOnly Property GroupEquipment_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DisplayName)"
            Dim LK As LKGroupEquipmentViewModel = GroupEquipment_GroupEquipmentLK
            If LK Is Nothing Then Return Nothing
            Return LK.DisplayName
        End Get
    End Property

    ''' <summary>
    ''' Joined equipment fields carry tblGroupEquipment in their attribute and are read-only views
    ''' of the equipment lookup.
    ''' </summary>
    <VSEditor("tblGroupEquipment", "GroupEquipmentDsc", MaxLength:=50)>
    Public ReadOnly Property GroupEquipment_GroupEquipmentDsc As String
        Get
            If Bootstrapper.isDesignMode Then Return "(GroupEquipmentDsc Value)"
            Dim LK As LKGroupEquipmentViewModel = GroupEquipment_GroupEquipmentLK
            If LK Is Nothing Then Return Nothing
            Return LK.GroupEquipmentDsc
        End Get
    End Property
    Public ReadOnly Property GroupEquipment_GroupEquipmentDsc_Label() As String
        Get
            Dim S As String = ""
            ' Group Equipment is also GroupEquipment_Label's default text, passed here under the
            ' key GroupEquipmentDsc.
            If Not UserGetLabelDsc("GroupEquipment_GroupEquipmentDsc", S) Then S = EnsembleViewModel.GetTextString("GroupEquipmentDsc", "Group Equipment")
            Return S
        End Get
    End Property
    Public ReadOnly Property GroupEquipment_GroupEquipmentDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupEquipment_GroupEquipmentDsc")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Default
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        If GroupEquipment_GroupEquipmentDsc = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblGroupEquipment", "GroupID")>
    Public ReadOnly Property GroupEquipment_GroupID As Guid
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LK As LKGroupEquipmentViewModel = GroupEquipment_GroupEquipmentLK
            If LK Is Nothing Then Return Nothing
            Return LK.GroupID
        End Get
    End Property
    Public ReadOnly Property GroupEquipment_GroupID_Label() As String
        Get
            Dim S As String = ""
            ' The text key GroupID is shared with GroupMemberID_GroupID_Label.
            If Not UserGetLabelDsc("GroupEquipment_GroupID", S) Then S = EnsembleViewModel.GetTextString("GroupID", "Group ID")
            Return S
        End Get
    End Property
    Public ReadOnly Property GroupEquipment_GroupID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupEquipment_GroupID")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Default
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblGroupEquipment", "SizeRequired")>
    Public ReadOnly Property GroupEquipment_SizeRequired As Boolean
        Get
            ' Nothing is False for a Boolean, so design mode and a missing lookup both show
            ' SizeRequired as False.
            If Bootstrapper.isDesignMode Then Return Nothing
            Dim LK As LKGroupEquipmentViewModel = GroupEquipment_GroupEquipmentLK
            If LK Is Nothing Then Return Nothing
            Return LK.SizeRequired
        End Get
    End Property
    Public ReadOnly Property GroupEquipment_SizeRequired_Label() As String
        Get
            Dim S As String = ""
            If Not UserGetLabelDsc("GroupEquipment_SizeRequired", S) Then S = EnsembleViewModel.GetTextString("SizeRequired", "Size Required")
            Return S
        End Get
    End Property
    ''' <summary>
    ''' Default visibility shows the flag in every mode, whether it is False or True.
    ''' </summary>
    Public ReadOnly Property GroupEquipment_SizeRequired_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupEquipment_SizeRequired")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Default
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblGroupEquipment", "SizeExample", MaxLength:=50)>
    Public ReadOnly Property GroupEquipment_SizeExample As String
        Get
            If Bootstrapper.isDesignMode Then Return "(SizeExample Value)"
            Dim LK As LKGroupEquipmentViewModel = GroupEquipment_GroupEquipmentLK
            If LK Is Nothing Then Return Nothing
            Return LK.SizeExample
        End Get
    End Property
    Public ReadOnly Property GroupEquipment_SizeExample_Label() As String
        Get
            Dim S As String = ""
            If Not UserGetLabelDsc("GroupEquipment_SizeExample", S) Then S = EnsembleViewModel.GetTextString("SizeExample", "Size Example")
            Return S
        End Get
    End Property
    Public ReadOnly Property GroupEquipment_SizeExample_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupEquipment_SizeExample")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Default
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        If GroupEquipment_SizeExample = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblGroupEquipment", "Mandatory")>
    Public ReadOnly Property GroupEquipment_Mandatory As Boolean
        Get
            ' As with SizeRequired, Nothing here means False.
            If Bootstrapper.isDesignMode Then Return Nothing
            Dim LK As LKGroupEquipmentViewModel = GroupEquipment_GroupEquipmentLK
            If LK Is Nothing Then Return Nothing
            Return LK.Mandatory
        End Get
    End Property
    Public ReadOnly Property GroupEquipment_Mandatory_Label() As String
        Get
            Dim S As String = ""
            If Not UserGetLabelDsc("GroupEquipment_Mandatory", S) Then S = EnsembleViewModel.GetTextString("Mandatory", "Mandatory")
            Return S
        End Get
    End Property
    Public ReadOnly Property GroupEquipment_Mandatory_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupEquipment_Mandatory")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Default
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblGroupEquipment", "Cost")>
    Public ReadOnly Property GroupEquipment_Cost As Decimal
        Get
            If Bootstrapper.isDesignMode Then Return 1
            Dim LK As LKGroupEquipmentViewModel = GroupEquipment_GroupEquipmentLK
            If LK Is Nothing Then Return Nothing
            Return LK.Cost
        End Get
    End Property
    Public ReadOnly Property GroupEquipment_Cost_Formatted() As String
        Get
            Dim S As String = ""
            ' Without a lookup the cost is 0, so this still renders a zero currency amount.
            ' GroupEquipment_Cost_Visible hides it only in View mode.
            If Not UserGetFormattedValue("GroupEquipment_Cost", S) Then S = String.Format("{0:c}", GroupEquipment_Cost)
            Return S
        End Get
    End Property
    Public ReadOnly Property GroupEquipment_Cost_Label() As String
        Get
            Dim S As String = ""
            If Not UserGetLabelDsc("GroupEquipment_Cost", S) Then S = EnsembleViewModel.GetTextString("Cost", "Cost")
            Return S
        End Get
    End Property
    Public ReadOnly Property GroupEquipment_Cost_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupEquipment_Cost")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Default
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        ' When the equipment lookup is not found, the getter gives 0, so the cost
                        ' is hidden in View mode as well.
                        If GroupEquipment_Cost = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Property InvoiceTransID_DLInvoiceLK As LKDLInvoiceViewModel
        Get
            ' A load is started only when an invoice ID is set and the cache is either empty or
            ' holds a different invoice. With InvoiceTransID Nothing, the cached lookup is
            ' returned as it is and no request is made.
            If Not InvoiceTransID Is Nothing AndAlso ((Not m_InvoiceTransID_DLInvoiceLK Is Nothing AndAlso m_InvoiceTransID_DLInvoiceLK.ID <> InvoiceTransID) OrElse (m_InvoiceTransID_DLInvoiceLK Is Nothing)) Then
                ' The getter never waits for the invoice lookup. It starts
                ' EnsureInvoiceTransID_DLInvoiceLKLoaded on a thread-pool task and returns
                ' whatever is cached right now: Nothing on the first read, or the previously
                ' loaded invoice after InvoiceTransID has changed. Bindings catch up only when the
                ' load raises its change notifications. The task is neither awaited nor stored, so
                ' an exception thrown inside it never reaches this caller. Several reads made
                ' before the first load finishes can each start their own proxy request, because
                ' nothing is cached until the reply arrives.
                Task.Run(Async Function()
                             Await EnsureInvoiceTransID_DLInvoiceLKLoaded()
                         End Function)
            End If
            ' On the first read after InvoiceTransID is set, this returns Nothing. Once the load
            ' stores the new lookup and raises InvoiceTransID_DLInvoiceLK, a re-read returns it,
            ' and the test above no longer starts a request.
            Return m_InvoiceTransID_DLInvoiceLK
        End Get
        Set(value As LKDLInvoiceViewModel)
            m_InvoiceTransID_DLInvoiceLK = value
            ' Unlike the other lookup setters, this one also writes when InvoiceTransID is
            ' Nothing, so picking an invoice for an order with no invoice always links it.
            ' Assigning Nothing clears the cache without clearing InvoiceTransID.
            If Not m_InvoiceTransID_DLInvoiceLK Is Nothing AndAlso (Not InvoiceTransID = m_InvoiceTransID_DLInvoiceLK.ID OrElse InvoiceTransID Is Nothing) Then
                ' This goes through the InvoiceTransID setter, which needs a loaded ItemModel and
                ' raises InvoiceTransID.
                InvoiceTransID = m_InvoiceTransID_DLInvoiceLK.ID
                If Me.Attached Then
                    ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Cache for the invoice lookup. Besides the setter, EnsureInvoiceTransID_DLInvoiceLKLoaded
    ''' writes it after a successful reply, and that method can be running on a thread-pool task
    ''' started by the getter.
    ''' </summary>
    Dim m_InvoiceTransID_DLInvoiceLK As LKDLInvoiceViewModel
    Public ReadOnly Property InvoiceTransID_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DisplayName)"
            ' Reading the display name goes through InvoiceTransID_DLInvoiceLK, so merely showing
            ' it can start the background invoice request. It returns Nothing until that request
            ' has filled the cache.
            Dim LK As LKDLInvoiceViewModel = InvoiceTransID_DLInvoiceLK
            If LK Is Nothing Then Return Nothing
            Return LK.DisplayName
        End Get
    End Property

    <VSEditor("tblDLInvoice", "TransNo")>
    Public ReadOnly Property InvoiceTransID_TransNo As Integer
        Get
            If Bootstrapper.isDesignMode Then Return 1
            Dim LK As LKDLInvoiceViewModel = InvoiceTransID_DLInvoiceLK
            ' For value-type invoice fields an unloaded lookup gives the type's default, such as 0
            ' or the default Date. The matching _Visible properties treat that default as empty in
            ' View mode.
            If LK Is Nothing Then Return Nothing
            Return LK.TransNo
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_TransNo_Label() As String
        Get
            Dim S As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_TransNo", S) Then S = EnsembleViewModel.GetTextString("TransNo", "Trans No")
            Return S
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_TransNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_TransNo")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Default
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        ' An unloaded invoice gives 0, so the number stays hidden in View mode
                        ' until the background load has finished and the field is read again.
                        If InvoiceTransID_TransNo = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoice", "TransDate")>
    Public ReadOnly Property InvoiceTransID_TransDate As Date
        Get
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
            Dim LK As LKDLInvoiceViewModel = InvoiceTransID_DLInvoiceLK
            If LK Is Nothing Then Return Nothing
            Return LK.TransDate
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_TransDate_Formatted() As String
        Get
            Dim S As String = ""
            ' Unlike the nullable member dates, this Date is always formatted, so an unloaded
            ' invoice shows the default Date as text in modes other than View.
            If Not UserGetFormattedValue("InvoiceTransID_TransDate", S) Then S = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", InvoiceTransID_TransDate)
            Return S
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_TransDate_Label() As String
        Get
            Dim S As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_TransDate", S) Then S = EnsembleViewModel.GetTextString("TransDate", "Trans Date")
            Return S
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_TransDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_TransDate")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Default
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        ' A default Date, which is what an unloaded invoice lookup gives, hides
                        ' the transaction date in View mode.
                        If InvoiceTransID_TransDate = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoice", "Debtor")>
    Public ReadOnly Property InvoiceTransID_Debtor As Guid
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LK As LKDLInvoiceViewModel = InvoiceTransID_DLInvoiceLK
            If LK Is Nothing Then Return Nothing
            Return LK.Debtor
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_Debtor_Label() As String
        Get
            Dim S As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_Debtor", S) Then S = EnsembleViewModel.GetTextString("Debtor", "Debtor")
            Return S
        End Get
    End Property
    ''' <summary>
    ''' Debtor has no emptiness test, so the field shows in View mode even before the invoice lookup
    ''' is loaded.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_Debtor_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_Debtor")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Default
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoice", "TransValue")>
    Public ReadOnly Property InvoiceTransID_TransValue As Decimal
        Get
            If Bootstrapper.isDesignMode Then Return 1
            Dim LK As LKDLInvoiceViewModel = InvoiceTransID_DLInvoiceLK
            If LK Is Nothing Then Return Nothing
            Return LK.TransValue
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_TransValue_Formatted() As String
        Get
            Dim S As String = ""
            If Not UserGetFormattedValue("InvoiceTransID_TransValue", S) Then S = String.Format("{0:c}", InvoiceTransID_TransValue)
            Return S
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_TransValue_Label() As String
        Get
            Dim S As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_TransValue", S) Then S = EnsembleViewModel.GetTextString("TransValue", "Trans Value")
            Return S
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_TransValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_TransValue")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Default
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        If InvoiceTransID_TransValue = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoice", "PaidValue")>
    Public ReadOnly Property InvoiceTransID_PaidValue As Decimal
        Get
            If Bootstrapper.isDesignMode Then Return 1
            Dim LK As LKDLInvoiceViewModel = InvoiceTransID_DLInvoiceLK
            If LK Is Nothing Then Return Nothing
            Return LK.PaidValue
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_PaidValue_Formatted() As String
        Get
            Dim S As String = ""
            If Not UserGetFormattedValue("InvoiceTransID_PaidValue", S) Then S = String.Format("{0:c}", InvoiceTransID_PaidValue)
            Return S
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_PaidValue_Label() As String
        Get
            Dim S As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_PaidValue", S) Then S = EnsembleViewModel.GetTextString("PaidValue", "Paid Value")
            Return S
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_PaidValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_PaidValue")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Default
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        If InvoiceTransID_PaidValue = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoice", "Status", MaxLength:=1)>
    Public ReadOnly Property InvoiceTransID_Status As String
        Get
            ' Design mode shows D, which _Formatted turns into Disputed.
            If Bootstrapper.isDesignMode Then Return "D"
            Dim LK As LKDLInvoiceViewModel = InvoiceTransID_DLInvoiceLK
            If LK Is Nothing Then Return Nothing
            Return LK.Status
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_Status_Formatted() As String
        Get
            Dim S As String = ""
            ' Invoice status codes follow the same scheme. Unlisted codes and a null status show
            ' as an empty string.
            If Not UserGetFormattedValue("InvoiceTransID_Status", S) Then
                If InvoiceTransID_Status Is Nothing Then
                    S = ""
                Else
                    Select Case InvoiceTransID_Status
                        ' For example, N gives Normal. R means Review here, whereas R in the
                        ' member status means Requested Cancellation.
                        Case "D"
                            S = "Disputed"
                        Case "N"
                            S = "Normal"
                        Case "R"
                            S = "Review"
                        Case Else
                            S = ""
                    End Select
                End If
            End If
            Return S
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_Status_Label() As String
        Get
            Dim S As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_Status", S) Then S = EnsembleViewModel.GetTextString("Status", "Status")
            Return S
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_Status_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_Status")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Default
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        If InvoiceTransID_Status = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoice", "OrderNo", MaxLength:=50)>
    Public ReadOnly Property InvoiceTransID_OrderNo As String
        Get
            If Bootstrapper.isDesignMode Then Return "(OrderNo Value)"
            Dim LK As LKDLInvoiceViewModel = InvoiceTransID_DLInvoiceLK
            If LK Is Nothing Then Return Nothing
            Return LK.OrderNo
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_OrderNo_Label() As String
        Get
            Dim S As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_OrderNo", S) Then S = EnsembleViewModel.GetTextString("OrderNo", "Order No")
            Return S
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_OrderNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_OrderNo")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Default
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        If InvoiceTransID_OrderNo = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoice", "InvoiceHeading", MaxLength:=255)>
    Public ReadOnly Property InvoiceTransID_InvoiceHeading As String
        Get
            If Bootstrapper.isDesignMode Then Return "(InvoiceHeading Value)"
            Dim LK As LKDLInvoiceViewModel = InvoiceTransID_DLInvoiceLK
            If LK Is Nothing Then Return Nothing
            Return LK.InvoiceHeading
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_InvoiceHeading_Label() As String
        Get
            Dim S As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_InvoiceHeading", S) Then S = EnsembleViewModel.GetTextString("InvoiceHeading", "Invoice Heading")
            Return S
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_InvoiceHeading_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceHeading")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Default
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        If InvoiceTransID_InvoiceHeading = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoice", "AcademicYear")>
    Public ReadOnly Property InvoiceTransID_AcademicYear As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LK As LKDLInvoiceViewModel = InvoiceTransID_DLInvoiceLK
            If LK Is Nothing Then Return Nothing
            Return LK.AcademicYear
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_AcademicYear_Label() As String
        Get
            Dim S As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_AcademicYear", S) Then S = EnsembleViewModel.GetTextString("AcademicYear", "Academic Year")
            Return S
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_AcademicYear_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_AcademicYear")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Default
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        If Not InvoiceTransID_AcademicYear.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoice", "InvoiceType")>
    Public ReadOnly Property InvoiceTransID_InvoiceType As Byte?
        Get
            ' Design mode returns 1, which _Formatted shows as Pupil Charge.
            If Bootstrapper.isDesignMode Then Return 1
            Dim LK As LKDLInvoiceViewModel = InvoiceTransID_DLInvoiceLK
            If LK Is Nothing Then Return Nothing
            Return LK.InvoiceType
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_InvoiceType_Formatted() As String
        Get
            Dim S As String = ""
            If Not UserGetFormattedValue("InvoiceTransID_InvoiceType", S) Then
                ' InvoiceType is a nullable Byte. When it is Nothing, none of the numeric cases
                ' match and the Else branch shows an empty string, as it does for any code not
                ' listed.
                Select Case InvoiceTransID_InvoiceType
                    ' The cases are not in numeric order, which does not matter because each value
                    ' matches exactly one case. For example, 12 gives Event, and 14, which is not
                    ' listed, gives an empty string.
                    Case 1
                        S = "Pupil Charge"
                    Case 11
                        S = "Audition"
                    Case 12
                        S = "Event"
                    Case 13
                        S = "Study"
                    Case 15
                        S = "Exams Sessions"
                    Case 2
                        S = "Group Membership"
                    Case 3
                        S = "Hire Charge"
                    Case Else
                        S = ""
                End Select
            End If
            Return S
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_InvoiceType_Label() As String
        Get
            Dim S As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_InvoiceType", S) Then S = EnsembleViewModel.GetTextString("InvoiceType", "Invoice Type")
            Return S
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_InvoiceType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceType")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_Default
                    ' InvoiceType has no emptiness test, so a null type is still shown by default,
                    ' with empty formatted text.
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Design Time Constructor"
    'This constructor is only used when we develop the UI at design time in Blend
    Public Shared ReadOnly Property GroupEquipmentOrderViewModel_DesignMode() As GroupEquipmentOrderViewModel
        Get
            ' The design-time model is attached to a fresh collection, so it is added to that
            ' collection's vmList. ItemModelBase is then given an empty model directly.
            Dim VM As New GroupEquipmentOrderViewModel(New GroupEquipmentOrderViewModelCollection, True)
            Dim itemModel = New GroupEquipmentOrderModel
            VM.ItemModelBase = itemModel
            ' When Bootstrapper.isDesignMode is True, the constructor skips DefineMenuToolBar, and
            ' the field getters return their fixed design values without reading this empty model.
            Return VM
        End Get
    End Property
#End Region

#Region "ViewModel Commands"

    Public Async Function EnsureInvoiceTransID_DLInvoiceLKLoaded() As Task
        ' This repeats the getter's test because the method is public and can be awaited directly.
        ' A caller that awaits it has the lookup in place before reading any InvoiceTransID_
        ' property, which a plain read of InvoiceTransID_DLInvoiceLK does not guarantee.
        If Not InvoiceTransID Is Nothing AndAlso ((Not m_InvoiceTransID_DLInvoiceLK Is Nothing AndAlso m_InvoiceTransID_DLInvoiceLK.ID <> InvoiceTransID) OrElse (m_InvoiceTransID_DLInvoiceLK Is Nothing)) Then
            'Async module Load lookup views VM on demand
            Dim Proxy As New DLInvoiceProxy
            ' .Value cannot throw here because the test above already required InvoiceTransID to
            ' have a value.
            Dim reply As ServerLKModelReplyContext(Of LKDLInvoiceModel) = Await Proxy.DLInvoiceLookupItemAsync(InvoiceTransID.Value, False)
            ' On failure the cache is left untouched and the error is shown to the user. The next
            ' read of InvoiceTransID_DLInvoiceLK sees the same mismatch and starts another
            ' request.
            If Not reply.Success Then
                DisplayErrorMessage("Lookup DLInvoice", reply.ErrorContext, Nothing)
            Else
                ' A new lookup view model is built rather than the old one being updated. Anything
                ' still holding the previous instance keeps showing the previous invoice until it
                ' re-reads the property.
                m_InvoiceTransID_DLInvoiceLK = New LKDLInvoiceViewModel
                m_InvoiceTransID_DLInvoiceLK.LKDLInvoiceModel = reply.Model
                ' Only the lookup and its display name are announced. InvoiceTransID_TransNo,
                ' _TransDate and the other invoice fields read the new cache only when something
                ' next queries them.
                RaisePropertyChanged("InvoiceTransID_DLInvoiceLK")
                RaisePropertyChanged("InvoiceTransID_DisplayName")
                ' The reply model is attached to the new lookup before anything is raised, so
                ' listeners and LookupPopulated see a complete lookup.
                LookupPopulated("InvoiceTransID_DLInvoiceLK")
            End If
        End If
    End Function

#End Region

#Region "Overload List<T> methods for specific server proxy implementation"
    Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.ID = ID
        ' The key is set first because the overload below always reads by Me.ID.
        Return Await GetItem(IncludeDependantsMask)
    End Function
    ''' <summary>
    ''' The mask is stored on this model before anything else, so it is in place for the rest of
    ''' this read.
    ''' </summary>
    Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        'With reply to check if success and take error handling / display action
        If UpdateRequired() Then
            ' Lookups are loaded here only for a free-standing model. With a ParentCollection, the
            ' lookup getters return the collection's lists, so locally loaded lists would not be
            ' read.
            If ParentCollection Is Nothing Then Await LoadLookups()
            ' BeforeGetItem runs after the lookups are available and before the proxy call.
            BeforeGetItem()

            ' A new proxy is created for each read, and this method does not keep it.
            Dim Proxy As New GroupEquipmentOrderProxy
            Dim reply = Await Proxy.GetGroupEquipmentOrderAsync(Me.ID, False)
            If reply.Success Then
                'If we have actually read something back then instantiate the ILB viewmodels
                If reply.Model Is Nothing Then
                    ' A successful call with no model means no order has this ID. It is turned
                    ' into a failure with an error message, so callers handle it like any other
                    ' failed read, and the current ItemModel is kept.
                    reply.ResultInformation = ""
                    reply.Success = False
                    reply.ErrorContext = New ErrorContext(String.Format("GroupEquipmentOrder with ID {0} not found", Me.ID), "", "")
                    Return reply.ToServerReplyContext
                End If
                ' Order matters here. The model is swapped in first so that LoadLinkedTables and
                ' AfterGetItem see the new record, and the refresh comes after them so bindings
                ' read the final state.
                Me.ItemModel = reply.Model
                LoadLinkedTables()
                AfterGetItem()
                ' An empty property name signals that every property changed. This covers each
                ' _Label, _Visible and _Formatted property without naming them one by one.
                RaisePropertyChanged("") 'Refresh all bindings 
                ' This is cleared last, after the hooks, so a freshly read record starts
                ' unmodified even if AfterGetItem assigned values through the setters.
                Me.Modified = False
            End If
            ' On a failed proxy call the current ItemModel and the Modified flag are left as they
            ' were, and the proxy's reply is passed back.
            Return reply.ToServerReplyContext()
        End If
        ' This is reached when UpdateRequired reports that no read is needed. No proxy call is
        ' made and the current model stays.
        Return New ServerReplyContext
    End Function
    ''' <summary>
    ''' Each step runs only if the previous one succeeded: OKToSave, BeforeUpdateUserCode, the
    ''' database update, then AfterUpdateUserCode. The first failing reply is returned unchanged,
    ''' and Modified stays True in that case.
    ''' </summary>
    Public Overrides Async Function Save() As Task(Of ServerReplyContext)
        'Just to be safe, sanity checks prior to database update
        Dim reply As ServerReplyContext = Me.OKToSave()
        If reply.Success Then
            reply = Await BeforeUpdateUserCode()
            If reply.Success Then
                'Instantiate a specific proxy for the required service implementation
                Dim Proxy As New GroupEquipmentOrderProxy
                'Update the database
                reply = Await Proxy.UpdateGroupEquipmentOrderAsync(ItemModel, False)
                ' The update sends ItemModel as it stands. The joined lookup properties are
                ' read-only views and are not part of it.
                If reply.Success Then
                    reply = Await AfterUpdateUserCode()
                    If reply.Success Then
                        'Indicate the the model is the same as in the database
                        Me.Modified = False
                        ' Sync data is pushed only after the whole chain has succeeded and
                        ' Modified has been cleared. The replies from the sync calls are not
                        ' inspected, so the returned reply reflects the save chain alone.
                        Await UpdateLKData(Proxy)
                    End If
                End If
            End If
        End If
        ' The reply returned comes from whichever step ran last, so a success here means all four
        ' steps succeeded.
        Return reply
    End Function

    ''' <summary>
    ''' ItemModel must be loaded, because its state flags are read first. Save calls this with the
    ''' same proxy it used for the update.
    ''' </summary>
    Public Async Function UpdateLKData(GroupEquipmentOrderProxy As GroupEquipmentOrderProxy) As Task
        ' The choice rests on the ItemModel state flags. Added or modified records are sent in
        ' full, deleted ones by key only, and a record with neither flag sends nothing.
        If ItemModel.WasAddedOrModified() Then
            ' Fields are copied one by one through the view model properties. A column added to
            ' the order must also be added here, or the sync model will not carry it.
            Dim syncModel As New syncGroupEquipmentOrderModel
            ' Each value is read through this view model's own property, so outside design mode it
            ' comes from ItemModel.
            syncModel.GroupEquipmentOrder = Me.GroupEquipmentOrder
            syncModel.GroupMemberID = Me.GroupMemberID
            syncModel.GroupEquipment = Me.GroupEquipment
            syncModel.OrderDate = Me.OrderDate
            syncModel.Size = Me.Size
            syncModel.Qty = Me.Qty
            syncModel.GoodsValue = Me.GoodsValue
            syncModel.VATRate = Me.VATRate
            syncModel.VATValue = Me.VATValue
            ' InvoiceTransID is a Guid?, so an order without an invoice sends a null rather than a
            ' default Guid.
            syncModel.InvoiceTransID = Me.InvoiceTransID
            Await GroupEquipmentOrderProxy.UpdateGroupEquipmentOrderToSyncAsync(True, syncModel, False)
        ElseIf ItemModel.WasDeleted Then
            ' Deletion needs only the GroupEquipmentOrder key.
            Await GroupEquipmentOrderProxy.DeleteGroupEquipmentOrderToSyncAsync(True, Me.GroupEquipmentOrder, False)
        End If
    End Function

#End Region

#Region "List LookupsLoaded with specific proxy service implementation"
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        'Modify this implementation to include any list argument that have different proxies (with different list model types)
        If Not LookupsLoaded Then
            ' The flag is set before the first Await, so a second call made while lookups are
            ' still loading returns at once instead of starting a second pair of proxy requests.
            ' It also means a failed load is never retried on this instance: the empty list stays
            ' and the flag stays True.
            LookupsLoaded = True
            '---- Start of specialised part

            'Load the GroupMemberLK which member name is GroupMember
            Dim GroupMemberProxy As New GroupMemberProxy
            ' ConfigureAwait(False) lets everything after this await, including the list
            ' assignments and RaisePropertyChanged calls below, run on a thread-pool thread rather
            ' than on the caller's context. Listeners that touch UI objects cannot assume they are
            ' called on the UI thread.
            Dim LKReply As ServerLKModelListReplyContext(Of LKGroupMemberModel) = Await GroupMemberProxy.GroupMemberLookupAsync("", False).ConfigureAwait(False)
            ' The list is filled completely before it is assigned, so a reader of GroupMemberLK
            ' sees either the old list or the whole new one.
            Dim GroupMemberVMList As New List(Of LKGroupMemberViewModel)
            If LKReply.Success Then
                ' Each model in the reply is wrapped in its own new lookup view model, in the
                ' order of ModelList.
                For Each LKM As LKGroupMemberModel In LKReply.ModelList
                    Dim LK As New LKGroupMemberViewModel
                    LK.LKGroupMemberModel = LKM
                    GroupMemberVMList.Add(LK)
                Next
                ' The GroupMemberLK getter prefers the parent collection's list, so a value stored
                ' here is only read back while ParentCollection is Nothing.
                GroupMemberLK = GroupMemberVMList
            Else
                'GroupMember can be optional. In this case completely ignore the GroupMember optional table
                GroupMemberLK = New List(Of LKGroupMemberViewModel)
            End If
            ' These run after either branch, so screens rebuild the member list and name even when
            ' the lookup came back empty after a failed request.
            RaisePropertyChanged("AvailableGroupMemberLK")
            RaisePropertyChanged("GroupMember_DisplayName")
            ' GroupMemberID_DisplayName is raised so that bindings re-run the member search
            ' against the new list.
            RaisePropertyChanged("GroupMemberID_DisplayName")

            'Load the GroupEquipmentLK which member name is GroupEquipment
            Dim GroupEquipmentProxy As New GroupEquipmentProxy
            ' The equipment request starts only after the member request has finished, so the two
            ' lookups load one after the other.
            Dim LKReply2 As ServerLKModelListReplyContext(Of LKGroupEquipmentModel) = Await GroupEquipmentProxy.GroupEquipmentLookupAsync("", False).ConfigureAwait(False)
            Dim GroupEquipmentVMList As New List(Of LKGroupEquipmentViewModel)
            If LKReply2.Success Then
                For Each LKM As LKGroupEquipmentModel In LKReply2.ModelList
                    Dim LK As New LKGroupEquipmentViewModel
                    LK.LKGroupEquipmentModel = LKM
                    GroupEquipmentVMList.Add(LK)
                Next
                ' The same rule as for members applies: this list is only read back while
                ' ParentCollection is Nothing.
                GroupEquipmentLK = GroupEquipmentVMList
            Else
                'GroupEquipment can be optional. In this case completely ignore the GroupEquipment optional table
                GroupEquipmentLK = New List(Of LKGroupEquipmentViewModel)
            End If
            ' This is raised after either branch, so the equipment choices refresh even when the
            ' lookup came back empty.
            RaisePropertyChanged("AvailableGroupEquipmentLK")
            RaisePropertyChanged("GroupEquipment_DisplayName")
            RaisePropertyChanged("GroupEquipment_DisplayName")


            '---- end of specialised part
        End If
        ' Returns True whether or not either lookup request succeeded. Callers learn of a failure
        ' only through the empty lists.
        Return True
    End Function

#End Region

End Class
