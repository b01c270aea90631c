' Exposes one DLInvoice record to a data-bound view: each field getter reads from the wrapped
' ItemModel, falls back to the LKDLInvoiceViewModel lookup row when no model is loaded, and
' returns a fixed placeholder in design mode. Setters write into ItemModel and raise change
' notifications. They then flag the model, this item and, when attached, the ParentCollection as
' modified, and hand the previous value to PropertyModified. Companion _Label, _Visible, _ToolTip
' and _Formatted properties ask the user-defined override hooks first and use built-in defaults
' only when those give nothing. Setters read ItemModel without a null check, so a model must be
' assigned before any field is written.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class DLInvoiceViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Holds the invoice line view model currently selected under this invoice.
    ''' </summary>
    Private m_CurrentDLInvoiceLineViewModel As DLInvoiceLineViewModel
    ''' <summary>
    ''' Lookup lists that supply the choices for the invoice's coded fields; each holds view models
    ''' of the matching LK type.
    ''' </summary>
    Private m_AcademicYearLK As List(Of LKAcademicYearViewModel)
    Private m_VATCodeLK As List(Of LKVATCodeViewModel)
    Private m_BursaryLK As List(Of LKBursaryViewModel)
    Private m_RemissionLK As List(Of LKRemissionViewModel)
    Private m_DiscountCodeLK As List(Of LKDiscountCodeViewModel)
    Private m_LedgerCodeLK As List(Of LKLedgerCodeViewModel)
    Private m_UserLK As List(Of LKUserViewModel)
    Private m_ServiceTypeLK As List(Of LKServiceTypeViewModel)
    ''' <summary>
    ''' Single lookup entries, unlike the lists above: the debtor and academic year records resolved
    ''' for this invoice rather than the full set of choices.
    ''' </summary>
    Private m_Debtor_DebtorLK As LKDebtorViewModel
    Private m_AcademicYear_AcademicYearLK As LKAcademicYearViewModel
    ''' <summary>
    ''' Expanded or collapsed state for each collapsible section of the invoice view.
    ''' </summary>
    Private m_DebtorIsExpanded As Boolean
    Private m_LedgerIsExpanded As Boolean
    Private m_PaymentScheduleIsExpanded As Boolean
    Private m_CardIsExpanded As Boolean
    Private m_InvoiceDetailIsExpanded As Boolean
    ''' <summary>
    ''' Child view models and collections that hold the related debtor, card schedule, ledger
    ''' selection and card transaction data shown alongside the invoice.
    ''' </summary>
    Private m_DebtorViewModel As DebtorViewModel
    Private m_CardScheduleViewModelCollection As CardScheduleViewModelCollection
    ''' <summary>
    ''' Visibility and filter switches for the payment schedule and card transaction panels, and
    ''' whether allocated transactions are listed.
    ''' </summary>
    Private m_PaymentScheduleVisible As Boolean
    Private m_Debtor_SelectLedgerViewModelCollection As Debtor_SelectLedgerViewModelCollection
    Private m_ShowAllocatedTransactions As Boolean
    Private m_CardTransactionViewModelCollection As CardTransactionViewModelCollection
    Private m_CardTransactionsVisible As Boolean

    ''' <summary>
    ''' Backing field for the collection this invoice belongs to; the field setters set its Modified
    ''' flag only while Attached is true.
    ''' </summary>
    Private m_ParentCollection As DLInvoiceViewModelCollection
    Public Property ParentCollection() As DLInvoiceViewModelCollection
        Get
            Return m_ParentCollection
        End Get
        Set(ByVal value As DLInvoiceViewModelCollection)
            ' An empty name is passed here, so the notification is raised explicitly on the next
            ' line rather than through ChangePropertyValue.
            If ChangePropertyValue(Of DLInvoiceViewModelCollection)(m_ParentCollection, value, "") Then
                RaisePropertyChanged("ParentCollection")
                ' Keeps the base class's untyped list reference in step with the typed parent.
                ' Without this, base logic working through ParentListCollection would still see
                ' the old collection. This runs only when the value actually changed.
                ParentListCollection = value

            End If
        End Set
    End Property

    ''' <summary>
    ''' Typed view of the base class's ItemModelBase, so every field property can reach
    ''' DLInvoiceModel members directly.
    ''' </summary>
    Public Property ItemModel As Tortenix.Models.DLInvoiceModel
        Get
            ' DirectCast passes Nothing through as Nothing, but throws InvalidCastException if
            ' ItemModelBase holds a model of any other type.
            Return DirectCast(ItemModelBase, Tortenix.Models.DLInvoiceModel)
        End Get
        Set(value As Tortenix.Models.DLInvoiceModel)
            ' Stores through the base property so base-class logic and this typed view always
            ' share one model instance.
            ItemModelBase = value
        End Set
    End Property

