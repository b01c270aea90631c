' Wraps one group equipment order lookup model for display. Each field of the order is exposed as
' a read-only value plus a label, a visibility flag and, for the date and money fields, a
' formatted string. Every value getter guards the same way: in design mode, or before a model is
' set, it returns a fixed placeholder; otherwise it reads straight from
' LKGroupEquipmentOrderModel. Labels and visibility go through the base class's user-level lookups
' keyed by the field name, with language strings as the fallback. GetItem loads the model from the
' server, and until a model is set every field shows its placeholder.
#Region "Imports"
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.Constants
Imports Tortenix.Core
Imports Tortenix.DataProxy

#End Region 'Imports

Public Class LKGroupEquipmentOrderViewModel
  Inherits LKBaseViewModel
  Implements ILKGroupEquipmentOrderViewModel

#Region "Properties"
  ''' <summary>
  ''' Holds the loaded order that every field getter below reads from. While it is Nothing those
  ''' getters return placeholders. GetItem sets it on a successful lookup, and any caller may also
  ''' assign it directly.
  ''' </summary>
  Public Property LKGroupEquipmentOrderModel As LKGroupEquipmentOrderModel Implements ILKGroupEquipmentOrderViewModel.LKGroupEquipmentOrderModel
  Public Overrides ReadOnly Property ID() As Guid
    Get
      ' Design mode is checked first, so the designer never touches the model. The same fixed GUID
      ' also comes back when no model has been loaded yet.
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf LKGroupEquipmentOrderModel Is Nothing Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        Return LKGroupEquipmentOrderModel.ID
      End If
    End Get
  End Property

#Region "Group Equipment Order Properties"

  Public ReadOnly Property GroupEquipmentOrder_Label As String
    Get
      Dim lbl As String = ""
      ' The user-level lookup is tried first, and the lbl it leaves is kept when it reports
      ' success. Only on failure is the language string for the same key used, with the English
      ' text as the default.
      If Not UserGetLabelDsc("GroupEquipmentOrder", lbl) Then
        lbl = Language.GetLanguageString("GroupEquipmentOrder", "Group Equipment Order")
      End If
      Return lbl
    End Get
  End Property
  Public ReadOnly Property GroupEquipmentOrder_Visible As Boolean
    Get
      ' Hide and any unrecognised setting give False. Show and SmartShow both give True, because
      ' this field has no emptiness test for SmartShow.
      Select Case UserCodeCheckVisibility("GroupEquipmentOrder")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.SmartShow
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region 'GroupEquipmentOrder Properties

#Region "GroupMemberID Properties"
  Public Overloads ReadOnly Property GroupMemberID() As Guid Implements ILKGroupEquipmentOrderViewModel.GroupMemberID
    Get
      ' Same guard order as ID: design mode first, then a missing model, and only then the model's
      ' own value.
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf LKGroupEquipmentOrderModel Is Nothing Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        Return LKGroupEquipmentOrderModel.GroupMemberID
      End If
    End Get
  End Property
  Public ReadOnly Property GroupMemberID_Label As String
    Get
      Dim lbl As String = ""
      If Not UserGetLabelDsc("GroupMemberID", lbl) Then
        lbl = Language.GetLanguageString("GroupMemberID", "Group Member ID")
      End If
      Return lbl
    End Get
  End Property
  Public ReadOnly Property GroupMemberID_Visible As Boolean
    Get
      ' SmartShow is treated like Show here because a GUID field has no emptiness test in this
      ' getter.
      Select Case UserCodeCheckVisibility("GroupMemberID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.SmartShow
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region 'GroupMemberID Properties

#Region "GroupEquipment Properties"
  Public ReadOnly Property GroupEquipment() As Guid Implements ILKGroupEquipmentOrderViewModel.GroupEquipment
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf LKGroupEquipmentOrderModel Is Nothing Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        Return LKGroupEquipmentOrderModel.GroupEquipment
      End If
    End Get
  End Property
  Public ReadOnly Property GroupEquipment_Label As String
    Get
      Dim lbl As String = ""
      If Not UserGetLabelDsc("GroupEquipment", lbl) Then
        lbl = Language.GetLanguageString("GroupEquipment", "Group Equipment")
      End If
      Return lbl
    End Get
  End Property
  Public ReadOnly Property GroupEquipment_Visible As Boolean
    Get
      ' As with the other GUID fields, SmartShow does not look at the value and always shows the
      ' field.
      Select Case UserCodeCheckVisibility("GroupEquipment")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.SmartShow
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region ' GroupEquipment PROPERTIES

#Region "OrderDate Properties"
  Public ReadOnly Property OrderDate As Date Implements ILKGroupEquipmentOrderViewModel.OrderDate
    Get
      If Bootstrapper.isDesignMode Then
        ' The placeholder date is returned both in design mode and without a model. It is not the
        ' default Date value, so OrderDate_Visible under SmartShow still shows the field in those
        ' cases.
        Return CDate("01-Jan-2000")
      ElseIf LKGroupEquipmentOrderModel Is Nothing Then
        Return CDate("01-Jan-2000")
      Else
        Return LKGroupEquipmentOrderModel.OrderDate
      End If
    End Get
  End Property
  Public ReadOnly Property OrderDate_Formatted As String
    Get
      Dim fmt As String = ""
      ' NameOf(OrderDate) gives the key "OrderDate", so a user-defined format stored under that
      ' name wins. Otherwise the date is formatted with the current UI culture; for example, 1
      ' January 2000 under an English UI culture becomes 01-Jan-00.
      If Not UserGetFormattedValue(NameOf(OrderDate), fmt) Then
        fmt = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", OrderDate)
      End If
      Return fmt
    End Get
  End Property
  Public ReadOnly Property OrderDate_Label As String
    Get
      Dim lbl As String = ""
      If Not UserGetLabelDsc("OrderDate", lbl) Then
        lbl = Language.GetLanguageString("OrderDate", "Order Date")
      End If
      Return lbl
    End Get
  End Property
  Public ReadOnly Property OrderDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("OrderDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.SmartShow
          ' Comparing a Date with Nothing tests for the default Date, midnight on 1 January of
          ' year 1. Only that value hides the field, and the placeholder date does not match it.
          If OrderDate = Nothing Then
            Return False
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region ' OrderDate PROPERTIES

#Region "Size Properties"
  Public ReadOnly Property Size() As String Implements ILKGroupEquipmentOrderViewModel.Size
    Get
      If Bootstrapper.isDesignMode Then
        Return "(Size Value)"
      ElseIf LKGroupEquipmentOrderModel Is Nothing Then
        Return "(Size Value)"
      Else
        Return LKGroupEquipmentOrderModel.Size
      End If
    End Get
  End Property
  Public ReadOnly Property Size_Label As String
    Get
      Dim lbl As String = ""
      If Not UserGetLabelDsc("Size", lbl) Then
        lbl = Language.GetLanguageString("Size", "Size")
      End If
      Return lbl
    End Get
  End Property
  Public ReadOnly Property Size_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Size")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.SmartShow
          ' In VB a Nothing string also compares equal to "", so a model with no size hides the
          ' field. The "(Size Value)" placeholder is non-empty, so the field shows in design mode
          ' and before loading.
          If Size = "" Then
            Return False
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region ' Size PROPERTIES

#Region "Qty Properties"
  Public ReadOnly Property Qty() As Integer Implements ILKGroupEquipmentOrderViewModel.Qty
    Get
      If Bootstrapper.isDesignMode Then
        ' The placeholder quantity 1 is non-zero, so under SmartShow Qty_Visible shows the field
        ' even when no model is loaded.
        Return 1
      ElseIf LKGroupEquipmentOrderModel Is Nothing Then
        Return 1
      Else
        Return LKGroupEquipmentOrderModel.Qty
      End If
    End Get
  End Property
  Public ReadOnly Property Qty_Label As String
    Get
      Dim lbl As String = ""
      If Not UserGetLabelDsc("Qty", lbl) Then
        lbl = Language.GetLanguageString("Qty", "Qty")
      End If
      Return lbl
    End Get
  End Property
  Public ReadOnly Property Qty_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Qty")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.SmartShow
          ' Only a quantity of exactly 0 hides the field; any other value, negatives included,
          ' shows it.
          If Qty = 0 Then
            Return False
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region ' Qty PROPERTIES

#Region "GoodsValue Properties"
  Public ReadOnly Property GoodsValue As Decimal Implements ILKGroupEquipmentOrderViewModel.GoodsValue
    Get
      If Bootstrapper.isDesignMode Then
        ' The placeholder 1 keeps GoodsValue_Visible true under SmartShow and formats as one
        ' currency unit before a model is loaded.
        Return 1
      ElseIf LKGroupEquipmentOrderModel Is Nothing Then
        Return 1
      Else
        Return LKGroupEquipmentOrderModel.GoodsValue
      End If
    End Get
  End Property
  Public ReadOnly Property GoodsValue_Formatted As String
    Get
      Dim fmt As String = ""
      If Not UserGetFormattedValue(NameOf(GoodsValue), fmt) Then
        ' Without a format provider, String.Format uses the current culture rather than the UI
        ' culture used for OrderDate. For example, 1 formats as £1.00 under en-GB.
        fmt = String.Format("{0:c}", GoodsValue)
      End If
      Return fmt
    End Get
  End Property
  Public ReadOnly Property GoodsValue_Label As String
    Get
      Dim lbl As String = ""
      If Not UserGetLabelDsc("GoodsValue", lbl) Then
        lbl = Language.GetLanguageString("GoodsValue", "Goods Value")
      End If
      Return lbl
    End Get
  End Property
  Public ReadOnly Property GoodsValue_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("GoodsValue")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.SmartShow
          ' The decimal comparison is exact, so 0.00 hides the field while 0.01 shows it.
          If GoodsValue = 0 Then
            Return False
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region ' GoodsValue PROPERTIES

#Region "VATRate Properties"
  Public ReadOnly Property VATRate() As Single Implements ILKGroupEquipmentOrderViewModel.VATRate
    Get
      If Bootstrapper.isDesignMode Then
        ' The rate is a Single, so the placeholder 1 and any non-zero rate, however small, pass
        ' the SmartShow test in VATRate_Visible.
        Return 1
      ElseIf LKGroupEquipmentOrderModel Is Nothing Then
        Return 1
      Else
        Return LKGroupEquipmentOrderModel.VATRate
      End If
    End Get
  End Property
  Public ReadOnly Property VATRate_Label As String
    Get
      Dim lbl As String = ""
      If Not UserGetLabelDsc("VATRate", lbl) Then
        lbl = Language.GetLanguageString("VATRate", "VATRate")
      End If
      Return lbl
    End Get
  End Property
  Public ReadOnly Property VATRate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VATRate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.SmartShow
          If VATRate = 0 Then
            Return False
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region ' VATRate PROPERTIES

#Region "VATValue Properties"
  Public ReadOnly Property VATValue As Decimal Implements ILKGroupEquipmentOrderViewModel.VATValue
    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      ElseIf LKGroupEquipmentOrderModel Is Nothing Then
        Return 1
      Else
        Return LKGroupEquipmentOrderModel.VATValue
      End If
    End Get
  End Property
  Public ReadOnly Property VATValue_Formatted As String
    Get
      Dim fmt As String = ""
      ' Follows the same pattern as GoodsValue_Formatted: a user format stored under "VATValue"
      ' first, then current-culture currency.
      If Not UserGetFormattedValue(NameOf(VATValue), fmt) Then
        fmt = String.Format("{0:c}", VATValue)
      End If
      Return fmt
    End Get
  End Property
  Public ReadOnly Property VATValue_Label As String
    Get
      Dim lbl As String = ""
      If Not UserGetLabelDsc("VATValue", lbl) Then
        lbl = Language.GetLanguageString("VATValue", "VATValue")
      End If
      Return lbl
    End Get
  End Property
  Public ReadOnly Property VATValue_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VATValue")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.SmartShow
          ' As with GoodsValue, only an exact zero hides the VAT amount under SmartShow.
          If VATValue = 0 Then
            Return False
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region ' VATValue PROPERTIES

#Region "InvoiceTransID Properties"
  Public ReadOnly Property InvoiceTransID As Guid? Implements ILKGroupEquipmentOrderViewModel.InvoiceTransID
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf LKGroupEquipmentOrderModel Is Nothing Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        ' The model's nullable value is passed through, so a loaded order without an invoice
        ' transaction yields Nothing. Design mode and a missing model instead yield a non-null
        ' fixed GUID.
        If LKGroupEquipmentOrderModel.InvoiceTransID.HasValue Then
          Return LKGroupEquipmentOrderModel.InvoiceTransID
        Else
          Return Nothing
        End If
      End If
    End Get
  End Property
  Public ReadOnly Property InvoiceTransID_Label As String
    Get
      Dim lbl As String = ""
      If Not UserGetLabelDsc("InvoiceTransID", lbl) Then
        lbl = Language.GetLanguageString("InvoiceTransID", "Invoice Trans ID")
      End If
      Return lbl
    End Get
  End Property
  Public ReadOnly Property InvoiceTransID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("InvoiceTransID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        ' Because the placeholders are non-null, only a loaded model that lacks an invoice
        ' transaction hides the field under SmartShow.
        Case TortenixCoreEnums.CheckVisibilityEnum.SmartShow
          'may be nothing
          If InvoiceTransID Is Nothing Then
            Return False
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region ' InvoiceTransID PROPERTIES

  Public Overrides ReadOnly Property AbbrvDsc() As String
    Get
      ' An abbreviation from GetAbbrv takes priority. When it is empty, one is derived from
      ' DisplayName, so both properties depend on GetDisplayName.
      Dim abbrv As String = GetAbbrv()
      If abbrv = "" Then
        abbrv = CoreFunctions.GetAbbreviation(DisplayName)
      End If
      Return abbrv
    End Get
  End Property
  Public Overrides ReadOnly Property DisplayName() As String
    Get
      Dim title As String = GetDisplayName()
      Return title
    End Get
  End Property

#End Region 'Properties

#Region "Methods"

  ''' <summary>
  ''' Fetches the order with the given ID through a new proxy; callers should check the returned
  ''' reply before relying on the fields.
  ''' </summary>
  Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
    Dim lkProxy As New GroupEquipmentOrderProxy
    Dim LKModelReply As ServerLKModelReplyContext(Of LKGroupEquipmentOrderModel) = Await lkProxy.GroupEquipmentOrderLookupItemAsync(ID, False)
    ' On failure the reply is converted and returned before the assignment, so the previously
    ' loaded model, or Nothing, stays in place.
    If Not LKModelReply.Success Then Return LKModelReply.ToServerReplyContext
    ' Replacing the model switches every field getter from placeholders or old values to the new
    ' order.
    Me.LKGroupEquipmentOrderModel = LKModelReply.Model
    Return New ServerReplyContext
  End Function

#End Region 'Methods

End Class
