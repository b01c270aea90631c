' Exposes the application record's fields to a bound view, pairing each value property that reads
' and writes ItemModel with read-only label, tooltip and visibility companions, plus
' currency-formatted text for the Decimal fields. Getters return placeholder values while
' Bootstrapper.isDesignMode is set, and a type default when no ItemModel is present. The field
' setters share one sequence: capture the old value, pass the new one to ChangePropertyValue,
' raise notifications, flag ItemModel, the parent collection when attached, and this view model as
' modified, then hand the old value to PropertyModified. The companion properties ask the
' user-level hooks first and fall back to built-in text or rules only when a hook yields nothing.
' InterestSource also gets a checkbox-style property that sets or clears the optional link using
' the available lookup list.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Zendevio.ViewModels
Imports Tortenix.Core

Partial Public Class ApplicationViewModel
Inherits ListModifyItemBaseViewModel

#Region "Model Property Views"

#Region "TransValue"
    ''' <summary>
    ''' Tooltip for TransValue. A non-empty user-defined tooltip is returned unchanged, and the
    ''' generic prompt is used otherwise.
    ''' </summary>
    Public ReadOnly Property TransValue_ToolTip As String
        Get
            Dim custom As String = Me.UserDefinedToolTip("TransValue")
            ' VB's = operator treats Nothing as equal to "", so a hook that returns Nothing also
            ' gets the default prompt.
            If custom = "" Then custom = "Enter TransValue"
            Return custom
        End Get
    End Property

#End Region

#Region "PaidAmount"

    ''' <Summary>

    '''   PaidAmount Property Summary

    '''   Field Type  : System.Decimal

    ''' </Summary>

    <VSEditor("tblApplication", "PaidAmount")>
    Public Property PaidAmount As Decimal
        Get
            ' While in design mode the getter returns a placeholder of 1 and never touches
            ' ItemModel.
            If Bootstrapper.isDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.PaidAmount
            Else
                ' Return Nothing in a Decimal property yields the type's default, so with no
                ' ItemModel the getter gives 0, not a null.
                Return Nothing
            End If
        End Get
        Set(value As Decimal)
            ' The old value is read before ChangePropertyValue runs so PropertyModified at the end
            ' receives the value from before this assignment. The setter dereferences ItemModel
            ' directly, so a record must be loaded before assigning.
            Dim oldValue = ItemModel.PaidAmount
            If ChangePropertyValue(ItemModel.PaidAmount, value, "PaidAmount") Then
                ' PaidAmount_Formatted is computed from PaidAmount, so it is notified together
                ' with it. Without this line a bound currency display would keep showing the
                ' previous amount.
                RaisePropertyChanged("PaidAmount")
                RaisePropertyChanged("PaidAmount_Formatted")
            End If
            ' These flag updates sit outside the If, so they run whether or not
            ' ChangePropertyValue returned True.
            ItemModel.MarkAsModified()
            ' The parent collection is flagged only while this item is attached. A detached item
            ' marks just itself and its model.
            If Me.Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            ' Runs last, after every modified flag is set, and passes the pre-change value
            ' captured at the top of the setter.
            PropertyModified(Of Decimal)("PaidAmount", oldValue)
        End Set
    End Property

    Public ReadOnly Property PaidAmount_Formatted As String
        Get
            Dim custom As String = ""
            ' When UserGetFormattedValue returns False, the amount is rendered with the current
            ' culture's currency format. For example, 1234.5 becomes "$1,234.50" under an en-US
            ' culture. When the hook returns True, whatever is in custom is returned as is.
            If Not UserGetFormattedValue("PaidAmount", custom) Then custom = String.Format("{0:c}", PaidAmount)
            Return custom
        End Get
    End Property

    Public ReadOnly Property PaidAmount_Label As String
        Get
            Dim custom As String = ""
            ' A user-supplied label takes precedence. Otherwise GetTextString is asked for the
            ' "PaidAmount" key, with "Paid Amount" as its default text.
            If Not UserGetLabelDsc("PaidAmount", custom) Then custom = GetTextString("PaidAmount", "Paid Amount")
            Return custom
        End Get
    End Property

    Public ReadOnly Property PaidAmount_Visible As Boolean
        Get
            ' The user hook's verdict decides visibility. UseAppDefault hides the field, Visible
            ' shows it, and Context defers to the view mode and the current value.
            Select Case UserCodeCheckVisibility("PaidAmount")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseAppDefault
                    Return False

                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Context
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' In Browse mode a zero amount is hidden: PaidAmount = 0 gives False,
                            ' while 12.50 gives True. In every other view mode the field stays
                            ' visible so it can be entered.
                            If PaidAmount = 0 Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True

                    End Select
                ' Any verdict not matched above hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PaidAmount_ToolTip As String
        Get
            ' An empty or Nothing hook result falls back to the fixed "Enter PaidAmount" prompt.
            Dim custom As String = Me.UserDefinedToolTip("PaidAmount")
            If custom = "" Then custom = "Enter PaidAmount"
            Return custom
        End Get
    End Property