#Region "Public Properties"

#Region "Common_Fields"

    ''' <summary>
    ''' The attribute ties the property to its table and column; string fields further down also
    ''' give a MaxLength for the editor.
    ''' </summary>
    <VSEditor("tblDLInvoice", "TransID")>
    Public Property [TransID] As System.Guid
        Get
            ' Design mode returns a fixed placeholder, so designers can render the view without a
            ' model or lookup row.
            If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' A loaded model always wins over the lookup row, even when the model's value is
            ' empty.
            If ItemModel IsNot Nothing Then Return ItemModel.TransID
            ' The lookup row is read with the key "ID", not "TransID", so the lookup source must
            ' expose the invoice key under that name.
            If LKDLInvoiceViewModel IsNot Nothing Then Return LKDLInvoiceViewModel.GetValue(Of System.Guid)("ID")
            ' With neither source, Nothing becomes the default of the return type: Guid.Empty
            ' here, 0 for TransNo, the default Date for TransDate.
            Return Nothing
        End Get
        Set(value As System.Guid)
            ' The old value is captured before the change so PropertyModified receives the
            ' pre-edit value.
            Dim oldValue = ItemModel.TransID
            ' Only the notification depends on whether the value changed; the modified flags and
            ' PropertyModified below run even when the same value is written again.
            If ChangePropertyValue(Of System.Guid)(ItemModel.TransID, value, "TransID") Then RaisePropertyChanged("TransID")
            ' The model is marked modified on every write, including a write of an unchanged
            ' value.
            ItemModel.MarkAsModified()
            ' A detached item changes only its own Modified flag; the parent collection is updated
            ' only while Attached is true.
            If Attached Then ParentCollection.Modified = True
            Modified = True
            ' Reports the field name and old value as the last step, after every flag is already
            ' set, so handlers see a consistent modified state.
            PropertyModified("TransID", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' The user-defined label is used when UserGetLabelDsc returns True. Otherwise the text comes
    ''' from EnsembleViewModel keyed by field name, with the readable caption as its default.
    ''' </summary>
    Public ReadOnly Property TransID_Label() As String
        Get
            Dim UserLabelDsc As String = ""
            If Not UserGetLabelDsc("TransID", UserLabelDsc) Then UserLabelDsc = EnsembleViewModel.GetTextString("TransID", "Trans ID")
            Return UserLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Resolves the field's visibility from the user-defined rule: Hide gives False, Show gives
    ''' True, any unrecognised result gives False.
    ''' </summary>
    Public ReadOnly Property TransID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransID")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' For TransID both view modes return True, so ConditionalLogic always shows this
                ' field; contrast TransNo, which hides a zero in Display mode.
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ConditionalLogic
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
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
    ''' The user-defined tooltip is taken first; otherwise a generic "Enter &lt;field&gt;" prompt is
    ''' used.
    ''' </summary>
    Public ReadOnly Property TransID_ToolTip() As String
        Get
            Dim UserToolTip As String = UserDefinedToolTip("TransID")
            ' In VB a Nothing string compares equal to "", so a hook that returns Nothing also
            ' gets the default prompt.
            If UserToolTip = "" Then UserToolTip = "Enter TransID"
            Return UserToolTip
        End Get
    End Property

    ''' <summary>
    ''' Integer transaction number; same read fallbacks and write sequence as TransID.
    ''' </summary>
    <VSEditor("tblDLInvoice", "TransNo")>
    Public Property [TransNo] As Integer
        Get
            ' The design-time placeholder is 1, which keeps TransNo_Visible showing the field in
            ' the designer.
            If Bootstrapper.isDesignMode Then Return 1
            If ItemModel IsNot Nothing Then Return ItemModel.TransNo
            If LKDLInvoiceViewModel IsNot Nothing Then Return LKDLInvoiceViewModel.GetValue(Of Integer)("TransNo")
            Return Nothing
        End Get
        Set(value As Integer)
            ' Reading ItemModel.TransNo here throws NullReferenceException when no model is
            ' loaded, so set values only on an item with a model.
            Dim oldValue = ItemModel.TransNo
            If ChangePropertyValue(Of Integer)(ItemModel.TransNo, value, "TransNo") Then RaisePropertyChanged("TransNo")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("TransNo", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property TransNo_Label() As String
        Get
            Dim UserLabelDsc As String = ""
            If Not UserGetLabelDsc("TransNo", UserLabelDsc) Then UserLabelDsc = EnsembleViewModel.GetTextString("TransNo", "Trans No")
            Return UserLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Same Hide/Show/Else handling as TransID_Visible, with a Display-mode rule for
    ''' ConditionalLogic.
    ''' </summary>
    Public ReadOnly Property TransNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransNo")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ConditionalLogic
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                        ' In Display mode a zero TransNo is hidden, so a record that has no number
                        ' yet shows no empty number; edit modes still show it so it can be
                        ' entered.
                        If Me.TransNo = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TransNo_ToolTip() As String
        Get
            Dim UserToolTip As String = UserDefinedToolTip("TransNo")
            If UserToolTip = "" Then UserToolTip = "Enter TransNo"
            Return UserToolTip
        End Get
    End Property

    ''' <summary>
    ''' Display text for TransDate: a user-defined format wins, and otherwise the date is written as
    ''' two-digit day, abbreviated month name and two-digit year.
    ''' </summary>
    Public ReadOnly Property TransDate_Formatted() As String
        Get
            Dim UserValueDsc As String = ""
            ' The month abbreviation follows the current UI culture explicitly, so it is localised
            ' by the UI language rather than the regional format culture.
            If Not UserGetFormattedValue("TransDate", UserValueDsc) Then UserValueDsc = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TransDate)
            Return UserValueDsc
        End Get
    End Property

    <VSEditor("tblDLInvoice", "TransDate")>
    Public Property [TransDate] As Date
        Get
            ' Fixed design-time date, so the formatted and visible properties have a real date to
            ' work with in the designer.
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then Return ItemModel.TransDate
            If LKDLInvoiceViewModel IsNot Nothing Then Return LKDLInvoiceViewModel.GetValue(Of Date)("TransDate")
            ' With no model or lookup row this returns the default Date, which TransDate_Visible
            ' treats as no date.
            Return Nothing
        End Get
        Set(value As Date)
            Dim oldValue = ItemModel.TransDate
            ' Both the raw date and its formatted text are notified, so bound labels showing
            ' TransDate_Formatted refresh when the date changes.
            If ChangePropertyValue(Of Date)(ItemModel.TransDate, value, "TransDate") Then
                RaisePropertyChanged("TransDate")
                RaisePropertyChanged("TransDate_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("TransDate", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property TransDate_Label() As String
        Get
            Dim UserLabelDsc As String = ""
            If Not UserGetLabelDsc("TransDate", UserLabelDsc) Then UserLabelDsc = EnsembleViewModel.GetTextString("TransDate", "Trans Date")
            Return UserLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Hide, Show and unrecognised results are handled as in the other _Visible properties; only
    ''' the ConditionalLogic branch checks the date.
    ''' </summary>
    Public ReadOnly Property TransDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransDate")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ConditionalLogic
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                        ' Comparing with Nothing tests for the default Date, so an unset date is
                        ' hidden in Display mode but offered for entry in edit modes.
                        If Me.TransDate = Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TransDate_ToolTip() As String
        Get
            Dim UserToolTip As String = UserDefinedToolTip("TransDate")
            If UserToolTip = "" Then UserToolTip = "Enter TransDate"
            Return UserToolTip
        End Get
    End Property

    ''' <summary>
    ''' Key of the debtor this invoice is raised against; reads and writes follow the TransID
    ''' pattern.
    ''' </summary>
    <VSEditor("tblDLInvoice", "Debtor")>
    Public Property [Debtor] As System.Guid
        Get
            If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then Return ItemModel.Debtor
            If LKDLInvoiceViewModel IsNot Nothing Then Return LKDLInvoiceViewModel.GetValue(Of System.Guid)("Debtor")
            ' With no source this yields Guid.Empty rather than a null, since the property type is
            ' not nullable.
            Return Nothing
        End Get
        Set(value As System.Guid)
            Dim oldValue = ItemModel.Debtor
            If ChangePropertyValue(Of System.Guid)(ItemModel.Debtor, value, "Debtor") Then RaisePropertyChanged("Debtor")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("Debtor", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Debtor_Label() As String
        Get
            Dim UserLabelDsc As String = ""
            If Not UserGetLabelDsc("Debtor", UserLabelDsc) Then UserLabelDsc = EnsembleViewModel.GetTextString("Debtor", "Debtor")
            Return UserLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Same Hide/Show/Else handling as the other _Visible properties.
    ''' </summary>
    Public ReadOnly Property Debtor_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' As with TransID, both branches return True, so an empty Debtor key is still
                ' shown in Display mode.
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ConditionalLogic
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Debtor_ToolTip() As String
        Get
            Dim UserToolTip As String = UserDefinedToolTip("Debtor")
            If UserToolTip = "" Then UserToolTip = "Enter Debtor"
            Return UserToolTip
        End Get
    End Property

    ''' <summary>
    ''' Currency text for TransValue. A user-defined format wins; otherwise "{0:c}" formats with the
    ''' current culture, so 1234.5 becomes "$1,234.50" under en-US or "£1,234.50" under en-GB.
    ''' </summary>
    Public ReadOnly Property TransValue_Formatted() As String
        Get
            Dim UserValueDsc As String = ""
            If Not UserGetFormattedValue("TransValue", UserValueDsc) Then UserValueDsc = String.Format("{0:c}", Me.TransValue)
            Return UserValueDsc
        End Get
    End Property

    ''' <summary>
    ''' Decimal invoice amount; the design-time value of 1 keeps TransValue_Visible showing it in
    ''' the designer.
    ''' </summary>
    <VSEditor("tblDLInvoice", "TransValue")>
    Public Property [TransValue] As System.Decimal
        Get
            If Bootstrapper.isDesignMode Then Return 1
            If ItemModel IsNot Nothing Then Return ItemModel.TransValue
            If LKDLInvoiceViewModel IsNot Nothing Then Return LKDLInvoiceViewModel.GetValue(Of System.Decimal)("TransValue")
            Return Nothing
        End Get
        Set(value As System.Decimal)
            Dim oldValue = ItemModel.TransValue
            ' The formatted text is notified together with the raw value so currency labels stay
            ' in step.
            If ChangePropertyValue(Of System.Decimal)(ItemModel.TransValue, value, "TransValue") Then
                RaisePropertyChanged("TransValue")
                RaisePropertyChanged("TransValue_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("TransValue", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property TransValue_Label() As String
        Get
            Dim UserLabelDsc As String = ""
            If Not UserGetLabelDsc("TransValue", UserLabelDsc) Then UserLabelDsc = EnsembleViewModel.GetTextString("TransValue", "Trans Value")
            Return UserLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Same Hide/Show/Else handling as the other _Visible properties.
    ''' </summary>
    Public ReadOnly Property TransValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransValue")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ConditionalLogic
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                        ' A zero amount is hidden in Display mode; in edit modes the field always
                        ' shows so a value can be typed.
                        If Me.TransValue = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TransValue_ToolTip() As String
        Get
            Dim UserToolTip As String = UserDefinedToolTip("TransValue")
            If UserToolTip = "" Then UserToolTip = "Enter TransValue"
            Return UserToolTip
        End Get
    End Property

    ''' <summary>
    ''' Currency text for PaidValue, built the same way as TransValue_Formatted: 25 becomes "$25.00"
    ''' under en-US.
    ''' </summary>
    Public ReadOnly Property PaidValue_Formatted() As String
        Get
            Dim UserValueDsc As String = ""
            If Not UserGetFormattedValue("PaidValue", UserValueDsc) Then UserValueDsc = String.Format("{0:c}", Me.PaidValue)
            Return UserValueDsc
        End Get
    End Property

    ''' <summary>
    ''' Decimal paid amount; same design-time value and read fallbacks as TransValue.
    ''' </summary>
    <VSEditor("tblDLInvoice", "PaidValue")>
    Public Property [PaidValue] As System.Decimal
        Get
            If Bootstrapper.isDesignMode Then Return 1
            If ItemModel IsNot Nothing Then Return ItemModel.PaidValue
            If LKDLInvoiceViewModel IsNot Nothing Then Return LKDLInvoiceViewModel.GetValue(Of System.Decimal)("PaidValue")
            Return Nothing
        End Get
        Set(value As System.Decimal)
            Dim oldValue = ItemModel.PaidValue
            If ChangePropertyValue(Of System.Decimal)(ItemModel.PaidValue, value, "PaidValue") Then
                RaisePropertyChanged("PaidValue")
                RaisePropertyChanged("PaidValue_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("PaidValue", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property PaidValue_Label() As String
        Get
            Dim UserLabelDsc As String = ""
            If Not UserGetLabelDsc("PaidValue", UserLabelDsc) Then UserLabelDsc = EnsembleViewModel.GetTextString("PaidValue", "Paid Value")
            Return UserLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Same Hide/Show/Else handling as the other _Visible properties.
    ''' </summary>
    Public ReadOnly Property PaidValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaidValue")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ConditionalLogic
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                        ' In Display mode an invoice with nothing paid hides the paid amount
                        ' instead of showing a zero.
                        If Me.PaidValue = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PaidValue_ToolTip() As String
        Get
            Dim UserToolTip As String = UserDefinedToolTip("PaidValue")
            If UserToolTip = "" Then UserToolTip = "Enter PaidValue"
            Return UserToolTip
        End Get
    End Property

    ''' <summary>
    ''' Maps the one-character Status code to a word: "D" gives Disputed, "N" gives Normal, "R"
    ''' gives Review. A user-defined format, when supplied, takes precedence over this table.
    ''' </summary>
    Public ReadOnly Property Status_Formatted() As String
        Get
            Dim UserValueDsc As String = ""
            If Not UserGetFormattedValue("Status", UserValueDsc) Then
                ' A null status is checked before the Select so it yields empty text without
                ' reaching the comparison.
                If Me.Status Is Nothing Then
                    UserValueDsc = ""
                Else
                    Select Case Me.Status
                        Case "D"
                            UserValueDsc = "Disputed"
                        Case "N"
                            UserValueDsc = "Normal"
                        Case "R"
                            UserValueDsc = "Review"
                        ' Any code outside the three known letters, such as "X" or a lower-case
                        ' "d", shows as empty text instead of failing.
                        Case Else
                            UserValueDsc = ""
                    End Select
                End If
            End If
            Return UserValueDsc
        End Get
    End Property

    ''' <summary>
    ''' MaxLength of 1 matches the single-letter codes decoded by Status_Formatted.
    ''' </summary>
    <VSEditor("tblDLInvoice", "Status", MaxLength:=1)>
    Public Property [Status] As String
        Get
            ' The design-time code "D" makes the designer show "Disputed" as sample text.
            If Bootstrapper.isDesignMode Then Return ("D")
            If ItemModel IsNot Nothing Then Return ItemModel.Status
            If LKDLInvoiceViewModel IsNot Nothing Then Return LKDLInvoiceViewModel.GetValue(Of String)("Status")
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing value is ignored completely: nothing is written, no notification is raised
            ' and no modified flag is set. Only an explicit string, including "", changes the
            ' field.
            If value IsNot Nothing Then
                Dim oldValue = ItemModel.Status
                If ChangePropertyValue(Of String)(ItemModel.Status, value, "Status") Then
                    RaisePropertyChanged("Status")
                    ' Status_Formatted is notified alongside Status because its text comes from
                    ' the code.
                    RaisePropertyChanged("Status_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("Status", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Status_Label() As String
        Get
            Dim UserLabelDsc As String = ""
            If Not UserGetLabelDsc("Status", UserLabelDsc) Then UserLabelDsc = EnsembleViewModel.GetTextString("Status", "Status")
            Return UserLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Same Hide/Show/Else handling as the other _Visible properties.
    ''' </summary>
    Public ReadOnly Property Status_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ConditionalLogic
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                        ' In VB, Nothing compares equal to "", so a status that is null or empty
                        ' is hidden in Display mode.
                        If Me.Status = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Status_ToolTip() As String
        Get
            Dim UserToolTip As String = UserDefinedToolTip("Status")
            If UserToolTip = "" Then UserToolTip = "Enter Status"
            Return UserToolTip
        End Get
    End Property

    ''' <summary>
    ''' Free-text order reference of up to 50 characters.
    ''' </summary>
    <VSEditor("tblDLInvoice", "OrderNo", MaxLength:=50)>
    Public Property [OrderNo] As String
        Get
            If Bootstrapper.isDesignMode Then Return ("(OrderNo Value)")
            If ItemModel IsNot Nothing Then Return ItemModel.OrderNo
            If LKDLInvoiceViewModel IsNot Nothing Then Return LKDLInvoiceViewModel.GetValue(Of String)("OrderNo")
            Return Nothing
        End Get
        Set(value As String)
            ' As with Status, writing Nothing leaves the order number and every modified flag
            ' untouched.
            If value IsNot Nothing Then
                Dim oldValue = ItemModel.OrderNo
                If ChangePropertyValue(Of String)(ItemModel.OrderNo, value, "OrderNo") Then RaisePropertyChanged("OrderNo")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("OrderNo", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property OrderNo_Label() As String
        Get
            Dim UserLabelDsc As String = ""
            If Not UserGetLabelDsc("OrderNo", UserLabelDsc) Then UserLabelDsc = EnsembleViewModel.GetTextString("OrderNo", "Order No")
            Return UserLabelDsc
        End Get
    End Property

    Public ReadOnly Property OrderNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("OrderNo")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ConditionalLogic
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                        ' Because Nothing equals "" in VB string comparison, a missing or empty
                        ' order number is hidden in Display mode.
                        If Me.OrderNo = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property OrderNo_ToolTip() As String
        Get
            Dim UserToolTip As String = UserDefinedToolTip("OrderNo")
            If UserToolTip = "" Then UserToolTip = "Enter OrderNo"
            Return UserToolTip
        End Get
    End Property

    ''' <summary>
    ''' Free-text heading of up to 255 characters; reads and writes follow the OrderNo pattern, and
    ''' a Nothing write is ignored.
    ''' </summary>
    <VSEditor("tblDLInvoice", "InvoiceHeading", MaxLength:=255)>
    Public Property [InvoiceHeading] As String
        Get
            If Bootstrapper.isDesignMode Then Return ("(InvoiceHeading Value)")
            If ItemModel IsNot Nothing Then Return ItemModel.InvoiceHeading
            If LKDLInvoiceViewModel IsNot Nothing Then Return LKDLInvoiceViewModel.GetValue(Of String)("InvoiceHeading")
            Return Nothing
        End Get
        Set(value As String)
            ' Only non-null headings are written; clearing the heading needs "" rather than
            ' Nothing.
            If value IsNot Nothing Then
                Dim oldValue = ItemModel.InvoiceHeading
                If ChangePropertyValue(Of String)(ItemModel.InvoiceHeading, value, "InvoiceHeading") Then RaisePropertyChanged("InvoiceHeading")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("InvoiceHeading", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property InvoiceHeading_Label() As String
        Get
            Dim UserLabelDsc As String = ""
            If Not UserGetLabelDsc("InvoiceHeading", UserLabelDsc) Then UserLabelDsc = EnsembleViewModel.GetTextString("InvoiceHeading", "Invoice Heading")
            Return UserLabelDsc
        End Get
    End Property

    Public ReadOnly Property InvoiceHeading_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceHeading")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ConditionalLogic
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                        ' A null or empty heading is hidden in Display mode but stays editable in
                        ' the other modes.
                        If Me.InvoiceHeading = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property InvoiceHeading_ToolTip() As String
        Get
            Dim UserToolTip As String = UserDefinedToolTip("InvoiceHeading")
            If UserToolTip = "" Then UserToolTip = "Enter InvoiceHeading"
            Return UserToolTip
        End Get
    End Property

    ''' <summary>
    ''' Optional academic year key, nullable so an invoice can have no year assigned.
    ''' </summary>
    <VSEditor("tblDLInvoice", "AcademicYear")>
    Public Property [AcademicYear] As System.Nullable(Of System.Guid)
        Get
            ' Unlike the non-nullable keys, the design-time value here is a present Guid.Empty
            ' rather than a null.
            If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Once a model is loaded, its value decides the result: an empty model value returns a
            ' null below and does not fall back to the lookup row.
            If ItemModel IsNot Nothing Then
                If ItemModel.AcademicYear.HasValue Then Return ItemModel.AcademicYear
                ' Returning Nothing from a Nullable getter gives a value with HasValue False, not
                ' Guid.Empty.
                Return Nothing
            End If
            ' The lookup row is read as a nullable Guid, so a missing year there also comes back
            ' as a null rather than Guid.Empty.
            If LKDLInvoiceViewModel IsNot Nothing Then Return LKDLInvoiceViewModel.GetValue(Of System.Nullable(Of System.Guid))("AcademicYear")
            Return Nothing
        End Get
        Set(value As System.Nullable(Of System.Guid))
            ' A null value is accepted and written here, unlike the string setters, so clearing
            ' the year goes through the normal modified sequence.
            Dim oldValue = ItemModel.AcademicYear
            If ChangePropertyValue(Of System.Nullable(Of System.Guid))(ItemModel.AcademicYear, value, "AcademicYear") Then RaisePropertyChanged("AcademicYear")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("AcademicYear", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' The label falls back to "Academic Year" when no user-defined label is given.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Label() As String
        Get
            Dim UserLabelDsc As String = ""
            If Not UserGetLabelDsc("AcademicYear", UserLabelDsc) Then UserLabelDsc = EnsembleViewModel.GetTextString("AcademicYear", "Academic Year")
            Return UserLabelDsc
        End Get
    End Property

#End Region

#End Region

End Class
