' Backs an edit or view form for one card transaction row, exposing each column as a bindable
' property with its own label, tooltip, visibility and, for some, formatted text. Each value
' getter reads from ItemModel when one is loaded and otherwise from the lookup view model that
' InitLookupViewModel creates, so a row can be shown before or without a full item. Each setter
' writes into ItemModel, raises change notification, and then flags the item, this view model and,
' when attached, the parent collection as modified. Debtor values are read through a cached debtor
' lookup that is refreshed on a background task whenever the Debtor key changes.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.Models
Imports System.Windows
Imports Zendevio.Models
Imports Zendevio.ViewModels
Imports System.ComponentModel
Imports Zendevio.DataProxy
Imports System.Collections.ObjectModel
Imports System.Data.SqlTypes
Imports Tortenix.DataProxy

Partial Public Class CardTransactionViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Model Properties"

#Region "Parent Table Relations"
    ''' <summary>
    ''' Every _Visible property follows this shape: a user-code override decides first, and only the
    ''' Default answer falls back to the built-in rule of hiding an empty field in view mode.
    ''' </summary>
    Public ReadOnly Property CardType_Visible As Boolean
        Get
            ' UserCodeCheckVisibility gives customisation code the final say; True or False here
            ' wins over any view-mode rule below.
            Select Case UserCodeCheckVisibility("CardType")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' In edit mode an empty field stays visible so it can be filled in; only
                    ' read-only view mode hides it.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A VB string compared with "" is also equal when it is Nothing, so both a
                        ' null and an empty CardType hide the field.
                        If CardType = "" Then
                            Return False  'Not relevant in view mode when empty
                        End If
                    End If
                    Return True
                ' Any enum value other than the three handled ones hides the field instead of
                ' showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Define tooltip text for field CardType
    ''' </summary>
    Public ReadOnly Property CardType_ToolTip As String
        Get
            ' A user-defined tooltip replaces the default; an empty result, from either "" or
            ' Nothing, falls back to the generic "Enter ..." text.
            Dim vToolTip As String = UserDefinedToolTip("CardType")
            If vToolTip = "" Then
                vToolTip = "Enter CardType"
            End If
            Return vToolTip
        End Get
    End Property
#End Region
#Region "From Table tblCardTransaction"
    ''' <summary>
    ''' Expires.
    ''' </summary>
    <VSEditor("tblCardTransaction", "Expires", MaxLength:=5)>
    Public Property Expires As String
        Get
            ' The read order is design-time placeholder, then the loaded ItemModel, then the
            ' lookup view model, and finally Nothing when neither source exists.
            If Bootstrapper.isDesignMode Then
                Return "(Expires Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Expires
            ElseIf LKCardTransactionViewModel IsNot Nothing Then
                ' Used when no ItemModel is loaded; the value is fetched by column name from the
                ' lookup view model created in InitLookupViewModel.
                Return LKCardTransactionViewModel.GetValue(Of String)("Expires")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing value is ignored completely, so a binding that pushes null neither clears
            ' the column nor marks anything modified.
            If value IsNot Nothing Then
                ' The old value is captured before ChangePropertyValue overwrites it so
                ' PropertyModified can report both values; this line needs ItemModel to be loaded.
                Dim vOldValue As String = ItemModel.Expires
                ' ChangePropertyValue takes the model field by reference and returns True only
                ' when the value actually changed, and only then is a notification raised.
                If ChangePropertyValue(ItemModel.Expires, value, "Expires") Then
                    RaisePropertyChanged("Expires")
                End If
                ' The modified flags below are set even when ChangePropertyValue reported no
                ' change, so assigning the same value still marks the item dirty.
                ItemModel.MarkAsModified()
                ' Only an attached item is listed in the parent collection, so only then is the
                ' collection flagged as holding unsaved changes.
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' PropertyModified is called after the model already holds the new value, with the
                ' value captured before the change.
                PropertyModified("Expires", vOldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Define label text for field Expires
    ''' </summary>
    Public ReadOnly Property Expires_Label As String
        Get
            Dim vLabelText As String = ""
            ' UserGetLabelDsc fills vLabelText by reference and returns True when customisation
            ' code supplies a label; otherwise GetTextString looks up the key with the given
            ' English text as fallback.
            If Not UserGetLabelDsc("Expires", vLabelText) Then
                vLabelText = GetTextString("Expires", "Expires")
            End If
            Return vLabelText
        End Get
    End Property
    Public ReadOnly Property Expires_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Expires")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' With MaxLength 5 this holds short text; a null or empty Expires in view
                        ' mode hides the field.
                        If Expires = "" Then
                            Return False  'Not relevant in view mode when empty
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Define tooltip text for field Expires
    ''' </summary>
    Public ReadOnly Property Expires_ToolTip As String
        Get
            Dim vToolTip As String = UserDefinedToolTip("Expires")
            If vToolTip = "" Then
                vToolTip = "Enter Expires"
            End If
            Return vToolTip
        End Get
    End Property
    ''' <summary>
    ''' Status.
    ''' </summary>
    <VSEditor("tblCardTransaction", "Status", MaxLength:=1)>
    Public Property Status As String
        Get
            ' Status follows the same read order as Expires; design mode shows a placeholder that
            ' ignores the one-character limit.
            If Bootstrapper.isDesignMode Then
                Return "(Status Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Status
            ElseIf LKCardTransactionViewModel IsNot Nothing Then
                Return LKCardTransactionViewModel.GetValue(Of String)("Status")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' The null guard protects Status from being cleared by a null binding, the same as
            ' Expires.
            If value IsNot Nothing Then
                Dim vOldValue As String = ItemModel.Status
                If ChangePropertyValue(ItemModel.Status, value, "Status") Then
                    RaisePropertyChanged("Status")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("Status", vOldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Define label text for field Status
    ''' </summary>
    Public ReadOnly Property Status_Label As String
        Get
            Dim vLabelText As String = ""
            If Not UserGetLabelDsc("Status", vLabelText) Then
                vLabelText = GetTextString("Status", "Status")
            End If
            Return vLabelText
        End Get
    End Property
    Public ReadOnly Property Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A null or empty Status hides the field in view mode unless user code
                        ' forces it visible.
                        If Status = "" Then
                            Return False  'Not relevant in view mode when empty
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Define tooltip text for field Status
    ''' </summary>
    Public ReadOnly Property Status_ToolTip As String
        Get
            Dim vToolTip As String = UserDefinedToolTip("Status")
            If vToolTip = "" Then
                vToolTip = "Enter Status"
            End If
            Return vToolTip
        End Get
    End Property
    ''' <summary>
    ''' StatusDetail.
    ''' </summary>
    <VSEditor("tblCardTransaction", "StatusDetail", MaxLength:=250)>
    Public Property StatusDetail As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(StatusDetail Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.StatusDetail
            ElseIf LKCardTransactionViewModel IsNot Nothing Then
                Return LKCardTransactionViewModel.GetValue(Of String)("StatusDetail")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' StatusDetail allows up to 250 characters but is handled exactly like the shorter
            ' string columns.
            If value IsNot Nothing Then
                Dim vOldValue As String = ItemModel.StatusDetail
                If ChangePropertyValue(ItemModel.StatusDetail, value, "StatusDetail") Then
                    RaisePropertyChanged("StatusDetail")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("StatusDetail", vOldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Define label text for field StatusDetail
    ''' </summary>
    Public ReadOnly Property StatusDetail_Label As String
        Get
            Dim vLabelText As String = ""
            If Not UserGetLabelDsc("StatusDetail", vLabelText) Then
                ' The fallback text adds a space between words that the database key lacks.
                vLabelText = GetTextString("StatusDetail", "Status Detail")
            End If
            Return vLabelText
        End Get
    End Property
    Public ReadOnly Property StatusDetail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StatusDetail")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If StatusDetail = "" Then
                            Return False  'Not relevant in view mode when empty
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Define tooltip text for field StatusDetail
    ''' </summary>
    Public ReadOnly Property StatusDetail_ToolTip As String
        Get
            Dim vToolTip As String = UserDefinedToolTip("StatusDetail")
            If vToolTip = "" Then
                vToolTip = "Enter StatusDetail"
            End If
            Return vToolTip
        End Get
    End Property
    ''' <summary>
    ''' TransType.
    ''' </summary>
    <VSEditor("tblCardTransaction", "TransType")>
    Public Property TransType As Integer
        Get
            ' Integer columns return 1 in design mode so bound controls show a non-empty sample.
            If Bootstrapper.isDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.TransType
            ElseIf LKCardTransactionViewModel IsNot Nothing Then
                Return LKCardTransactionViewModel.GetValue(Of Integer)("TransType")
            Else
                ' Nothing converts to 0 for an Integer, so with no data source this getter returns
                ' 0.
                Return Nothing
            End If
        End Get
        Set(value As Integer)
            ' Value types cannot be Nothing, so integer setters have no null guard and every
            ' assignment runs through to PropertyModified.
            Dim vOldValue As Integer = ItemModel.TransType
            If ChangePropertyValue(ItemModel.TransType, value, "TransType") Then
                RaisePropertyChanged("TransType")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("TransType", vOldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' Define label text for field TransType
    ''' </summary>
    Public ReadOnly Property TransType_Label As String
        Get
            Dim vLabelText As String = ""
            If Not UserGetLabelDsc("TransType", vLabelText) Then
                vLabelText = GetTextString("TransType", "Trans Type")
            End If
            Return vLabelText
        End Get
    End Property
    Public ReadOnly Property TransType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransType")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' For an Integer, Nothing means 0, so a TransType of 0 counts as empty and
                        ' is hidden in view mode; a value of 3 would be shown.
                        If TransType = Nothing Then
                            Return False  'Not relevant in view mode when empty
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Define tooltip text for field TransType
    ''' </summary>
    Public ReadOnly Property TransType_ToolTip As String
        Get
            Dim vToolTip As String = UserDefinedToolTip("TransType")
            If vToolTip = "" Then
                vToolTip = "Enter TransType"
            End If
            Return vToolTip
        End Get
    End Property
    ''' <summary>
    ''' TransNo.
    ''' </summary>
    <VSEditor("tblCardTransaction", "TransNo")>
    Public Property TransNo As Integer
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.TransNo
            ElseIf LKCardTransactionViewModel IsNot Nothing Then
                Return LKCardTransactionViewModel.GetValue(Of Integer)("TransNo")
            Else
                ' As with TransType, no data source yields 0 rather than a null.
                Return Nothing
            End If
        End Get
        Set(value As Integer)
            Dim vOldValue As Integer = ItemModel.TransNo
            If ChangePropertyValue(ItemModel.TransNo, value, "TransNo") Then
                RaisePropertyChanged("TransNo")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("TransNo", vOldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' Define label text for field TransNo
    ''' </summary>
    Public ReadOnly Property TransNo_Label As String
        Get
            Dim vLabelText As String = ""
            If Not UserGetLabelDsc("TransNo", vLabelText) Then
                vLabelText = GetTextString("TransNo", "Trans No")
            End If
            Return vLabelText
        End Get
    End Property
    Public ReadOnly Property TransNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A TransNo of 0 is treated as empty and hides the field in view mode.
                        If TransNo = Nothing Then
                            Return False  'Not relevant in view mode when empty
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Define tooltip text for field TransNo
    ''' </summary>
    Public ReadOnly Property TransNo_ToolTip As String
        Get
            Dim vToolTip As String = UserDefinedToolTip("TransNo")
            If vToolTip = "" Then
                vToolTip = "Enter TransNo"
            End If
            Return vToolTip
        End Get
    End Property
    ''' <summary>
    ''' ParentCardTransaction.
    ''' </summary>
    <VSEditor("tblCardTransaction", "ParentCardTransaction")>
    Public Property ParentCardTransaction As Guid?
        Get
            ' Design mode returns a fixed parsed Guid so the designer gets a value instead of
            ' null.
            If Bootstrapper.isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' The nullable Guid is passed through as is; a missing parent comes back as
                ' Nothing, not as an empty Guid.
                If ItemModel.ParentCardTransaction IsNot Nothing Then
                    Return ItemModel.ParentCardTransaction
                Else
                    Return Nothing
                End If
            ElseIf LKCardTransactionViewModel IsNot Nothing Then
                ' The lookup read uses Guid? as the type so a null parent survives the GetValue
                ' call.
                Return LKCardTransactionViewModel.GetValue(Of Guid?)("ParentCardTransaction")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' Unlike the string setters, Nothing is accepted here and clears the parent link;
            ' ParentCardTransaction_IsChecked relies on this.
            Dim vOldValue As Guid? = ItemModel.ParentCardTransaction
            If ChangePropertyValue(ItemModel.ParentCardTransaction, value, "ParentCardTransaction") Then
                RaisePropertyChanged("ParentCardTransaction")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("ParentCardTransaction", vOldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' Define label text for field ParentCardTransaction
    ''' </summary>
    Public ReadOnly Property ParentCardTransaction_Label As String
        Get
            Dim vLabelText As String = ""
            If Not UserGetLabelDsc("ParentCardTransaction", vLabelText) Then
                vLabelText = GetTextString("ParentCardTransaction", "Parent Card Transaction")
            End If
            Return vLabelText
        End Get
    End Property
    ''' <summary>
    ''' Tells whether the ParentCardTransaction is set or not.
    ''' </summary>
    ''' <value>if set to <c>false</c> clears the ParentCardTransaction.</value>
    Public Property ParentCardTransaction_IsChecked As Boolean
        Get
            ' Reports only whether a parent Guid is present, read through the
            ' ParentCardTransaction getter and its source order.
            Return ParentCardTransaction.HasValue
        End Get
        Set(value As Boolean)
            Dim vOldValue As Boolean = ParentCardTransaction.HasValue
            ' Unchecking clears the link through the ParentCardTransaction setter, which also
            ' marks the item modified; checking leaves the value unchanged, so a Guid must be set
            ' separately.
            If value = False Then
                ParentCardTransaction = Nothing
            Else

            End If
            ' Visibility is refreshed as well because in view mode a cleared parent hides the
            ' field.
            RaisePropertyChanged("ParentCardTransaction_IsChecked")
            RaisePropertyChanged("ParentCardTransaction_Visible")
            ' Records the previous HasValue so a change from True to False can be tracked
            ' separately from the Guid change itself.
            PropertyModified("ParentCardTransaction_IsChecked", vOldValue, True)
        End Set
    End Property
    Public ReadOnly Property ParentCardTransaction_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ParentCardTransaction")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nullable values are tested with Is Nothing, so only a missing parent
                        ' hides the field, not a particular Guid.
                        If ParentCardTransaction Is Nothing Then
                            Return False  'Not relevant in view mode when empty
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Define tooltip text for field ParentCardTransaction
    ''' </summary>
    Public ReadOnly Property ParentCardTransaction_ToolTip As String
        Get
            Dim vToolTip As String = UserDefinedToolTip("ParentCardTransaction")
            If vToolTip = "" Then
                vToolTip = "Enter ParentCardTransaction"
            End If
            Return vToolTip
        End Get
    End Property
    ''' <summary>
    ''' Returns the formatted of RefundedValue
    ''' </summary>
    Public ReadOnly Property RefundedValue_Formatted As String
        Get
            ' The formatted text is read by the UI and refreshed whenever RefundedValue changes.
            Dim vFormattedValue As String = ""
            If Not UserGetFormattedValue("RefundedValue", vFormattedValue) Then
                ' The "c" specifier formats with the current culture's currency symbol and
                ' decimals, so the text changes with the thread culture when user code gives no
                ' format.
                vFormattedValue = String.Format("{0:c}", RefundedValue)
            End If
            Return vFormattedValue
        End Get
    End Property
    ''' <summary>
    ''' RefundedValue.
    ''' </summary>
    <VSEditor("tblCardTransaction", "RefundedValue")>
    Public Property RefundedValue As Decimal
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.RefundedValue
            ElseIf LKCardTransactionViewModel IsNot Nothing Then
                Return LKCardTransactionViewModel.GetValue(Of Decimal)("RefundedValue")
            Else
                ' Nothing converts to 0D for a Decimal, so no data source reads as zero refunded.
                Return Nothing
            End If
        End Get
        Set(value As Decimal)
            Dim vOldValue As Decimal = ItemModel.RefundedValue
            If ChangePropertyValue(ItemModel.RefundedValue, value, "RefundedValue") Then
                RaisePropertyChanged("RefundedValue")
                ' The formatted text is computed from RefundedValue, so it must be announced
                ' together with it or the display would keep the old amount.
                RaisePropertyChanged("RefundedValue_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("RefundedValue", vOldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' Define label text for field RefundedValue
    ''' </summary>
    Public ReadOnly Property RefundedValue_Label As String
        Get
            Dim vLabelText As String = ""
            If Not UserGetLabelDsc("RefundedValue", vLabelText) Then
                vLabelText = GetTextString("RefundedValue", "Refunded Value")
            End If
            Return vLabelText
        End Get
    End Property
    Public ReadOnly Property RefundedValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RefundedValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A Decimal compared with Nothing compares with 0, so a refund of 0.00 is
                        ' hidden in view mode while 12.50 is shown.
                        If RefundedValue = Nothing Then
                            Return False  'Not relevant in view mode when empty
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Define tooltip text for field RefundedValue
    ''' </summary>
    Public ReadOnly Property RefundedValue_ToolTip As String
        Get
            Dim vToolTip As String = UserDefinedToolTip("RefundedValue")
            If vToolTip = "" Then
                vToolTip = "Enter RefundedValue"
            End If
            Return vToolTip
        End Get
    End Property
    ''' <summary>
    ''' The form size comes from user code when that returns a positive number; zero or a negative
    ''' number selects the 800 by 740 default.
    ''' </summary>
    Public ReadOnly Property FormWidth As Integer
        Get
            ' UserGetFormWidth is called twice, once to test and once to return, so it should give
            ' the same answer on each call.
            If UserGetFormWidth() > 0 Then
                Return UserGetFormWidth()
            Else
                Return 800
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same rule as FormWidth: a positive user value wins, otherwise 740 is used.
    ''' </summary>
    Public ReadOnly Property FormHeight As Integer
        Get
            If UserGetFormHeight() > 0 Then
                Return UserGetFormHeight()
            Else
                Return 740
            End If
        End Get
    End Property

#End Region
#End Region

#Region "LK Properties"
    Private Property vmLK As ObservableCollection(Of ILKCardTransactionViewModel)
    ''' <summary>
    ''' Typed access to the lookup view model that the value getters fall back to; it holds whatever
    ''' InitLookupViewModel stored in LKViewModel.
    ''' </summary>
    Public ReadOnly Property LKCardTransactionViewModel As LKCardTransactionViewModel
        Get
            Return LKViewModel
        End Get
    End Property
#End Region


#Region "Service Properties"
    ''' <summary>
    ''' Forwards to the owning collection so this item can reach the record card around it; returns
    ''' Nothing when there is no collection.
    ''' </summary>
    Public ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.ParentRecordCardViewModel
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same forwarding as ParentRecordCardViewModel, for the container view model.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.ParentContainerViewModel
            End If
        End Get
    End Property
#End Region

#Region "Create, Refresh and Dispose Viewmodel"
    ''' <summary>
    ''' The collection is stored before anything else because Attached, the value setters and the
    ''' service properties all use it.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As CardTransactionViewModelCollection, ByVal Attach As Boolean)
        Me.ParentCollection = ParentCollection
        Me.Attached = Attach
        ' Attaching adds this instance to the collection's vmList; a detached item keeps the
        ' collection reference but is not listed in it.
        If Attach Then
            Me.ParentCollection.vmList.Add(Me)
        End If
        ' Runs last so initialisation sees both the collection and the attach state.
        ViewModelInitialisation()
    End Sub
    ''' <summary>
    ''' Initialises the viewmodel and sets the display mode
    ''' </summary>
    Private Sub ViewModelInitialisation()
        ' Each new item opens on its first tab.
        SelectedTabIndex = 0
        ItemTypeDsc = "CardTransactions"
        ' The menu and toolbar are not built in the designer.
        If Bootstrapper.isDesignMode = False Then
            DefineMenuToolBar()
        End If
    End Sub
    ''' <summary>
    ''' This item loads no linked tables.
    ''' </summary>
    Protected Overrides Sub LoadLinkedTables()
        'nothing to load
    End Sub
    ''' <summary>
    ''' Builds an empty lookup view model with its own new model; the value getters use it only when
    ''' ItemModel is Nothing.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        Dim vLK As New LKCardTransactionViewModel
        vLK.LKCardTransactionModel = New LKCardTransactionModel
        Me.LKViewModel = vLK
    End Sub

#End Region


#Region "Tables relations Properties"
    ''' <summary>
    ''' Cached debtor lookup behind all Debtor_ display properties; reading it may start a reload
    ''' and return the old or missing value before that finishes.
    ''' </summary>
    Public Property Debtor_DebtorLK As LKDebtorViewModel
        Get
            ' Nothing to load while Debtor still equals the default value of its type.
            If (Not Debtor = Nothing) Then
                If Me.m_Debtor_DebtorLK Is Nothing Then
                    ' The load runs on a thread-pool task, so this getter never waits; the first
                    ' read after a key is set returns Nothing.
                    Task.Run(Function() Me.EnsureDebtor_DebtorLKLoaded())
                ElseIf Not Me.m_Debtor_DebtorLK.ID = Me.Debtor Then
                    Task.Run(Function() Me.EnsureDebtor_DebtorLKLoaded())
                End If
            End If
            Return Me.m_Debtor_DebtorLK
        End Get
        Set(value As LKDebtorViewModel)
            ' The cache is replaced even when value is Nothing; only a non-null value can change
            ' Debtor.
            Me.m_Debtor_DebtorLK = value
            If (Not Me.m_Debtor_DebtorLK Is Nothing) Then
                ' Writing Debtor only when the ID differs avoids a needless change and modified
                ' flag when the same debtor is assigned again.
                If Not Me.Debtor = Me.m_Debtor_DebtorLK.ID Then
                    Me.Debtor = Me.m_Debtor_DebtorLK.ID
                    ' An attached item flags its collection; a detached one flags itself, because
                    ' only the collection is consulted when attached.
                    If Me.Attached Then
                        Me.ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Design mode returns a placeholder without touching the lookup, so no background load starts
    ''' in the designer.
    ''' </summary>
    Public ReadOnly Property Debtor_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            End If
            ' Every Debtor_ getter goes through Debtor_DebtorLK, so reading any of them can start
            ' the background load.
            Dim vLKVM As LKDebtorViewModel = Me.Debtor_DebtorLK
            If vLKVM Is Nothing Then
                Return Nothing
            Else
                Return vLKVM.DisplayName
            End If
        End Get
    End Property
    <VSEditor("tblDebtor", "AccountNo", MaxLength:=30)>
    Public ReadOnly Property Debtor_AccountNo As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(AccountNo Value)"
            End If
            Dim vLKVM As LKDebtorViewModel = Me.Debtor_DebtorLK
            If vLKVM Is Nothing Then
                Return Nothing
            Else
                Return vLKVM.AccountNo
            End If
        End Get
    End Property
    Public ReadOnly Property Debtor_AccountNo_Label As String
        Get
            Dim vLabelText As String = ""
            ' The override key carries the Debtor_ prefix while the text lookup uses the bare
            ' column name, so user code can label this field apart from the debtor table's own
            ' field.
            If Not UserGetLabelDsc("Debtor_AccountNo", vLabelText) Then
                vLabelText = GetTextString("AccountNo", "Account No")
            End If
            Return vLabelText
        End Get
    End Property
    Public ReadOnly Property Debtor_AccountNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_AccountNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing until the debtor lookup has loaded, and Nothing equals "" here,
                        ' so the field stays hidden in view mode until data arrives.
                        If Me.Debtor_AccountNo = "" Then
                            Return False  'Not relevant in view mode when empty
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblDebtor", "DebtorStatus", MaxLength:=1)>
    Public ReadOnly Property Debtor_DebtorStatus As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "C"
            End If
            Dim vLKVM As LKDebtorViewModel = Me.Debtor_DebtorLK
            If vLKVM Is Nothing Then
                Return Nothing
            Else
                Return vLKVM.DebtorStatus
            End If
        End Get
    End Property
    ''' <summary>
    ''' Turns the one-letter debtor status into display text when user code supplies none.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtorStatus_Formatted As String
        Get
            Dim vFormattedValue As String = ""
            If Not UserGetFormattedValue("Debtor_DebtorStatus", vFormattedValue) Then
                ' A debtor that is not loaded yet formats as an empty string.
                If Debtor_DebtorStatus Is Nothing Then
                    vFormattedValue = ""
                Else
                    ' Status codes map as C to Closed, H to Held and N to Normal; for example, a
                    ' debtor status of "H" displays as Held.
                    Select Case Debtor_DebtorStatus
                        Case "C"
                            vFormattedValue = "Closed"
                        Case "H"
                            vFormattedValue = "Held"
                        Case "N"
                            vFormattedValue = "Normal"
                        Case Else
                            ' An unknown code shows as blank instead of the raw letter.
                            vFormattedValue = ""
                    End Select
                End If
            End If
            Return vFormattedValue
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtorStatus_Label As String
        Get
            Dim vLabelText As String = ""
            If Not UserGetLabelDsc("Debtor_DebtorStatus", vLabelText) Then
                vLabelText = GetTextString("DebtorStatus", "Debtor Status")
            End If
            Return vLabelText
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtorStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Me.Debtor_DebtorStatus = "" Then
                            Return False  'Not relevant in view mode when empty
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblDebtor", "DebtAllowance")>
    Public ReadOnly Property Debtor_DebtAllowance As Boolean
        Get
            ' A Boolean has no empty state, so without a loaded debtor this reads False, the same
            ' as a debtor with no allowance.
            If Bootstrapper.isDesignMode Then
                Return False
            End If
            Dim vLKVM As LKDebtorViewModel = Me.Debtor_DebtorLK
            If vLKVM Is Nothing Then
                Return False
            Else
                Return vLKVM.DebtAllowance
            End If
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtAllowance_Label As String
        Get
            Dim vLabelText As String = ""
            If Not UserGetLabelDsc("Debtor_DebtAllowance", vLabelText) Then
                vLabelText = GetTextString("DebtAllowance", "Debt Allowance")
            End If
            Return vLabelText
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtAllowance_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtAllowance")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' This view-mode branch is empty, so under Default the field is shown in every
                    ' mode whatever its value.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblDebtor", "DebtAllowanceDate")>
    Public ReadOnly Property Debtor_DebtAllowanceDate As Date?
        Get
            ' Design mode supplies a fixed date converted from a string so the designer shows a
            ' sample value.
            If Bootstrapper.isDesignMode Then
                Return "01-Jan-2000"
            End If
            Dim vLKVM As LKDebtorViewModel = Me.Debtor_DebtorLK
            If vLKVM Is Nothing Then
                Return Nothing
            Else
                ' Comes back as Nothing when the debtor has no allowance date or is not loaded
                ' yet.
                Return vLKVM.DebtAllowanceDate
            End If
        End Get
    End Property
    ''' <summary>
    ''' Empty when there is no date; otherwise a short day-month-year string unless user code
    ''' formats it.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtAllowanceDate_Formatted As String
        Get
            Dim vFormattedValue As String = ""
            If Not UserGetFormattedValue("Debtor_DebtAllowanceDate", vFormattedValue) Then
                If Debtor_DebtAllowanceDate.HasValue Then
                    ' The pattern gives a two-digit day, abbreviated month name and two-digit
                    ' year; the month name follows the UI culture, not the formatting culture.
                    vFormattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DebtAllowanceDate)
                End If
            End If
            Return vFormattedValue
        End Get
    End Property

#End Region

End Class