#End Region

#Region "Cost"

    ''' <Summary>

    '''   Cost Property Summary

    '''   Field Type  : System.Decimal

    ''' </Summary>

    <VSEditor("tblApplication", "Cost")>
    Public Property Cost As Decimal
        Get
            ' Design-mode placeholder, so bindings to Cost read 1 without a record.
            If Bootstrapper.isDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Cost
            Else
                ' With no ItemModel this yields 0, the Decimal default.
                Return Nothing
            End If
        End Get
        Set(value As Decimal)
            ' Captured before the change, because ChangePropertyValue receives ItemModel.Cost as
            ' the target it assigns.
            Dim oldValue = ItemModel.Cost
            If ChangePropertyValue(ItemModel.Cost, value, "Cost") Then
                ' Cost and Cost_Formatted are notified only when ChangePropertyValue returns True.
                RaisePropertyChanged("Cost")
                RaisePropertyChanged("Cost_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then
                ParentCollection.Modified = True
            End If
            ' The view-model flag is set even when the assigned value equals the current one,
            ' because it lies outside the change check.
            Modified = True
            PropertyModified(Of Decimal)("Cost", oldValue)
        End Set
    End Property

    Public ReadOnly Property Cost_Formatted As String
        Get
            Dim custom As String = ""
            ' Example: Cost = 0 formats as "$0.00" under en-US, even though Cost_Visible hides a
            ' zero cost in Browse mode.
            If Not UserGetFormattedValue("Cost", custom) Then custom = String.Format("{0:c}", Cost)
            Return custom
        End Get
    End Property

    Public ReadOnly Property Cost_Label As String
        Get
            Dim custom As String = ""
            ' Here the fallback label text equals the key, "Cost".
            If Not UserGetLabelDsc("Cost", custom) Then custom = GetTextString("Cost", "Cost")
            Return custom
        End Get
    End Property

    Public ReadOnly Property Cost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Cost")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseAppDefault
                    Return False

                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Context
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' The zero test goes through the Cost getter. With no ItemModel the
                            ' getter yields 0, so the field is hidden in Browse mode. In design
                            ' mode the placeholder 1 keeps it visible.
                            If Cost = 0 Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True

                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Cost_ToolTip As String
        Get
            ' Same tooltip fallback as the other fields, using the "Cost" key.
            Dim custom As String = Me.UserDefinedToolTip("Cost")
            If custom = "" Then custom = "Enter Cost"
            Return custom
        End Get
    End Property

#End Region

#Region "GoodsValue"

    ''' <Summary>

    '''   GoodsValue Property Summary

    '''   Field Type  : System.Decimal

    ''' </Summary>

    <VSEditor("tblApplication", "GoodsValue")>
    Public Property GoodsValue As Decimal
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                ' The getter reads straight from ItemModel and keeps no backing field, so the
                ' model is the only store for this value.
                Return ItemModel.GoodsValue
            Else
                Return Nothing
            End If
        End Get
        Set(value As Decimal)
            ' The old value is kept so PropertyModified can compare or undo against it after the
            ' model has been updated.
            Dim oldValue = ItemModel.GoodsValue
            If ChangePropertyValue(ItemModel.GoodsValue, value, "GoodsValue") Then
                RaisePropertyChanged("GoodsValue")
                RaisePropertyChanged("GoodsValue_Formatted")
            End If
            ItemModel.MarkAsModified()
            ' Attached items also flag ParentCollection, so a change to one item shows up as a
            ' change to the whole list.
            If Me.Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified(Of Decimal)("GoodsValue", oldValue)
        End Set
    End Property

    Public ReadOnly Property GoodsValue_Formatted As String
        Get
            Dim custom As String = ""
            ' The currency format rounds the display to the culture's currency digits. The stored
            ' Decimal keeps its full precision.
            If Not UserGetFormattedValue("GoodsValue", custom) Then custom = String.Format("{0:c}", GoodsValue)
            Return custom
        End Get
    End Property

    Public ReadOnly Property GoodsValue_Label As String
        Get
            Dim custom As String = ""
            ' Fallback label is "Goods Value", looked up through GetTextString under the
            ' "GoodsValue" key.
            If Not UserGetLabelDsc("GoodsValue", custom) Then custom = GetTextString("GoodsValue", "Goods Value")
            Return custom
        End Get
    End Property

    Public ReadOnly Property GoodsValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GoodsValue")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseAppDefault
                    Return False

                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Context
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' A goods value of exactly 0 is hidden in Browse mode. Any non-zero
                            ' amount, including a negative one, is shown.
                            If GoodsValue = 0 Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True

                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property GoodsValue_ToolTip As String
        Get
            ' Generic "Enter GoodsValue" prompt unless the user hook supplies text.
            Dim custom As String = Me.UserDefinedToolTip("GoodsValue")
            If custom = "" Then custom = "Enter GoodsValue"
            Return custom
        End Get
    End Property

#End Region

#Region "VATValue"

    ''' <Summary>

    '''   VATValue Property Summary

    '''   Field Type  : System.Decimal

    ''' </Summary>

    <VSEditor("tblApplication", "VATValue")>
    Public Property VATValue As Decimal
        Get
            ' Placeholder 1 while in design mode.
            If Bootstrapper.isDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.VATValue
            Else
                Return Nothing
            End If
        End Get
        Set(value As Decimal)
            ' Read before the change so the previous VAT value reaches PropertyModified.
            Dim oldValue = ItemModel.VATValue
            If ChangePropertyValue(ItemModel.VATValue, value, "VATValue") Then
                RaisePropertyChanged("VATValue")
                ' The formatted VAT text is notified together with the raw value, because it is
                ' derived from it.
                RaisePropertyChanged("VATValue_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            ' Like the other Decimal setters, this runs on every assignment, including one that
            ' leaves the value unchanged.
            PropertyModified(Of Decimal)("VATValue", oldValue)
        End Set
    End Property

    Public ReadOnly Property VATValue_Formatted As String
        Get
            Dim custom As String = ""
            ' Example: VATValue = 20 renders as "$20.00" under en-US unless UserGetFormattedValue
            ' supplies its own text.
            If Not UserGetFormattedValue("VATValue", custom) Then custom = String.Format("{0:c}", VATValue)
            Return custom
        End Get
    End Property

    Public ReadOnly Property VATValue_Label As String
        Get
            Dim custom As String = ""
            ' Unlike most fields, the fallback label is the key itself, "VATValue", with no space
            ' inserted.
            If Not UserGetLabelDsc("VATValue", custom) Then custom = GetTextString("VATValue", "VATValue")
            Return custom
        End Get
    End Property

    Public ReadOnly Property VATValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATValue")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseAppDefault
                    Return False

                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Context
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' Zero VAT is hidden in Browse mode. In other modes it is shown so it
                            ' can be edited.
                            If VATValue = 0 Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True

                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property VATValue_ToolTip As String
        Get
            ' Tooltip falls back to "Enter VATValue".
            Dim custom As String = Me.UserDefinedToolTip("VATValue")
            If custom = "" Then custom = "Enter VATValue"
            Return custom
        End Get
    End Property

#End Region

#Region "PaymentStatus"

    ''' <Summary>

    '''   PaymentStatus Property Summary

    '''   Field Type  : System.String

    ''' </Summary>

    <VSEditor("tblApplication", "PaymentStatus", MaxLength:=1)> _
    Public Property PaymentStatus As String
        Get
            ' Design mode returns a descriptive placeholder string instead of a status.
            If Bootstrapper.isDesignMode Then
                Return "(PaymentStatus Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.PaymentStatus
            Else
                ' Returns Nothing, not an empty string, when no record is loaded.
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored entirely: no change, no notifications and no modified
            ' flags. To clear the status, a caller assigns "" instead.
            If value IsNot Nothing Then
                Dim oldValue = ItemModel.PaymentStatus
                ' String fields have no _Formatted companion, so only PaymentStatus itself is
                ' notified.
                If ChangePropertyValue(ItemModel.PaymentStatus, value, "PaymentStatus") Then RaisePropertyChanged("PaymentStatus")
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' PropertyModified receives the previous status, which may itself be Nothing if
                ' the model never had one.
                PropertyModified(Of String)("PaymentStatus", oldValue)
            End If
        End Set
    End Property

    Public ReadOnly Property PaymentStatus_Label As String
        Get
            Dim custom As String = ""
            ' Fallback label "Payment Status" is used only when UserGetLabelDsc returns False.
            If Not UserGetLabelDsc("PaymentStatus", custom) Then custom = GetTextString("PaymentStatus", "Payment Status")
            Return custom
        End Get
    End Property

    Public ReadOnly Property PaymentStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentStatus")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseAppDefault
                    Return False

                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Context
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' VB string = treats Nothing and "" alike, so in Browse mode a status
                            ' that is either Nothing or empty is hidden.
                            If PaymentStatus = "" Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True

                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PaymentStatus_ToolTip As String
        Get
            Dim custom As String = Me.UserDefinedToolTip("PaymentStatus")
            If custom = "" Then custom = "Enter PaymentStatus"
            ' Generic prompt for an empty hook result.
            Return custom
        End Get
    End Property

#End Region

#Region "InterestSource"

    ''' <Summary>

    '''   InterestSource FK Field View

    '''   Child   : InterestSource.Application

    '''   Options : {InterestSource_InterestSourceLK=UniqueID}

    ''' </Summary>

    <VSEditor("tblApplication", "InterestSource")>
    Public Property InterestSource As System.Nullable(Of Guid)
        Get
            If Bootstrapper.isDesignMode Then
                ' Design mode returns a fixed Guid instead of reading the model.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' IsNot Nothing on a Nullable(Of Guid) tests HasValue. A model without a link
                ' falls through to Return Nothing, giving an empty Nullable.
                If ItemModel.InterestSource IsNot Nothing Then Return ItemModel.InterestSource
            End If
            Return Nothing
        End Get
        Set(value As System.Nullable(Of Guid))
            ' Unlike the string setters, Nothing is accepted here. Assigning it clears the link
            ' and still sets every modified flag.
            Dim oldValue = ItemModel.InterestSource
            If ChangePropertyValue(ItemModel.InterestSource, value, "InterestSource") Then
                RaisePropertyChanged("InterestSource")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            ' The old value passed on is a Nullable, so an empty previous link is reported as no
            ' value.
            PropertyModified(Of System.Nullable(Of Guid))("InterestSource", oldValue)
        End Set
    End Property

    Public ReadOnly Property InterestSource_Label As String
        Get
            Dim custom As String = ""
            ' Fallback label "Interest Source".
            If Not UserGetLabelDsc("InterestSource", custom) Then custom = GetTextString("InterestSource", "Interest Source")
            Return custom
        End Get
    End Property

    ''' <summary>
    ''' Checkbox-style view of the optional link. It reads as checked exactly when InterestSource
    ''' has a value.
    ''' </summary>
    Public Property InterestSource_IsChecked As Boolean
        Get
            Return InterestSource.HasValue
        End Get
        Set(value As Boolean)
            ' Records the checked state before any change so it can be handed to PropertyModified
            ' at the end.
            Dim breakpoint As Boolean = InterestSource.HasValue
            If value = False Then
                ' Unchecking clears the link through the InterestSource setter, which performs
                ' that setter's own notifications and modified flagging.
                InterestSource = Nothing
            Else
                ' Checking needs at least one lookup entry. With an empty list a message is shown
                ' and InterestSource is left unset, so the getter still reports unchecked.
                If AvailableInterestSourceLK.Count = 0 Then
                    ' The message title is built from InterestSource_Label, so a user-defined
                    ' label also appears here.
                    DisplayMessage("Select " & InterestSource_Label, "No '" & "Interest Sources" & "' found. Please close this form and define at least one '" & "Interest Source" & "' in order to select this option")
                Else
                    ' Picks the first entry of AvailableInterestSourceLK as the default choice.
                    ' Setting True while already checked runs this again and assigns the first
                    ' entry again.
                    InterestSource_InterestSourceLK = AvailableInterestSourceLK(0)
                    RaisePropertyChanged("InterestSource_InterestSourceLK")
                End If
            End If
            ' Checked state and visibility are notified on every set, including the empty-list
            ' case. This lets a bound checkbox re-read the unchanged state.
            RaisePropertyChanged("InterestSource_IsChecked")
            RaisePropertyChanged("InterestSource_Visible")
            ' Reports the checked state from before the set, as captured at the top.
            PropertyModified(Of Boolean)("InterestSource_IsChecked", breakpoint)
        End Set
    End Property

    Public ReadOnly Property InterestSource_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InterestSource")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseAppDefault
                    Return False

                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Context
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' In Browse mode the field is hidden when no link is set. Is Nothing
                            ' on the nullable is true exactly when it has no value.
                            If InterestSource Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True

                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property InterestSource_ToolTip As String
        Get
            ' Generic prompt unless a user tooltip exists.
            Dim custom As String = Me.UserDefinedToolTip("InterestSource")
            If custom = "" Then custom = "Enter InterestSource"
            Return custom
        End Get
    End Property

#End Region

#Region "ExternallySelectedActivity"

    ''' <Summary>

    '''   ExternallySelectedActivity Property Summary

    '''   Field Type  : System.Boolean

    ''' </Summary>

    <VSEditor("tblApplication", "ExternallySelectedActivity")>
    Public Property ExternallySelectedActivity As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                ' Design mode shows False for this Boolean.
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ExternallySelectedActivity
            Else
                ' Return Nothing in a Boolean property yields False.
                Return Nothing
            End If
        End Get
        Set(value As Boolean)
            Dim oldValue = ItemModel.ExternallySelectedActivity
            ' Only the value itself is notified; no formatted companion exists for Booleans.
            If ChangePropertyValue(ItemModel.ExternallySelectedActivity, value, "ExternallySelectedActivity") Then RaisePropertyChanged("ExternallySelectedActivity")
            ItemModel.MarkAsModified()
            If Me.Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            ' Receives the previous flag value captured before ChangePropertyValue ran.
            PropertyModified(Of Boolean)("ExternallySelectedActivity", oldValue)
        End Set
    End Property

    Public ReadOnly Property ExternallySelectedActivity_Label As String
        Get
            Dim custom As String = ""
            ' Fallback label "Externally Selected Activity".
            If Not UserGetLabelDsc("ExternallySelectedActivity", custom) Then custom = GetTextString("ExternallySelectedActivity", "Externally Selected Activity")
            Return custom
        End Get
    End Property

    Public ReadOnly Property ExternallySelectedActivity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExternallySelectedActivity")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseAppDefault
                    Return False

                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Context
                    ' Both Context branches return True, so a False value is not hidden in Browse
                    ' mode. Only UseAppDefault or an unmatched verdict hides this field.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            Return True

                        Case Else
                            Return True

                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ExternallySelectedActivity_ToolTip As String
        Get
            ' Tooltip falls back to "Enter ExternallySelectedActivity".
            Dim custom As String = Me.UserDefinedToolTip("ExternallySelectedActivity")
            If custom = "" Then custom = "Enter ExternallySelectedActivity"
            Return custom
        End Get
    End Property

#End Region

#Region "ApplicationNo"

    ''' <Summary>

    '''   ApplicationNo Property Summary

    '''   Field Type  : System.Int32

    ''' </Summary>

    <VSEditor("tblApplication", "ApplicationNo")>
    Public Property ApplicationNo As Integer
        Get
            If Bootstrapper.isDesignMode Then
                ' Placeholder 1 in design mode.
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ApplicationNo
            Else
                ' Yields 0 for an Integer when no ItemModel is present.
                Return Nothing
            End If
        End Get
        Set(value As Integer)
            Dim oldValue = ItemModel.ApplicationNo
            ' Notification fires only when ChangePropertyValue returns True. The flags below are
            ' set on every assignment.
            If ChangePropertyValue(ItemModel.ApplicationNo, value, "ApplicationNo") Then RaisePropertyChanged("ApplicationNo")
            ItemModel.MarkAsModified()
            If Me.Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            ' Reports the previous number so listeners can tell what was replaced.
            PropertyModified(Of Integer)("ApplicationNo", oldValue)
        End Set
    End Property

    Public ReadOnly Property ApplicationNo_Label As String
        Get
            Dim custom As String = ""
            ' Fallback label "Application No".
            If Not UserGetLabelDsc("ApplicationNo", custom) Then custom = GetTextString("ApplicationNo", "Application No")
            Return custom
        End Get
    End Property

    Public ReadOnly Property ApplicationNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ApplicationNo")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseAppDefault
                    Return False

                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Context
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' ApplicationNo = 0, including the no-record case, hides the field in
                            ' Browse mode. A value such as 1 shows it.
                            If ApplicationNo = 0 Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True

                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property ApplicationNo_ToolTip As String
        Get
            ' Generic "Enter ApplicationNo" prompt when no user tooltip is set.
            Dim custom As String = Me.UserDefinedToolTip("ApplicationNo")
            If custom = "" Then custom = "Enter ApplicationNo"
            Return custom
        End Get
    End Property

#End Region

#Region "Provider"

    ''' <Summary>

    '''   Provider Property Summary

    '''   Field Type  : System.String

    ''' </Summary>

    <VSEditor("tblApplication", "Provider", MaxLength:=50)> _
    Public Property Provider As String
        Get
            If Bootstrapper.isDesignMode Then
                ' Design-mode placeholder text.
                Return "(Provider Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Provider
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' As with PaymentStatus, a Nothing assignment is skipped completely, and "" is the way
            ' to clear the provider.
            If value IsNot Nothing Then
                Dim oldValue = ItemModel.Provider
                If ChangePropertyValue(ItemModel.Provider, value, "Provider") Then RaisePropertyChanged("Provider")
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' Called only inside the Nothing check, so ignored assignments produce no
                ' PropertyModified call.
                PropertyModified(Of String)("Provider", oldValue)
            End If
        End Set
    End Property

    Public ReadOnly Property Provider_Label As String
        Get
            Dim custom As String = ""
            ' Here the fallback label text equals the key, "Provider".
            If Not UserGetLabelDsc("Provider", custom) Then custom = GetTextString("Provider", "Provider")
            Return custom
        End Get
    End Property

    Public ReadOnly Property Provider_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Provider")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseAppDefault
                    Return False

                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Context
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' Nothing and "" both count as empty for VB's =, so either hides the
                            ' provider in Browse mode.
                            If Provider = "" Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True

                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Provider_ToolTip As String
        Get
            ' Tooltip falls back to "Enter Provider".
            Dim custom As String = Me.UserDefinedToolTip("Provider")
            If custom = "" Then custom = "Enter Provider"
            Return custom
        End Get
    End Property

#End Region

#Region "SecurityKey"

    ''' <Summary>

    '''   SecurityKey Property Summary

    '''   Field Type  : System.String

    ''' </Summary>

    <VSEditor("tblApplication", "SecurityKey", MaxLength:=50)> _
    Public Property SecurityKey As String
        Get
            If Bootstrapper.isDesignMode Then
                ' Design-mode placeholder text.
                Return "(SecurityKey Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.SecurityKey
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing assignment leaves the model and every modified flag untouched.
            If value IsNot Nothing Then
                Dim oldValue = ItemModel.SecurityKey
                ' The field is notified only when ChangePropertyValue returns True.
                If ChangePropertyValue(ItemModel.SecurityKey, value, "SecurityKey") Then RaisePropertyChanged("SecurityKey")
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' Receives the key held before this assignment.
                PropertyModified(Of String)("SecurityKey", oldValue)
            End If
        End Set
    End Property

    Public ReadOnly Property SecurityKey_Label As String
        Get
            Dim custom As String = ""
            ' Fallback label "Security Key".
            If Not UserGetLabelDsc("SecurityKey", custom) Then custom = GetTextString("SecurityKey", "Security Key")
            Return custom
        End Get
    End Property

    Public ReadOnly Property SecurityKey_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SecurityKey")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseAppDefault
                    Return False

                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Context
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' An empty or Nothing key is hidden in Browse mode. Any other mode
                            ' shows the field for entry.
                            If SecurityKey = "" Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True

                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SecurityKey_ToolTip As String
        Get
            ' Generic "Enter SecurityKey" prompt when no user tooltip is set.
            Dim custom As String = Me.UserDefinedToolTip("SecurityKey")
            If custom = "" Then custom = "Enter SecurityKey"
            Return custom
        End Get
    End Property

#End Region

#Region "AuthorisationCode"

    ''' <Summary>

    '''   AuthorisationCode Property Summary

    '''   Field Type  : System.String

    ''' </Summary>

    <VSEditor("tblApplication", "AuthorisationCode", MaxLength:=50)> _
    Public Property AuthorisationCode As String
        Get
            If Bootstrapper.isDesignMode Then
                ' Design-mode placeholder text.
                Return "(AuthorisationCode Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.AuthorisationCode
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' The same Nothing guard as the other string setters: only a non-Nothing value reaches
            ' the model.
            If value IsNot Nothing Then
                Dim oldValue = ItemModel.AuthorisationCode
                ' The value is notified only when ChangePropertyValue returns True.
                If ChangePropertyValue(ItemModel.AuthorisationCode, value, "AuthorisationCode") Then RaisePropertyChanged("AuthorisationCode")
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    ' The parent collection is flagged only while this item is attached.
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' Reports the previous code after all flags are set.
                PropertyModified(Of String)("AuthorisationCode", oldValue)
            End If
        End Set
    End Property

    Public ReadOnly Property AuthorisationCode_Label As String
        Get
            Dim custom As String = ""
            ' Fallback label "Authorisation Code".
            If Not UserGetLabelDsc("AuthorisationCode", custom) Then custom = GetTextString("AuthorisationCode", "Authorisation Code")
            Return custom
        End Get
    End Property

    Public ReadOnly Property AuthorisationCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuthorisationCode")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseAppDefault
                    Return False

                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Context
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' Browse mode hides an empty code, treating Nothing and "" alike.
                            ' Other modes show it.
                            If AuthorisationCode = "" Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True

                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AuthorisationCode_ToolTip As String
        Get
            ' Tooltip falls back to "Enter AuthorisationCode".
            Dim custom As String = Me.UserDefinedToolTip("AuthorisationCode")
            If custom = "" Then custom = "Enter AuthorisationCode"
            Return custom
        End Get
    End Property

#End Region

#End Region

End Class
