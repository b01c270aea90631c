' Exposes a block of event-delegate fields as bindable properties of the partial view model:
' delegate type quantities, a discount code, two bursaries, VAT code and rate, and deposit
' amounts. Each getter reads from ItemModel when one is loaded, otherwise from
' LKEventDelegateViewModel by field name. Each setter writes to ItemModel, raises change
' notification, and marks the item, the view model and any attached parent collection as modified.
' Companion _Label, _Visible and _ToolTip properties let user hooks override text and visibility
' before built-in defaults apply. Nullable-key fields add _IsChecked properties for a check box,
' and currency fields add _Formatted text that is refreshed when the amount changes.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

Partial Public Class EventDelegateViewModel
    Inherits PupilActivityViewModel

#Region "Minimal Properties"

    ''' <summary>
    ''' Third delegate-type quantity, tagged with the tblEventDelegate table and column for the
    ''' editor attribute.
    ''' </summary>
    <VSEditor("tblEventDelegate", "DelegateType3Qty")>
    Public Overloads Property DelegateType3Qty As Integer
        Get
            ' Design mode returns a fixed 1 so the designer never needs ItemModel or the lookup
            ' view model.
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                ' A loaded ItemModel takes priority. LKEventDelegateViewModel is read only when
                ' there is no ItemModel, and 0 is returned when neither is available.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.DelegateType3Qty
                Else
                    If Me.LKEventDelegateViewModel IsNot Nothing Then
                        ' The value is read by column name, so the string must match the field
                        ' name in the lookup source exactly.
                        Return Me.LKEventDelegateViewModel.GetValue(Of Integer)("DelegateType3Qty")
                    Else
                        Return 0
                    End If
                End If
            End If
        End Get
        Set(value As Integer)
            ' OldValue is captured before ChangePropertyValue runs, so PropertyModified below
            ' receives the value as it was before the write. The setter reads ItemModel directly,
            ' so unlike the getter it has no fallback to the lookup view model.
            Dim OldValue As Integer = ItemModel.DelegateType3Qty
            ' The change event is raised only when ChangePropertyValue returns True. The modified
            ' flags below are set on every assignment, including one that writes the same value.
            If ChangePropertyValue(ItemModel.DelegateType3Qty, value, "DelegateType3Qty") Then RaisePropertyChanged("DelegateType3Qty")
            ItemModel.MarkAsModified()
            ' The parent collection is flagged only when this item is attached to it, so a
            ' detached view model changes its own state without dirtying any collection.
            If Me.Attached Then ParentCollection.Modified = True
            Me.Modified = True
            ' Reports the field name, the pre-change value and True. It runs after all flags are
            ' set, so handlers see the item already marked modified.
            PropertyModified("DelegateType3Qty", OldValue, True)
        End Set
    End Property

    Public Overloads ReadOnly Property DelegateType3Qty_Label As String
        Get
            Dim Result As String = ""
            ' UserGetLabelDsc may supply the label through Result. Only when it returns False does
            ' GetTextString run, with "Delegate Type 3Qty" passed as the default text for the key.
            If UserGetLabelDsc("DelegateType3Qty", Result) = False Then Result = EnsembleViewModel.GetTextString("DelegateType3Qty", "Delegate Type 3Qty")
            Return Result
        End Get
    End Property

    Public Overloads ReadOnly Property DelegateType3Qty_Visible As Boolean
        Get
            ' The user hook decides first. Hide and Show are final, Normal falls through to the
            ' built-in rule, and any other value hides the field.
            Select Case UserCodeCheckVisibility("DelegateType3Qty")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Normal
                    ' In View mode a zero quantity is hidden. For example, a quantity of 0 shows
                    ' nothing on a read-only screen but stays visible in any other mode.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If DelegateType3Qty = 0 Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overloads ReadOnly Property DelegateType3Qty_ToolTip As String
        Get
            Dim Result As String = Me.UserDefinedToolTip("DelegateType3Qty")
            ' VB string equality treats Nothing as equal to "", so a hook returning Nothing also
            ' gets the default "Enter DelegateType3Qty" tooltip.
            If Result = "" Then Result = "Enter DelegateType3Qty"
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Fourth delegate-type quantity. Its getter, setter, label, visibility and tooltip follow the
    ''' same rules as DelegateType3Qty; only the field name and default label text differ.
    ''' </summary>
    <VSEditor("tblEventDelegate", "DelegateType4Qty")>
    Public Overloads Property DelegateType4Qty As Integer
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.DelegateType4Qty
                Else
                    If Me.LKEventDelegateViewModel IsNot Nothing Then
                        Return Me.LKEventDelegateViewModel.GetValue(Of Integer)("DelegateType4Qty")
                    Else
                        Return 0
                    End If
                End If
            End If
        End Get
        Set(value As Integer)
            Dim OldValue As Integer = ItemModel.DelegateType4Qty
            If ChangePropertyValue(ItemModel.DelegateType4Qty, value, "DelegateType4Qty") Then RaisePropertyChanged("DelegateType4Qty")
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("DelegateType4Qty", OldValue, True)
        End Set
    End Property

    Public Overloads ReadOnly Property DelegateType4Qty_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("DelegateType4Qty", Result) = False Then Result = EnsembleViewModel.GetTextString("DelegateType4Qty", "Delegate Type 4Qty")
            Return Result
        End Get
    End Property

    Public Overloads ReadOnly Property DelegateType4Qty_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DelegateType4Qty")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Normal
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If DelegateType4Qty = 0 Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overloads ReadOnly Property DelegateType4Qty_ToolTip As String
        Get
            Dim Result As String = Me.UserDefinedToolTip("DelegateType4Qty")
            If Result = "" Then Result = "Enter DelegateType4Qty"
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Optional discount-code key stored as a nullable Guid. Having no value means no code is
    ''' selected, which DiscountCodeID_IsChecked and DiscountCodeID_Visible both rely on.
    ''' </summary>
    <VSEditor("tblEventDelegate", "DiscountCodeID")>
    Public Overloads Property DiscountCodeID As Guid?
        Get
            Dim Result As Guid?
            If Bootstrapper.isDesignMode Then
                Result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    ' A missing value in ItemModel is returned as Nothing, so HasValue stays False
                    ' for callers.
                    If ItemModel.DiscountCodeID.HasValue Then
                        Result = ItemModel.DiscountCodeID
                    Else
                        Result = Nothing
                    End If
                Else
                    If Me.LKEventDelegateViewModel IsNot Nothing Then
                        ' The lookup view model is asked for a Guid? so that an absent key can
                        ' come back as Nothing.
                        Result = Me.LKEventDelegateViewModel.GetValue(Of Guid?)("DiscountCodeID")
                    Else
                        Result = Nothing
                    End If
                End If
            End If
            Return Result
        End Get
        Set(value As Guid?)
            ' Same write sequence as the quantity setters: capture the old value, change and
            ' notify, flag modified, then report through PropertyModified.
            Dim OldValue As Guid? = ItemModel.DiscountCodeID
            If ChangePropertyValue(ItemModel.DiscountCodeID, value, "DiscountCodeID") Then RaisePropertyChanged("DiscountCodeID")
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("DiscountCodeID", OldValue, True)
        End Set
    End Property

    Public Overloads ReadOnly Property DiscountCodeID_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("DiscountCodeID", Result) = False Then Result = EnsembleViewModel.GetTextString("DiscountCodeID", "Discount Code ID")
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Check-box view of whether a discount code is set. It stores nothing of its own and reads and
    ''' writes through DiscountCodeID.
    ''' </summary>
    Public Overloads Property DiscountCodeID_IsChecked As Boolean
        Get
            Return DiscountCodeID.HasValue
        End Get
        Set(value As Boolean)
            ' OldValue is the check state before the change, and it is what PropertyModified
            ' receives at the end.
            Dim OldValue As Boolean = DiscountCodeID.HasValue
            If Not value Then
                ' Unchecking clears the key through the DiscountCodeID setter, so the item, the
                ' view model and any attached parent collection are marked modified along the way.
                DiscountCodeID = Nothing
            Else
                ' With an empty lookup list, the user is told to define a discount code first and
                ' nothing is assigned.
                If AvailableDiscountCodeLK.Count = 0 Then
                    BaseViewModel.DisplayMessage("Select " & DiscountCodeID_Label, "No 'Discount Codes' found. Please close this form and define at least one 'Discount Code' in order to select this option")
                Else
                    ' Checking assigns the first entry of AvailableDiscountCodeLK through
                    ' DiscountCodeID_DiscountCodeLK and announces that property's change.
                    DiscountCodeID_DiscountCodeLK = AvailableDiscountCodeLK(0)
                    RaisePropertyChanged("DiscountCodeID_DiscountCodeLK")
                End If
            End If
            ' Both notifications are raised on every path, including the empty-list path. A bound
            ' check box then re-reads the getter and shows the key's actual HasValue state, and
            ' visibility is re-evaluated.
            RaisePropertyChanged("DiscountCodeID_IsChecked")
            RaisePropertyChanged("DiscountCodeID_Visible")
            PropertyModified("DiscountCodeID_IsChecked", OldValue, True)
        End Set
    End Property

    Public Overloads ReadOnly Property DiscountCodeID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Normal
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode the field is hidden when no discount code is set. In other
                        ' modes it stays visible.
                        If Not DiscountCodeID.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overloads ReadOnly Property DiscountCodeID_ToolTip As String
        Get
            Dim Result As String = Me.UserDefinedToolTip("DiscountCodeID")
            If Result = "" Then Result = "Enter DiscountCodeID"
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' First optional bursary key, with the same fallback chain and nullable handling as
    ''' DiscountCodeID.
    ''' </summary>
    <VSEditor("tblEventDelegate", "Bursary1")>
    Public Overloads Property Bursary1 As Guid?
        Get
            Dim Result As Guid?
            If Bootstrapper.isDesignMode Then
                Result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    If ItemModel.Bursary1.HasValue Then
                        Result = ItemModel.Bursary1
                    Else
                        Result = Nothing
                    End If
                Else
                    If Me.LKEventDelegateViewModel IsNot Nothing Then
                        Result = Me.LKEventDelegateViewModel.GetValue(Of Guid?)("Bursary1")
                    Else
                        Result = Nothing
                    End If
                End If
            End If
            Return Result
        End Get
        Set(value As Guid?)
            Dim OldValue As Guid? = ItemModel.Bursary1
            If ChangePropertyValue(ItemModel.Bursary1, value, "Bursary1") Then RaisePropertyChanged("Bursary1")
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("Bursary1", OldValue, True)
        End Set
    End Property

    Public Overloads ReadOnly Property Bursary1_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Bursary1", Result) = False Then Result = EnsembleViewModel.GetTextString("Bursary1", "Bursary 1")
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Check-box view of Bursary1. Unchecking clears the key, and checking assigns the first entry
    ''' of AvailableBursaryLK through Bursary1_BursaryLK.
    ''' </summary>
    Public Overloads Property Bursary1_IsChecked As Boolean
        Get
            Return Bursary1.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = Bursary1.HasValue
            If Not value Then
                Bursary1 = Nothing
            Else
                ' Bursary1 and Bursary2 both draw from AvailableBursaryLK, so both pick its first
                ' entry when checked.
                If AvailableBursaryLK.Count = 0 Then
                    BaseViewModel.DisplayMessage("Select " & Bursary1_Label, "No 'Bursarys' found. Please close this form and define at least one 'Bursary' in order to select this option")
                Else
                    Bursary1_BursaryLK = AvailableBursaryLK(0)
                    RaisePropertyChanged("Bursary1_BursaryLK")
                End If
            End If
            ' Raised on every path, so when no bursary exists the bound check box re-reads
            ' HasValue instead of keeping the user's click.
            RaisePropertyChanged("Bursary1_IsChecked")
            RaisePropertyChanged("Bursary1_Visible")
            PropertyModified("Bursary1_IsChecked", OldValue, True)
        End Set
    End Property

    Public Overloads ReadOnly Property Bursary1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Normal
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not Bursary1.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overloads ReadOnly Property Bursary1_ToolTip As String
        Get
            Dim Result As String = Me.UserDefinedToolTip("Bursary1")
            If Result = "" Then Result = "Enter Bursary1"
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Second optional bursary key, behaving like Bursary1 apart from the field name.
    ''' </summary>
    <VSEditor("tblEventDelegate", "Bursary2")>
    Public Overloads Property Bursary2 As Guid?
        Get
            Dim Result As Guid?
            If Bootstrapper.isDesignMode Then
                Result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    If ItemModel.Bursary2.HasValue Then
                        Result = ItemModel.Bursary2
                    Else
                        Result = Nothing
                    End If
                Else
                    If Me.LKEventDelegateViewModel IsNot Nothing Then
                        Result = Me.LKEventDelegateViewModel.GetValue(Of Guid?)("Bursary2")
                    Else
                        Result = Nothing
                    End If
                End If
            End If
            Return Result
        End Get
        Set(value As Guid?)
            Dim OldValue As Guid? = ItemModel.Bursary2
            If ChangePropertyValue(ItemModel.Bursary2, value, "Bursary2") Then RaisePropertyChanged("Bursary2")
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("Bursary2", OldValue, True)
        End Set
    End Property

    Public Overloads ReadOnly Property Bursary2_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Bursary2", Result) = False Then Result = EnsembleViewModel.GetTextString("Bursary2", "Bursary 2")
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Check-box view of Bursary2, working the same way as Bursary1_IsChecked against the shared
    ''' bursary list.
    ''' </summary>
    Public Overloads Property Bursary2_IsChecked As Boolean
        Get
            Return Bursary2.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = Bursary2.HasValue
            If Not value Then
                Bursary2 = Nothing
            Else
                If AvailableBursaryLK.Count = 0 Then
                    BaseViewModel.DisplayMessage("Select " & Bursary2_Label, "No 'Bursarys' found. Please close this form and define at least one 'Bursary' in order to select this option")
                Else
                    Bursary2_BursaryLK = AvailableBursaryLK(0)
                    RaisePropertyChanged("Bursary2_BursaryLK")
                End If
            End If
            RaisePropertyChanged("Bursary2_IsChecked")
            RaisePropertyChanged("Bursary2_Visible")
            PropertyModified("Bursary2_IsChecked", OldValue, True)
        End Set
    End Property

    Public Overloads ReadOnly Property Bursary2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Normal
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not Bursary2.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overloads ReadOnly Property Bursary2_ToolTip As String
        Get
            Dim Result As String = Me.UserDefinedToolTip("Bursary2")
            If Result = "" Then Result = "Enter Bursary2"
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' VAT code held as a non-nullable Guid, so it has no check box and every path yields a Guid
    ''' value.
    ''' </summary>
    <VSEditor("tblEventDelegate", "VATCode")>
    Public Overloads Property VATCode As Guid
        Get
            Dim Result As Guid
            If Bootstrapper.isDesignMode Then
                Result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    Result = ItemModel.VATCode
                Else
                    If Me.LKEventDelegateViewModel IsNot Nothing Then
                        Result = Me.LKEventDelegateViewModel.GetValue(Of Guid)("VATCode")
                    Else
                        Result = Nothing
                    End If
                End If
            End If
            Return Result
        End Get
        Set(value As Guid)
            Dim OldValue As Guid = ItemModel.VATCode
            If ChangePropertyValue(ItemModel.VATCode, value, "VATCode") Then RaisePropertyChanged("VATCode")
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("VATCode", OldValue, True)
        End Set
    End Property

    Public Overloads ReadOnly Property VATCode_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("VATCode", Result) = False Then Result = EnsembleViewModel.GetTextString("VATCode", "VATCode")
            Return Result
        End Get
    End Property

    Public Overloads ReadOnly Property VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Normal
                    ' Unlike the other fields, VATCode is shown in Normal mode whatever the view
                    ' mode, since both branches return True.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overloads ReadOnly Property VATCode_ToolTip As String
        Get
            Dim Result As String = Me.UserDefinedToolTip("VATCode")
            If Result = "" Then Result = "Enter VATCode"
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' VAT rate as a Single. Design mode returns 1, and the lookup fallback reads it with
    ''' GetValue(Of Single).
    ''' </summary>
    <VSEditor("tblEventDelegate", "VATRate")>
    Public Overloads Property VATRate As Single
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.VATRate
                Else
                    If Me.LKEventDelegateViewModel IsNot Nothing Then
                        Return Me.LKEventDelegateViewModel.GetValue(Of Single)("VATRate")
                    Else
                        Return 0
                    End If
                End If
            End If
        End Get
        Set(value As Single)
            Dim OldValue As Single = ItemModel.VATRate
            If ChangePropertyValue(ItemModel.VATRate, value, "VATRate") Then RaisePropertyChanged("VATRate")
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("VATRate", OldValue, True)
        End Set
    End Property

    Public Overloads ReadOnly Property VATRate_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("VATRate", Result) = False Then Result = EnsembleViewModel.GetTextString("VATRate", "VATRate")
            Return Result
        End Get
    End Property

    Public Overloads ReadOnly Property VATRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Normal
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A zero rate is hidden in View mode, so 0 hides the field while 20 shows
                        ' it. Other modes always show it.
                        If VATRate = 0 Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overloads ReadOnly Property VATRate_ToolTip As String
        Get
            Dim Result As String = Me.UserDefinedToolTip("VATRate")
            If Result = "" Then Result = "Enter VATRate"
            Return Result
        End Get
    End Property

#End Region

#Region "Derived Properties"

    ''' <summary>
    ''' Display text for DepositAmt. A user formatting hook is tried first; if it returns False, the
    ''' amount is formatted as currency.
    ''' </summary>
    Public Overloads ReadOnly Property DepositAmt_Formatted As String
        Get
            Dim Result As String = ""
            If Me.UserGetFormattedValue("DepositAmt", Result) = False Then
                ' "{0:c}" uses the current culture's currency symbol and decimal places, so 12.5
                ' appears with two decimals and the local symbol.
                Result = String.Format("{0:c}", Me.DepositAmt)
            End If
            Return Result
        End Get
    End Property

    <VSEditor("tblEventDelegate", "DepositAmt")>
    Public Overloads Property DepositAmt As Decimal
        Get
            Dim Result As Decimal
            If Bootstrapper.isDesignMode Then
                Result = 1D
            Else
                If ItemModel IsNot Nothing Then
                    Result = ItemModel.DepositAmt
                Else
                    If Me.LKEventDelegateViewModel IsNot Nothing Then
                        Result = Me.LKEventDelegateViewModel.GetValue(Of Decimal)("DepositAmt")
                    Else
                        ' Nothing assigned to a Decimal gives 0D, so the amount reads as zero when
                        ' neither ItemModel nor the lookup view model is available.
                        Result = Nothing
                    End If
                End If
            End If
            Return Result
        End Get
        Set(value As Decimal)
            Dim OldValue As Decimal = ItemModel.DepositAmt
            ' DepositAmt_Formatted is derived from this value, so it is notified in the same
            ' block. Only a reported change triggers either event.
            If ChangePropertyValue(ItemModel.DepositAmt, value, "DepositAmt") Then
                RaisePropertyChanged("DepositAmt")
                RaisePropertyChanged("DepositAmt_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("DepositAmt", OldValue, True)
        End Set
    End Property

    Public Overloads ReadOnly Property DepositAmt_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("DepositAmt", Result) = False Then Result = EnsembleViewModel.GetTextString("DepositAmt", "Deposit Amt")
            Return Result
        End Get
    End Property

    Public Overloads ReadOnly Property DepositAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DepositAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Normal
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A zero deposit is hidden in View mode, so a deposit of 0 disappears from
                        ' read-only screens while 150 is shown.
                        If DepositAmt = 0 Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overloads ReadOnly Property DepositAmt_ToolTip As String
        Get
            Dim Result As String = Me.UserDefinedToolTip("DepositAmt")
            If Result = "" Then Result = "Enter DepositAmt"
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Formatted text for the deposit discount amount, following the same hook-then-currency rule
    ''' as DepositAmt_Formatted.
    ''' </summary>
    Public Overloads ReadOnly Property DepositDiscountCodeAmt_Formatted As String
        Get
            Dim Result As String = ""
            If Me.UserGetFormattedValue("DepositDiscountCodeAmt", Result) = False Then
                Result = String.Format("{0:c}", Me.DepositDiscountCodeAmt)
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Deposit discount amount. Its getter, setter and notifications follow DepositAmt, including
    ''' refreshing DepositDiscountCodeAmt_Formatted after a reported change.
    ''' </summary>
    <VSEditor("tblEventDelegate", "DepositDiscountCodeAmt")>
    Public Overloads Property DepositDiscountCodeAmt As Decimal
        Get
            Dim Result As Decimal
            If Bootstrapper.isDesignMode Then
                Result = 1D
            Else
                If ItemModel IsNot Nothing Then
                    Result = ItemModel.DepositDiscountCodeAmt
                Else
                    If Me.LKEventDelegateViewModel IsNot Nothing Then
                        Result = Me.LKEventDelegateViewModel.GetValue(Of Decimal)("DepositDiscountCodeAmt")
                    Else
                        Result = Nothing
                    End If
                End If
            End If
            Return Result
        End Get
        Set(value As Decimal)
            Dim OldValue As Decimal = ItemModel.DepositDiscountCodeAmt
            If ChangePropertyValue(ItemModel.DepositDiscountCodeAmt, value, "DepositDiscountCodeAmt") Then
                RaisePropertyChanged("DepositDiscountCodeAmt")
                RaisePropertyChanged("DepositDiscountCodeAmt_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("DepositDiscountCodeAmt", OldValue, True)
        End Set
    End Property

    Public Overloads ReadOnly Property DepositDiscountCodeAmt_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("DepositDiscountCodeAmt", Result) = False Then Result = EnsembleViewModel.GetTextString("DepositDiscountCodeAmt", "Deposit Discount Code Amt")
            Return Result
        End Get
    End Property

    Public Overloads ReadOnly Property DepositDiscountCodeAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DepositDiscountCodeAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Normal
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If DepositDiscountCodeAmt = 0 Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overloads ReadOnly Property DepositDiscountCodeAmt_ToolTip As String
        Get
            Dim Result As String = Me.UserDefinedToolTip("DepositDiscountCodeAmt")
            If Result = "" Then Result = "Enter DepositDiscountCodeAmt"
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Formatted text for DepositBursary1Amt. The user hook is tried first, then the current
    ''' culture's currency format.
    ''' </summary>
    Public Overloads ReadOnly Property DepositBursary1Amt_Formatted As String
        Get
            Dim Result As String = ""
            If Me.UserGetFormattedValue("DepositBursary1Amt", Result) = False Then
                Result = String.Format("{0:c}", Me.DepositBursary1Amt)
            End If
            Return Result
        End Get
    End Property

#End Region


End Class
