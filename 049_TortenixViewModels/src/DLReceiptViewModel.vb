Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class DLReceiptViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Parent Collection"
    ''' <summary>
    ''' This is one receipt row, read either from its editable model or, when no model is
    ''' loaded, from a lookup row. Every setter writes to the model and flags the receipt, its
    ''' parent collection when attached, and the changed property as modified.
    ''' </summary>
    Dim m_ParentCollection As DLReceiptViewModelCollection

    ''' <summary>
    ''' This property shadows the base property with a typed one. The setter keeps both in step
    ''' by copying the same collection into MyBase.ParentListCollection.
    ''' </summary>
    Public Shadows Property ParentCollection As DLReceiptViewModelCollection
        Get
            Return m_ParentCollection
        End Get
        Set(value As DLReceiptViewModelCollection)
            ' Notification and the base-class copy happen only when ChangePropertyValue
            ' reports a change, so assigning the current collection again does nothing.
            If MyBase.ChangePropertyValue(m_ParentCollection, value, "") Then
                RaisePropertyChanged("ParentCollection")
                ' Without this line, ParentCollection and MyBase.ParentListCollection would
                ' refer to different collections.
                MyBase.ParentListCollection = value
            End If
        End Set
    End Property

#End Region


#Region "LK Properties"
    Private m_Debtor_DebtorLK As LKDebtorViewModel
    Private m_InvoiceTransID_DLInvoiceLK As LKDLInvoiceViewModel
    Private m_CardTransaction_CardTransactionLK As LKCardTransactionViewModel
#End Region

#Region "Model Property"
    ''' <summary>
    ''' This is a typed view of MyBase.ItemModelBase. Getters fall back to the lookup row only
    ''' when this is Nothing, while every setter writes through it directly.
    ''' </summary>
    Public Property ItemModel As Models.DLReceiptModel
        Get
            Return MyBase.ItemModelBase
        End Get
        Set(value As Models.DLReceiptModel)
            MyBase.ItemModelBase = value
        End Set
    End Property
#End Region

#Region "Constructors"
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Initialisation used when creating from the collection: a new receipt passes no model and
    ''' makes one with CreateInstance.
    ''' </summary>
    Public Sub New(ParentCollection As DLReceiptViewModelCollection, Attach As Boolean, Optional ItemModel As IBaseModel = Nothing, Optional LKViewModel As ILKBaseViewModel = Nothing)
        Me.ParentCollection = ParentCollection
        If ItemModel IsNot Nothing Then Me.ItemModel = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        If Attach Then ParentCollection.vmList.Add(Me)
        If ParentCollection IsNot Nothing Then ParentCollection.CurrentListViewModel = Me
    End Sub

    Public ReadOnly Property LKDLReceiptViewModel As LKDLReceiptViewModel
        Get
            Return LKViewModel
        End Get
    End Property
#End Region


#Region " Property: TransID as GUID"
    <VSEditor("tblDLReceipt", "TransID")>
    Public Property TransID As Guid
        Get
            ' Every field getter uses the same order: designer placeholder first, then the
            ' loaded model, then the lookup row, then the type's default. A loaded model
            ' always wins over the lookup row.
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If Not ItemModel Is Nothing Then
                Return ItemModel.TransID
            End If
            If Not LKDLReceiptViewModel Is Nothing Then
                Return LKDLReceiptViewModel.GetValue(Of Guid)(LKDLReceiptViewModel.Indexes.ID)
            End If
            ' With neither the model nor the lookup row present, the result is Guid.Empty.
            Return New Guid
        End Get
        Set(value As Guid)
            'Store the old value
            Dim oldvalue As Guid = ItemModel.TransID
            'Change the property value (Return value indicates whether the value has changed)
            Dim changed As Boolean = MyBase.ChangePropertyValue(ItemModel.TransID, value, "TransID")
            ' Only a real change raises notifications, but the modified flags below are set
            ' even when the same value is assigned again. The old value is read before
            ' ChangePropertyValue, so PropertyModified receives the pre-edit value.
            If changed Then
                'Fire a notify property changed on this property
                RaisePropertyChanged("TransID")
            End If
            'Mark the model as being modified - it doesnt know about the parent - to tell the parent (if any), set the IsModified flag to true (see below)
            ItemModel.MarkAsModified()
            'if this item is attached to a parent collection - set the collection IsModified flag to true.
            If Attached Then
                ' ParentCollection is only touched when Attached is true, so a detached
                ' receipt marks just itself and its model.
                ParentCollection.Modified = True
            End If
            'mark this viewodel weel as being modified 
            Modified = True
            'mark the property as being modified and pass in the old value
            PropertyModified("TransID", oldvalue)
        End Set
    End Property
    Public ReadOnly Property TransID_Label As String
        Get
            Dim ret As String = ""
            ' A user-supplied label wins. Only when UserGetLabelDsc returns False is the text
            ' fetched under the key "TransID", with "Trans ID" as the second argument.
            If UserGetLabelDsc("TransID", ret) = False Then
                ret = EnsembleViewModel.GetTextString("TransID", "Trans ID")
            End If
            Return ret
        End Get
    End Property
    Public ReadOnly Property TransID_Visible As Boolean
        Get
            ' User code decides first. Only ContinueProcess reaches the built-in rule, and any
            ' result not listed falls through to False and hides the field.
            Dim retval = UserCodeCheckVisibility("TransID")
            Select Case retval
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ContinueProcess
                    ' TransID is shown in single and list view alike. Unlike TransNo or
                    ' TransDate, an empty value does not hide it.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.SingleView Then
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property TransID_ToolTip As String
        Get
            Dim ret = UserDefinedToolTip("TransID")
            ' VB string equality treats Nothing as "", so a missing and an empty user tooltip
            ' both fall back to the default text.
            If ret = "" Then
                ret = "Enter TransID"
            End If
            Return ret
        End Get
    End Property

#End Region

#Region " Property: TransNo as Integer"
    <VSEditor("tblDLReceipt", "TransNo")>
    Public Property TransNo As Integer
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            End If
            If Not ItemModel Is Nothing Then
                Return ItemModel.TransNo
            End If
            If Not LKDLReceiptViewModel Is Nothing Then
                Return LKDLReceiptViewModel.GetValue(Of Integer)(LKDLReceiptViewModel.Indexes.TransNo)
            End If
            ' With neither source present, the receipt number is 0, which TransNo_Visible
            ' treats as hidden in single view.
            Return New Integer
        End Get
        Set(value As Integer)
            'Store the old value
            Dim oldvalue As Integer = ItemModel.TransNo
            'Change the property value (Return value indicates whether the value has changed)
            Dim changed As Boolean = MyBase.ChangePropertyValue(ItemModel.TransNo, value, "TransNo")
            If changed Then
                'Fire a notify property changed on this property
                RaisePropertyChanged("TransNo")
            End If
            'Mark the model as being modified - it doesnt know about the parent - to tell the parent (if any), set the IsModified flag to true (see below)
            ItemModel.MarkAsModified()
            'if this item is attached to a parent collection - set the collection IsModified flag to true.
            If Attached Then
                ParentCollection.Modified = True
            End If
            'mark this viewodel weel as being modified 
            Modified = True
            'mark the property as being modified and pass in the old value
            PropertyModified("TransNo", oldvalue)
        End Set
    End Property


#Region "Additional Property Parameters: TransNo"
    Public ReadOnly Property TransNo_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("TransNo", ret) = False Then
                ret = EnsembleViewModel.GetTextString("TransNo", "Trans No")
            End If
            Return ret
        End Get
    End Property
    Public ReadOnly Property TransNo_Visible As Boolean
        Get
            Dim retval = UserCodeCheckVisibility("TransNo")
            Select Case retval
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ContinueProcess
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.SingleView Then
                        ' In single view a receipt number of 0 hides the field. In every other
                        ' view it stays visible.
                        If TransNo = 0 Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property TransNo_ToolTip As String
        Get
            Dim ret = UserDefinedToolTip("TransNo")
            If ret = "" Then
                ret = "Enter TransNo"
            End If
            Return ret
        End Get
    End Property

#End Region
#End Region

#Region " Property: TransDate as DateTime"

    Public ReadOnly Property TransDate_Formatted As String
        Get
            Dim ret As String = ""
            If UserGetFormattedValue("TransDate", ret) = False Then
                ' The UI culture supplies the abbreviated month name; day and year are always
                ' two digits, so the century is not shown.
                ret = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TransDate)
            End If
            Return ret
        End Get
    End Property


    <VSEditor("tblDLReceipt", "TransDate")>
    Public Property TransDate As DateTime
        Get
            If Bootstrapper.isDesignMode Then
                Return "01-Jan-2000"
            End If
            If Not ItemModel Is Nothing Then
                Return ItemModel.TransDate
            End If
            If Not LKDLReceiptViewModel Is Nothing Then
                Return LKDLReceiptViewModel.GetValue(Of DateTime)(LKDLReceiptViewModel.Indexes.TransDate)
            End If
            ' With neither source present, the date is DateTime.MinValue, which
            ' TransDate_Visible treats as hidden in single view.
            Return New DateTime
        End Get
        Set(value As DateTime)
            'Store the old value
            Dim oldvalue As DateTime = ItemModel.TransDate
            'Change the property value (Return value indicates whether the value has changed)
            Dim changed As Boolean = MyBase.ChangePropertyValue(ItemModel.TransDate, value, "TransDate")
            If changed Then
                'Fire a notify property changed on this property
                RaisePropertyChanged("TransDate")
                ' TransDate_Formatted is derived from TransDate, so it must be raised with it
                ' or bound text keeps the old date.
                RaisePropertyChanged("TransDate_Formatted")
            End If
            'Mark the model as being modified - it doesnt know about the parent - to tell the parent (if any), set the IsModified flag to true (see below)
            ItemModel.MarkAsModified()
            'if this item is attached to a parent collection - set the collection IsModified flag to true.
            If Attached Then
                ParentCollection.Modified = True
            End If
            'mark this viewodel weel as being modified 
            Modified = True
            'mark the property as being modified and pass in the old value
            PropertyModified("TransDate", oldvalue)
        End Set
    End Property


#Region "Additional Property Parameters: TransDate"
    Public ReadOnly Property TransDate_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("TransDate", ret) = False Then
                ret = EnsembleViewModel.GetTextString("TransDate", "Trans Date")
            End If
            Return ret
        End Get
    End Property
    Public ReadOnly Property TransDate_Visible As Boolean
        Get
            Dim retval = UserCodeCheckVisibility("TransDate")
            Select Case retval
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ContinueProcess
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.SingleView Then
                        ' New DateTime equals DateTime.MinValue, so an unset date hides the
                        ' field in single view.
                        If TransDate = New DateTime Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property TransDate_ToolTip As String
        Get
            Dim ret = UserDefinedToolTip("TransDate")
            If ret = "" Then
                ret = "Enter TransDate"
            End If
            Return ret
        End Get
    End Property

#End Region
#End Region

#Region "Format Function: TransValue_Formatted as String"
    Public ReadOnly Property TransValue_Formatted As String
        Get
            Dim ret As String = ""
            If UserGetFormattedValue("TransValue", ret) = False Then
                ' No format provider is passed, so the symbol and separators follow the
                ' current culture, not the UI culture used for TransDate. For example, 1234.5
                ' shows as "$1,234.50" under en-US.
                ret = String.Format("{0:c}", TransValue)
            End If
            Return ret
        End Get
    End Property
#End Region
#Region " Property: TransValue as Decimal"
    <VSEditor("tblDLReceipt", "TransValue")>
    Public Property TransValue As Decimal
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            End If
            If Not ItemModel Is Nothing Then
                Return ItemModel.TransValue
            End If
            If Not LKDLReceiptViewModel Is Nothing Then
                Return LKDLReceiptViewModel.GetValue(Of Decimal)(LKDLReceiptViewModel.Indexes.TransValue)
            End If
            ' With neither source present, the amount is zero, which TransValue_Visible treats
            ' as hidden in single view.
            Return New Decimal
        End Get
        Set(value As Decimal)
            'Store the old value
            Dim oldvalue As Decimal = ItemModel.TransValue
            'Change the property value (Return value indicates whether the value has changed)
            Dim changed As Boolean = MyBase.ChangePropertyValue(ItemModel.TransValue, value, "TransValue")
            If changed Then
                'Fire a notify property changed on this property
                RaisePropertyChanged("TransValue")
                ' TransValue_Formatted is derived from TransValue, so it must be raised with
                ' it or bound text keeps the old amount.
                RaisePropertyChanged("TransValue_Formatted")
            End If
            'Mark the model as being modified - it doesnt know about the parent - to tell the parent (if any), set the IsModified flag to true (see below)
            ItemModel.MarkAsModified()
            'if this item is attached to a parent collection - set the collection IsModified flag to true.
            If Attached Then
                ParentCollection.Modified = True
            End If
            'mark this viewodel weel as being modified 
            Modified = True
            'mark the property as being modified and pass in the old value
            PropertyModified("TransValue", oldvalue)
        End Set
    End Property


#Region "Additional Property Parameters: TransValue"
    Public ReadOnly Property TransValue_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("TransValue", ret) = False Then
                ret = EnsembleViewModel.GetTextString("TransValue", "Trans Value")
            End If
            Return ret
        End Get
    End Property
    Public ReadOnly Property TransValue_Visible As Boolean
        Get
            Dim retval = UserCodeCheckVisibility("TransValue")
            Select Case retval
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ContinueProcess
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.SingleView Then
                        ' A zero amount hides the field in single view, so a receipt of 0.00
                        ' shows no amount line there. List views still show it.
                        If TransValue = New Decimal Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property TransValue_ToolTip As String
        Get
            Dim ret = UserDefinedToolTip("TransValue")
            If ret = "" Then
                ret = "Enter TransValue"
            End If
            Return ret
        End Get
    End Property

#End Region
#End Region

#Region "Format Function: ReceiptType_Formatted as String"
    Public ReadOnly Property ReceiptType_Formatted As String
        Get
            Dim ret As String = ""
            If UserGetFormattedValue("ReceiptType", ret) = False Then
                ' Codes 6 and 7, and any code above 9, have no case and produce an empty
                ' string, as do values without a listed case.
                Select Case ReceiptType
                    Case 0
                        ret = "Cash"
                    Case 1
                        ret = "Cheque"
                    Case 2
                        ret = "Other"
                    Case 3
                        ret = "Card"
                    Case 4
                        ret = "Online"
                    Case 5
                        ret = "External System"
                    Case 8
                        ret = "Returned"
                    Case 9
                        ret = "None"
                    Case Else
                        ret = ""
                End Select
            End If
            Return ret
        End Get
    End Property
#End Region
#Region " Property: ReceiptType as byte?"
    ''' <summary>
    ''' ReceiptType is nullable here, while the setter passes only value.Value to the model, so
    ''' a stored type is always a concrete byte.
    ''' </summary>
    <VSEditor("tblDLReceipt", "ReceiptType")>
    Public Property ReceiptType As Byte?
        Get
            If Bootstrapper.isDesignMode Then
                Return 0
            End If
            If Not ItemModel Is Nothing Then
                Return ItemModel.ReceiptType
            End If
            If Not LKDLReceiptViewModel Is Nothing Then
                Return LKDLReceiptViewModel.GetValue(Of Byte?)(LKDLReceiptViewModel.Indexes.ReceiptType)
            End If
            ' New Byte? is Nothing, meaning no receipt type when neither the model nor the
            ' lookup row is present.
            Return New Byte?
        End Get
        Set(value As Byte?)
            ' Assigning Nothing returns before any notification or modified flag, so this
            ' property cannot clear a stored receipt type.
            If value.HasValue = False Then
                Return
            End If
            'Store the old value
            Dim oldvalue As Byte? = ItemModel.ReceiptType
            'Change the property value (Return value indicates whether the value has changed)
            Dim changed As Boolean = MyBase.ChangePropertyValue(ItemModel.ReceiptType, value.Value, "ReceiptType")
            If changed Then
                'Fire a notify property changed on this property
                RaisePropertyChanged("ReceiptType")
                ' ReceiptType_Formatted is derived from ReceiptType, so it must be raised with
                ' it or the shown method name stays stale.
                RaisePropertyChanged("ReceiptType_Formatted")
            End If
            'Mark the model as being modified - it doesnt know about the parent - to tell the parent (if any), set the IsModified flag to true (see below)
            ItemModel.MarkAsModified()
            'if this item is attached to a parent collection - set the collection IsModified flag to true.
            If Attached Then
                ParentCollection.Modified = True
            End If
            'mark this viewodel weel as being modified 
            Modified = True
            'mark the property as being modified and pass in the old value
            PropertyModified("ReceiptType", oldvalue)
        End Set
    End Property
    Public ReadOnly Property ReceiptType_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("ReceiptType", ret) = False Then
                ret = EnsembleViewModel.GetTextString("ReceiptType", "Receipt Type")
            End If
            Return ret
        End Get
    End Property
    Public ReadOnly Property ReceiptType_Visible As Boolean
        Get
            Dim retval = UserCodeCheckVisibility("ReceiptType")
            Select Case retval
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ContinueProcess
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.SingleView Then
                        ' ReceiptType stays visible in every view, including when it holds no
                        ' value.
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ReceiptType_ToolTip As String
        Get
            Dim ret = UserDefinedToolTip("ReceiptType")
            If ret = "" Then
                ret = "Enter ReceiptType"
            End If
            Return ret
        End Get
    End Property

#End Region

#Region " Property: Narrative as String"
    ''' <summary>
    ''' The attribute carries the table and column names plus a 256-character limit for the
    ''' narrative.
    ''' </summary>
    <VSEditor("tblDLReceipt", "Narrative", MaxLength:=256)>
    Public Property Narrative As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Narrative Value)"
            End If
            If Not ItemModel Is Nothing Then
                Return ItemModel.Narrative
            End If
            If Not LKDLReceiptViewModel Is Nothing Then
                Return LKDLReceiptViewModel.GetValue(Of String)(LKDLReceiptViewModel.Indexes.Narrative)
            End If
            ' With neither source present, the narrative is Nothing, which the visibility
            ' check treats the same as an empty string.
            Return Nothing
        End Get
        Set(value As String)
            ' Nothing is ignored here, but an empty string is stored and flagged, so a
            ' narrative can only be cleared by assigning "".
            If value Is Nothing Then
                Return
            End If
            'Store the old value
            Dim oldvalue As String = ItemModel.Narrative
            'Change the property value (Return value indicates whether the value has changed)
            Dim changed As Boolean = MyBase.ChangePropertyValue(ItemModel.Narrative, value, "Narrative")
            If changed Then
                'Fire a notify property changed on this property
                RaisePropertyChanged("Narrative")
            End If
            'Mark the model as being modified - it doesnt know about the parent - to tell the parent (if any), set the IsModified flag to true (see below)
            ItemModel.MarkAsModified()
            'if this item is attached to a parent collection - set the collection IsModified flag to true.
            If Attached Then
                ParentCollection.Modified = True
            End If
            'mark this viewodel weel as being modified 
            Modified = True
            'mark the property as being modified and pass in the old value
            PropertyModified("Narrative", oldvalue)
        End Set
    End Property
    Public ReadOnly Property Narrative_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("Narrative", ret) = False Then
                ret = EnsembleViewModel.GetTextString("Narrative", "Narrative")
            End If
            Return ret
        End Get
    End Property
    Public ReadOnly Property Narrative_Visible As Boolean
        Get
            Dim retval = UserCodeCheckVisibility("Narrative")
            Select Case retval
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ContinueProcess
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.SingleView Then
                        ' VB string equality treats Nothing as "", so a null or an empty
                        ' narrative is hidden in single view.
                        If Narrative = "" Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Narrative_ToolTip As String
        Get
            Dim ret = UserDefinedToolTip("Narrative")
            If ret = "" Then
                ret = "Enter Narrative"
            End If
            Return ret
        End Get
    End Property

#End Region

#Region " Property: ChequeNo as String"
    ''' <summary>
    ''' The attribute carries the table and column names plus an 8-character limit for the
    ''' cheque number.
    ''' </summary>
    <VSEditor("tblDLReceipt", "ChequeNo", MaxLength:=8)>
    Public Property ChequeNo As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(ChequeNo Value)"
            End If
            If Not ItemModel Is Nothing Then
                Return ItemModel.ChequeNo
            End If
            If Not LKDLReceiptViewModel Is Nothing Then
                Return LKDLReceiptViewModel.GetValue(Of String)(LKDLReceiptViewModel.Indexes.ChequeNo)
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' Nothing is ignored here, but an empty string is stored and flagged, so a cheque
            ' number can only be cleared by assigning "".
            If value Is Nothing Then
                Return
            End If
            'Store the old value
            Dim oldvalue As String = ItemModel.ChequeNo
            'Change the property value (Return value indicates whether the value has changed)
            Dim changed As Boolean = MyBase.ChangePropertyValue(ItemModel.ChequeNo, value, "ChequeNo")
            If changed Then
                'Fire a notify property changed on this property
                RaisePropertyChanged("ChequeNo")
            End If
            'Mark the model as being modified - it doesnt know about the parent - to tell the parent (if any), set the IsModified flag to true (see below)
            ItemModel.MarkAsModified()
            'if this item is attached to a parent collection - set the collection IsModified flag to true.
            If Attached Then
                ParentCollection.Modified = True
            End If
            'mark this viewodel weel as being modified 
            Modified = True
            'mark the property as being modified and pass in the old value
            PropertyModified("ChequeNo", oldvalue)
        End Set
    End Property
    Public ReadOnly Property ChequeNo_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("ChequeNo", ret) = False Then
                ret = EnsembleViewModel.GetTextString("ChequeNo", "Cheque No")
            End If
            Return ret
        End Get
    End Property
    Public ReadOnly Property ChequeNo_Visible As Boolean
        Get
            Dim retval = UserCodeCheckVisibility("ChequeNo")
            Select Case retval
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ContinueProcess
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.SingleView Then
                        ' VB string equality treats Nothing as "", so a null or an empty
                        ' cheque number is hidden in single view.
                        If ChequeNo = "" Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ChequeNo_ToolTip As String
        Get
            Dim ret = UserDefinedToolTip("ChequeNo")
            If ret = "" Then
                ret = "Enter ChequeNo"
            End If
            Return ret
        End Get
    End Property

#End Region

#Region " Property: Debtor as GUID"
    <VSEditor("tblDLReceipt", "Debtor")>
    Public Property Debtor As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If Not ItemModel Is Nothing Then
                Return ItemModel.Debtor
            End If
            If Not LKDLReceiptViewModel Is Nothing Then
                Return LKDLReceiptViewModel.GetValue(Of Guid)(LKDLReceiptViewModel.Indexes.Debtor)
            End If
            Return New Guid
        End Get
        Set(value As Guid)
            'Store the old value
            Dim oldvalue As Guid = ItemModel.Debtor
            'Change the property value (Return value indicates whether the value has changed)
            Dim changed As Boolean = MyBase.ChangePropertyValue(ItemModel.Debtor, value, "Debtor")
            If changed Then
                'Fire a notify property changed on this property
                RaisePropertyChanged("Debtor")
            End If
            'Mark the model as being modified - it doesnt know about the parent - to tell the parent (if any), set the IsModified flag to true (see below)
            ItemModel.MarkAsModified()
            'if this item is attached to a parent collection - set the collection IsModified flag to true.
            If Attached Then
                ParentCollection.Modified = True
            End If
            'mark this viewodel weel as being modified 
            Modified = True
            'mark the property as being modified and pass in the old value
            PropertyModified("Debtor", oldvalue)
        End Set
    End Property
    Public ReadOnly Property Debtor_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("Debtor", ret) = False Then
                ret = EnsembleViewModel.GetTextString("Debtor", "Debtor")
            End If
            Return ret
        End Get
    End Property
    Public ReadOnly Property Debtor_Visible As Boolean
        Get
            Dim retval = UserCodeCheckVisibility("Debtor")
            Select Case retval
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ContinueProcess
                    ' Debtor stays visible in every view, even when it is Guid.Empty.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.SingleView Then
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Debtor_ToolTip As String
        Get
            Dim ret = UserDefinedToolTip("Debtor")
            If ret = "" Then
                ret = "Enter Debtor"
            End If
            Return ret
        End Get
    End Property

#End Region

#Region " Property: InvoiceTransID as GUID"
    <VSEditor("tblDLReceipt", "InvoiceTransID")>
    Public Property InvoiceTransID As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If Not ItemModel Is Nothing Then
                Return ItemModel.InvoiceTransID
            End If
            If Not LKDLReceiptViewModel Is Nothing Then
                Return LKDLReceiptViewModel.GetValue(Of Guid)(LKDLReceiptViewModel.Indexes.InvoiceTransID)
            End If
            Return New Guid
        End Get
        Set(value As Guid)
            'Store the old value
            Dim oldvalue As Guid = ItemModel.InvoiceTransID
            'Change the property value (Return value indicates whether the value has changed)
            Dim changed As Boolean = MyBase.ChangePropertyValue(ItemModel.InvoiceTransID, value, "InvoiceTransID")
            If changed Then
                'Fire a notify property changed on this property
                RaisePropertyChanged("InvoiceTransID")
            End If
            'Mark the model as being modified - it doesnt know about the parent - to tell the parent (if any), set the IsModified flag to true (see below)
            ItemModel.MarkAsModified()
            'if this item is attached to a parent collection - set the collection IsModified flag to true.
            If Attached Then
                ParentCollection.Modified = True
            End If
            'mark this viewodel weel as being modified 
            Modified = True
            'mark the property as being modified and pass in the old value
            PropertyModified("InvoiceTransID", oldvalue)
        End Set
    End Property
    Public ReadOnly Property InvoiceTransID_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("InvoiceTransID", ret) = False Then
                ret = EnsembleViewModel.GetTextString("InvoiceTransID", "Invoice Trans ID")
            End If
            Return ret
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_Visible As Boolean
        Get
            Dim retval = UserCodeCheckVisibility("InvoiceTransID")
            Select Case retval
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ContinueProcess
                    ' InvoiceTransID stays visible in every view, even when it is Guid.Empty.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.SingleView Then
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_ToolTip As String
        Get
            Dim ret = UserDefinedToolTip("InvoiceTransID")
            If ret = "" Then
                ret = "Enter InvoiceTransID"
            End If
            Return ret
        End Get
    End Property

#End Region

#Region " Property: CardTransaction as Guid?"
    <VSEditor("tblDLReceipt", "CardTransaction")>
    Public Property CardTransaction As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Nothing
            End If
            If Not ItemModel Is Nothing Then
                Return ItemModel.CardTransaction
            End If
            If Not LKDLReceiptViewModel Is Nothing Then
                Return LKDLReceiptViewModel.GetValue(Of Guid?)(LKDLReceiptViewModel.Indexes.CardTransaction)
            End If
            Return Nothing
        End Get
        Set(value As Guid?)
            'Store the old value
            Dim oldvalue As Guid? = ItemModel.CardTransaction
            'Change the property value (Return value indicates whether the value has changed)
            Dim changed As Boolean = MyBase.ChangePropertyValue(ItemModel.CardTransaction, value, "CardTransaction")
            If changed Then
                RaisePropertyChanged("CardTransaction")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("CardTransaction", oldvalue)
        End Set
    End Property

#End Region

#Region " Property: PaySlipNo as String"
    <VSEditor("tblDLReceipt", "PaySlipNo")>
    Public Property PaySlipNo As String
        Get
            If Bootstrapper.isDesignMode Then
                Return Nothing
            End If
            If Not ItemModel Is Nothing Then
                Return ItemModel.PaySlipNo
            End If
            If Not LKDLReceiptViewModel Is Nothing Then
                Return LKDLReceiptViewModel.GetValue(Of String)(LKDLReceiptViewModel.Indexes.PaySlipNo)
            End If
            Return Nothing
        End Get
        Set(value As String)
            'Store the old value
            Dim oldvalue As String = ItemModel.PaySlipNo
            'Change the property value (Return value indicates whether the value has changed)
            Dim changed As Boolean = MyBase.ChangePropertyValue(ItemModel.PaySlipNo, value, "PaySlipNo")
            If changed Then
                RaisePropertyChanged("PaySlipNo")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("PaySlipNo", oldvalue)
        End Set
    End Property

#End Region

#Region " Property: PaySlipDate as Date?"
    <VSEditor("tblDLReceipt", "PaySlipDate")>
    Public Property PaySlipDate As Date?
        Get
            If Bootstrapper.isDesignMode Then
                Return Nothing
            End If
            If Not ItemModel Is Nothing Then
                Return ItemModel.PaySlipDate
            End If
            If Not LKDLReceiptViewModel Is Nothing Then
                Return LKDLReceiptViewModel.GetValue(Of Date?)(LKDLReceiptViewModel.Indexes.PaySlipDate)
            End If
            Return Nothing
        End Get
        Set(value As Date?)
            'Store the old value
            Dim oldvalue As Date? = ItemModel.PaySlipDate
            'Change the property value (Return value indicates whether the value has changed)
            Dim changed As Boolean = MyBase.ChangePropertyValue(ItemModel.PaySlipDate, value, "PaySlipDate")
            If changed Then
                RaisePropertyChanged("PaySlipDate")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("PaySlipDate", oldvalue)
        End Set
    End Property

#End Region

#Region "Extra Code"
#End Region

End Class
