' Exposes the debtor-ledger adjustment's fields to a bound view, with companion label, tooltip,
' formatted-text and visibility members for each field. Each data getter reads from ItemModel when
' one is loaded, otherwise from the LKDLAdjustmentViewModel lookup row, and setters write only
' into ItemModel. Setters follow one sequence: ChangePropertyValue, change notifications for
' dependent members, MarkAsModified on the model, flagging the parent collection when attached,
' setting Modified, then PropertyModified with the value held before the change. User
' customisation hooks (UserGetLabelDsc, UserDefinedToolTip, UserGetFormattedValue,
' UserCodeCheckVisibility) are consulted first, and language strings or currency formatting are
' the fallback. The optional Guid references Bursary2, CreditReason and DiscountCodeID also have
' an _IsChecked toggle that clears the reference or picks the first entry of the matching lookup
' list.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels.DLAdjustmentViewModel

Partial Public Class DLAdjustmentViewModel

    ' The ledger code of an adjustment: a credit, as the ledger posts it (Post Adjustment Credit);
    ' 810 is a journal's (DLJournalViewModel).
    Public Const DLTransType As Integer = XperiosEnums.TransTypeEnum.DebtorLedgerCredit


#Region "Properties"

    ''' <summary>
    ''' The result variable is handed to UserGetLabelDsc to fill, and that call returns True when a
    ''' user-defined caption exists for the field. Only when it returns False is the language table
    ''' asked, keyed by the field name, with the English text as the default.
    ''' </summary>
    Public ReadOnly Property Bursary1Amt_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Bursary1Amt", result) Then
                result = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' User code decides first: Hide and Show are final. When user code does not specify, the field
    ''' is hidden only in ViewMode 0 and only while its amount is zero. Any other visibility value
    ''' hides it.
    ''' </summary>
    Public ReadOnly Property Bursary1Amt_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Bursary1Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Worked case: in ViewMode 0 an amount of 0 hides the field and 12.50
                        ' shows it. In any other ViewMode the field shows even at 0, so it can
                        ' still be entered.
                        If Bursary1Amt = 0D Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' An empty result from UserDefinedToolTip means no custom tooltip. VB's = compares a Nothing
    ''' string as equal to "", so a Nothing result also falls back to the language string.
    ''' </summary>
    Public ReadOnly Property Bursary1Amt_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("Bursary1Amt")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("Bursary1Amt_ToolTip", "Enter Bursary 1 Amt")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The getter resolves its value in a fixed order: design mode, then the loaded ItemModel, then
    ''' the lookup view model, and Nothing when neither exists. A null reference means no bursary is
    ''' selected, and Bursary2_IsChecked and Bursary2_Visible both read that.
    ''' </summary>
    <VSEditor("tblDLAdjustment", "Bursary2")>
    Public Property Bursary2 As Guid?
        Get
            Dim result As Guid?
            ' In design mode a fixed value is returned and ItemModel is never touched, so a
            ' designer can render the form without loaded data.
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' A model without a value yields Nothing, so an unset reference stays null rather
                ' than turning into a default Guid.
                If ItemModel.Bursary2.HasValue Then
                    result = ItemModel.Bursary2
                Else
                    result = Nothing
                End If
            ElseIf LKDLAdjustmentViewModel IsNot Nothing Then
                ' This branch applies when the view model wraps a lookup row instead of an
                ' editable model; the value is read by column name.
                result = LKDLAdjustmentViewModel.GetValue(Of Guid?)("Bursary2")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As Guid?)
            ' Without an ItemModel the assignment is silently dropped. Nothing is written to the
            ' lookup row, and no notification or modified flag is raised.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.Bursary2
                ' Change notifications go out only when ChangePropertyValue reports that the
                ' stored value differed. The old value was captured on the line above, before this
                ' call could overwrite the model field.
                If ChangePropertyValue(Of Guid?)(ItemModel.Bursary2, value, "Bursary2") Then
                    RaisePropertyChanged("Bursary2")
                    ' Bursary2_Visible depends on whether Bursary2 has a value in ViewMode 0, so
                    ' it must be re-raised with the value. Otherwise the field could stay hidden
                    ' after a bursary is picked.
                    RaisePropertyChanged("Bursary2_Visible")
                    RaisePropertyChanged("Bursary2_BursaryLK")
                End If
                ' These steps run even when the value did not change. Assigning the same bursary
                ' again still marks the model, the view model and an attached parent collection as
                ' modified.
                DirectCast(ItemModel, BaseModel).MarkAsModified()
                If Attached Then
                    ' CType requires ParentCollection to be a ListBaseViewModelCollection(Of
                    ' IContactLedgerViewModel) whenever Attached is True. Any other collection
                    ' type makes this cast throw.
                    CType(ParentCollection, ListBaseViewModelCollection(Of IContactLedgerViewModel)).Modified = True
                End If
                Modified = True
                ' PropertyModified receives the name and the pre-change value captured before
                ' ChangePropertyValue ran, so handlers can compare old and new.
                PropertyModified(Of Guid?)("Bursary2", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Bursary2_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Bursary2", result) Then
                result = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The checkbox state is derived and never stored: it is True exactly when Bursary2 holds a
    ''' value. Unchecking clears the reference through the Bursary2 setter, so all of that setter's
    ''' bookkeeping applies.
    ''' </summary>
    Public Property Bursary2_IsChecked As Boolean
        Get
            Return Bursary2.HasValue
        End Get
        Set(value As Boolean)
            ' Captured before any branch runs, so PropertyModified below reports the state the
            ' user started from.
            Dim oldValue As Boolean = Bursary2.HasValue
            If Not value Then
                Bursary2 = Nothing
            ElseIf AvailableBursaryLK.Count = 0 Then
                BaseViewModel.DisplayMessage("Select " & Bursary2_Label, "No 'Bursarys' found. Please close this form and define at least one 'Bursary' in order to select this option")
            Else
                ' Checking always takes the first available bursary, including when one is already
                ' set. For example, re-checking with bursary B selected and list [A, B] switches
                ' the selection to A.
                Bursary2_BursaryLK = AvailableBursaryLK(0)
                RaisePropertyChanged("Bursary2_BursaryLK")
            End If
            ' These notifications are raised on every branch, including the rejected one. A
            ' checkbox the user ticked with no bursaries defined then re-reads False and unticks.
            RaisePropertyChanged("Bursary2_IsChecked")
            RaisePropertyChanged("Bursary2_Visible")
            ' Reported even when the empty-list branch changed nothing, so handlers may see
            ' oldValue equal to the current state.
            PropertyModified(Of Boolean)("Bursary2_IsChecked", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' The visibility rules match the amount fields, but the test is whether a reference is set
    ''' rather than a zero amount. In ViewMode 0 an unselected bursary is hidden, and any other
    ''' ViewMode shows it so it can be chosen.
    ''' </summary>
    Public ReadOnly Property Bursary2_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Bursary2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If Not Bursary2.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property Bursary2_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("Bursary2")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("Bursary2_ToolTip", "Enter Bursary 2")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' A user-supplied format wins. Otherwise "{0:c}" applies the current culture's currency
    ''' format, so 1234.5 shows as "$1,234.50" under en-US and with the symbol and separators of
    ''' other cultures elsewhere.
    ''' </summary>
    Public ReadOnly Property Bursary2Amt_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("Bursary2Amt", result) Then
                result = String.Format("{0:c}", Bursary2Amt)
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' This follows the same read chain as Bursary2, but for a non-nullable Decimal. The setter
    ''' re-raises Bursary2Amt_Formatted because that text is computed from this value on each read.
    ''' </summary>
    <VSEditor("tblDLAdjustment", "Bursary2Amt")>
    Public Property Bursary2Amt As Decimal
        Get
            Dim result As Decimal
            If Bootstrapper.IsDesignMode Then
                ' The design-mode value of 1 is non-zero, so in ViewMode 0 the designer shows the
                ' amount field rather than hiding it.
                result = 1D
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.Bursary2Amt
            ElseIf LKDLAdjustmentViewModel IsNot Nothing Then
                result = LKDLAdjustmentViewModel.GetValue(Of Decimal)("Bursary2Amt")
            Else
                ' Assigning Nothing to a Decimal in VB gives 0D. With neither model nor lookup row
                ' the amount reads as zero, which also hides it in ViewMode 0.
                result = Nothing
            End If
            Return result
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Decimal = ItemModel.Bursary2Amt
                ' Only the amount and its formatted text are re-raised. Bursary2Amt_Visible is
                ' not, so the visibility binding is re-evaluated only when something else
                ' refreshes it.
                If ChangePropertyValue(Of Decimal)(ItemModel.Bursary2Amt, value, "Bursary2Amt") Then
                    RaisePropertyChanged("Bursary2Amt")
                    RaisePropertyChanged("Bursary2Amt_Formatted")
                End If
                DirectCast(ItemModel, BaseModel).MarkAsModified()
                If Attached Then
                    CType(ParentCollection, ListBaseViewModelCollection(Of IContactLedgerViewModel)).Modified = True
                End If
                Modified = True
                PropertyModified(Of Decimal)("Bursary2Amt", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Bursary2Amt_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Bursary2Amt", result) Then
                result = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Worked case: in ViewMode 0 with Bursary2Amt 0 the result is False, and with 250 it is True.
    ''' Any ViewMode other than 0 gives True once user code leaves the choice unspecified.
    ''' </summary>
    Public ReadOnly Property Bursary2Amt_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Bursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If Bursary2Amt = 0D Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The tooltip key adds "_ToolTip" to the field name, so it stays separate from the label key
    ''' "Bursary2Amt" in the language table.
    ''' </summary>
    Public ReadOnly Property Bursary2Amt_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("Bursary2Amt")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("Bursary2Amt_ToolTip", "Enter Bursary 2 Amt")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' When UserGetFormattedValue returns False the Cost getter runs, so in design mode this shows
    ''' 1 formatted as currency.
    ''' </summary>
    Public ReadOnly Property Cost_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("Cost", result) Then
                result = String.Format("{0:c}", Cost)
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Read and write follow the standard field pattern: design value 1, then the loaded model,
    ''' then the lookup row, then 0 from Nothing. A write without ItemModel is ignored.
    ''' </summary>
    <VSEditor("tblDLAdjustment", "Cost")>
    Public Property Cost As Decimal
        Get
            Dim result As Decimal
            If Bootstrapper.IsDesignMode Then
                result = 1D
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.Cost
            ElseIf LKDLAdjustmentViewModel IsNot Nothing Then
                result = LKDLAdjustmentViewModel.GetValue(Of Decimal)("Cost")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Decimal = ItemModel.Cost
                ' The notifications cover Cost and Cost_Formatted. Any screen total built on Cost
                ' has to be refreshed by its own code.
                If ChangePropertyValue(Of Decimal)(ItemModel.Cost, value, "Cost") Then
                    RaisePropertyChanged("Cost")
                    RaisePropertyChanged("Cost_Formatted")
                End If
                DirectCast(ItemModel, BaseModel).MarkAsModified()
                If Attached Then
                    CType(ParentCollection, ListBaseViewModelCollection(Of IContactLedgerViewModel)).Modified = True
                End If
                Modified = True
                PropertyModified(Of Decimal)("Cost", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Cost_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Cost", result) Then
                result = XperiosLanguage.GetLanguageString("Cost", "Cost")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the other amounts: in ViewMode 0 a zero Cost is hidden, and elsewhere it is
    ''' shown unless user code hides it.
    ''' </summary>
    Public ReadOnly Property Cost_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If Cost = 0D Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property Cost_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("Cost")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("Cost_ToolTip", "Enter Cost")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' This is a non-nullable Guid with no _IsChecked toggle, so a value is always returned,
    ''' including when no model or lookup row exists.
    ''' </summary>
    <VSEditor("tblDLAdjustment", "CreatedBy")>
    Public Property CreatedBy As Guid
        Get
            Dim result As Guid
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.CreatedBy
            ElseIf LKDLAdjustmentViewModel IsNot Nothing Then
                result = LKDLAdjustmentViewModel.GetValue(Of Guid)("CreatedBy")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid = ItemModel.CreatedBy
                ' On change, CreatedBy_CreatedByLK is re-raised so a bound lookup display picks up
                ' the new reference.
                If ChangePropertyValue(Of Guid)(ItemModel.CreatedBy, value, "CreatedBy") Then
                    RaisePropertyChanged("CreatedBy")
                    RaisePropertyChanged("CreatedBy_CreatedByLK")
                End If
                DirectCast(ItemModel, BaseModel).MarkAsModified()
                If Attached Then
                    CType(ParentCollection, ListBaseViewModelCollection(Of IContactLedgerViewModel)).Modified = True
                End If
                Modified = True
                PropertyModified(Of Guid)("CreatedBy", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property CreatedBy_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("CreatedBy", result) Then
                result = XperiosLanguage.GetLanguageString("CreatedBy", "Created By")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Both ViewMode branches return True, so when user code does not specify, CreatedBy is shown
    ''' in every mode. Only an explicit Hide or an unrecognised value hides it.
    ''' </summary>
    Public ReadOnly Property CreatedBy_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("CreatedBy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        result = True
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property CreatedBy_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("CreatedBy")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("CreatedBy_ToolTip", "Enter Created By")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' This has the same nullable-reference shape as Bursary2: null means no credit reason chosen.
    ''' The setter re-raises the Visible and lookup members that depend on it.
    ''' </summary>
    <VSEditor("tblDLAdjustment", "CreditReason")>
    Public Property CreditReason As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.CreditReason.HasValue Then
                    result = ItemModel.CreditReason
                Else
                    result = Nothing
                End If
            ElseIf LKDLAdjustmentViewModel IsNot Nothing Then
                result = LKDLAdjustmentViewModel.GetValue(Of Guid?)("CreditReason")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.CreditReason
                If ChangePropertyValue(Of Guid?)(ItemModel.CreditReason, value, "CreditReason") Then
                    RaisePropertyChanged("CreditReason")
                    ' CreditReason_Visible tests HasValue in ViewMode 0, so without this
                    ' notification a newly chosen reason could stay hidden.
                    RaisePropertyChanged("CreditReason_Visible")
                    RaisePropertyChanged("CreditReason_CreditReasonLK")
                End If
                DirectCast(ItemModel, BaseModel).MarkAsModified()
                If Attached Then
                    CType(ParentCollection, ListBaseViewModelCollection(Of IContactLedgerViewModel)).Modified = True
                End If
                Modified = True
                PropertyModified(Of Guid?)("CreditReason", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property CreditReason_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("CreditReason", result) Then
                result = XperiosLanguage.GetLanguageString("CreditReason", "Credit Reason")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The state is derived from CreditReason.HasValue. Unchecking clears the reason, and checking
    ''' picks the first entry of AvailableCreditReasonLK, replacing any current choice.
    ''' </summary>
    Public Property CreditReason_IsChecked As Boolean
        Get
            Return CreditReason.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = CreditReason.HasValue
            If Not value Then
                CreditReason = Nothing
            ElseIf AvailableCreditReasonLK.Count = 0 Then
                BaseViewModel.DisplayMessage("Select " & CreditReason_Label, "No 'Credit Reasons' found. Please close this form and define at least one 'Credit Reason' in order to select this option")
            Else
                CreditReason_CreditReasonLK = AvailableCreditReasonLK(0)
                RaisePropertyChanged("CreditReason_CreditReasonLK")
            End If
            RaisePropertyChanged("CreditReason_IsChecked")
            RaisePropertyChanged("CreditReason_Visible")
            PropertyModified(Of Boolean)("CreditReason_IsChecked", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' In ViewMode 0 a missing credit reason is hidden and a set one is shown. Other modes show the
    ''' field unless user code says Hide.
    ''' </summary>
    Public ReadOnly Property CreditReason_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("CreditReason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If Not CreditReason.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property CreditReason_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("CreditReason")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("CreditReason_ToolTip", "Enter Credit Reason")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' This overrides a base member, so code written against the base type reads and writes the
    ''' adjustment's own Debtor here. It uses the same model-then-lookup chain.
    ''' </summary>
    Public Overrides Property Debtor As Guid
        Get
            Dim result As Guid
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.Debtor
            ElseIf LKDLAdjustmentViewModel IsNot Nothing Then
                result = LKDLAdjustmentViewModel.GetValue(Of Guid)("Debtor")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid = ItemModel.Debtor
                ' Debtor_DebtorLK is re-raised with Debtor so a bound lookup display follows the
                ' new debtor.
                If ChangePropertyValue(Of Guid)(ItemModel.Debtor, value, "Debtor") Then
                    RaisePropertyChanged("Debtor")
                    RaisePropertyChanged("Debtor_DebtorLK")
                End If
                DirectCast(ItemModel, BaseModel).MarkAsModified()
                If Attached Then
                    CType(ParentCollection, ListBaseViewModelCollection(Of IContactLedgerViewModel)).Modified = True
                End If
                Modified = True
                PropertyModified(Of Guid)("Debtor", oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property Debtor_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Debtor", result) Then
                result = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' As with CreatedBy, both ViewMode branches give True, so the debtor is hidden only by an
    ''' explicit Hide from user code or an unrecognised visibility value.
    ''' </summary>
    Public Overrides ReadOnly Property Debtor_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        result = True
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public Overrides ReadOnly Property Debtor_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("Debtor")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("Debtor_ToolTip", "Enter Debtor")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The currency fallback uses the Discount getter, so it reflects the model, the lookup row or
    ''' the design value of 1, whichever applies.
    ''' </summary>
    Public ReadOnly Property Discount_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("Discount", result) Then
                result = String.Format("{0:c}", Discount)
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Standard Decimal field: reads follow design mode, then the model, then the lookup row, and
    ''' fall back to 0. A write is applied only with a loaded ItemModel and always marks the model
    ''' modified.
    ''' </summary>
    <VSEditor("tblDLAdjustment", "Discount")>
    Public Property Discount As Decimal
        Get
            Dim result As Decimal
            If Bootstrapper.IsDesignMode Then
                result = 1D
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.Discount
            ElseIf LKDLAdjustmentViewModel IsNot Nothing Then
                result = LKDLAdjustmentViewModel.GetValue(Of Decimal)("Discount")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Decimal = ItemModel.Discount
                If ChangePropertyValue(Of Decimal)(ItemModel.Discount, value, "Discount") Then
                    RaisePropertyChanged("Discount")
                    RaisePropertyChanged("Discount_Formatted")
                End If
                DirectCast(ItemModel, BaseModel).MarkAsModified()
                If Attached Then
                    CType(ParentCollection, ListBaseViewModelCollection(Of IContactLedgerViewModel)).Modified = True
                End If
                Modified = True
                PropertyModified(Of Decimal)("Discount", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Discount_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Discount", result) Then
                result = XperiosLanguage.GetLanguageString("Discount", "Discount")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' A zero discount is hidden in ViewMode 0. For example, Discount 0 gives False and Discount 5
    ''' gives True, while other modes give True.
    ''' </summary>
    Public ReadOnly Property Discount_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Discount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If Discount = 0D Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property Discount_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("Discount")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("Discount_ToolTip", "Enter Discount")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The text comes from a user format if UserGetFormattedValue supplies one; otherwise the
    ''' current culture's currency format is applied to DiscountCodeAmt.
    ''' </summary>
    Public ReadOnly Property DiscountCodeAmt_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("DiscountCodeAmt", result) Then
                result = String.Format("{0:c}", DiscountCodeAmt)
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Follows the same getter and setter sequence as Discount. Only DiscountCodeAmt and its
    ''' formatted text are re-raised on change.
    ''' </summary>
    <VSEditor("tblDLAdjustment", "DiscountCodeAmt")>
    Public Property DiscountCodeAmt As Decimal
        Get
            Dim result As Decimal
            If Bootstrapper.IsDesignMode Then
                result = 1D
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.DiscountCodeAmt
            ElseIf LKDLAdjustmentViewModel IsNot Nothing Then
                result = LKDLAdjustmentViewModel.GetValue(Of Decimal)("DiscountCodeAmt")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Decimal = ItemModel.DiscountCodeAmt
                If ChangePropertyValue(Of Decimal)(ItemModel.DiscountCodeAmt, value, "DiscountCodeAmt") Then
                    RaisePropertyChanged("DiscountCodeAmt")
                    RaisePropertyChanged("DiscountCodeAmt_Formatted")
                End If
                DirectCast(ItemModel, BaseModel).MarkAsModified()
                If Attached Then
                    CType(ParentCollection, ListBaseViewModelCollection(Of IContactLedgerViewModel)).Modified = True
                End If
                Modified = True
                PropertyModified(Of Decimal)("DiscountCodeAmt", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DiscountCodeAmt_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("DiscountCodeAmt", result) Then
                result = XperiosLanguage.GetLanguageString("DiscountCodeAmt", "Discount Code Amt")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' In ViewMode 0 the amount is hidden while it is 0 and shown otherwise. Other modes show it
    ''' unless user code hides it.
    ''' </summary>
    Public ReadOnly Property DiscountCodeAmt_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("DiscountCodeAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If DiscountCodeAmt = 0D Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property DiscountCodeAmt_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("DiscountCodeAmt")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("DiscountCodeAmt_ToolTip", "Enter Discount Code Amt")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Null means no discount code is attached. In design mode the fixed Guid is returned, so the
    ''' _IsChecked getter reads True there.
    ''' </summary>
    <VSEditor("tblDLAdjustment", "DiscountCodeID")>
    Public Property DiscountCodeID As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.DiscountCodeID.HasValue Then
                    result = ItemModel.DiscountCodeID
                Else
                    result = Nothing
                End If
            ElseIf LKDLAdjustmentViewModel IsNot Nothing Then
                result = LKDLAdjustmentViewModel.GetValue(Of Guid?)("DiscountCodeID")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.DiscountCodeID
                If ChangePropertyValue(Of Guid?)(ItemModel.DiscountCodeID, value, "DiscountCodeID") Then
                    RaisePropertyChanged("DiscountCodeID")
                    RaisePropertyChanged("DiscountCodeID_Visible")
                    RaisePropertyChanged("DiscountCodeID_DiscountCodeIDLK")
                End If
                DirectCast(ItemModel, BaseModel).MarkAsModified()
                If Attached Then
                    CType(ParentCollection, ListBaseViewModelCollection(Of IContactLedgerViewModel)).Modified = True
                End If
                Modified = True
                PropertyModified(Of Guid?)("DiscountCodeID", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DiscountCodeID_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("DiscountCodeID", result) Then
                result = XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Unchecking clears DiscountCodeID through its setter. Checking assigns the first entry of
    ''' AvailableDiscountCodeLK to DiscountCodeID_DiscountCodeLK, and an empty list shows a message
    ''' and changes nothing.
    ''' </summary>
    Public Property DiscountCodeID_IsChecked As Boolean
        Get
            Return DiscountCodeID.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = DiscountCodeID.HasValue
            If Not value Then
                DiscountCodeID = Nothing
            ElseIf AvailableDiscountCodeLK.Count = 0 Then
                BaseViewModel.DisplayMessage("Select " & DiscountCodeID_Label, "No 'Discount Codes' found. Please close this form and define at least one 'Discount Code' in order to select this option")
            Else
                DiscountCodeID_DiscountCodeLK = AvailableDiscountCodeLK(0)
                RaisePropertyChanged("DiscountCodeID_DiscountCodeLK")
            End If
            RaisePropertyChanged("DiscountCodeID_IsChecked")
            RaisePropertyChanged("DiscountCodeID_Visible")
            PropertyModified(Of Boolean)("DiscountCodeID_IsChecked", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' The rule follows Bursary2_Visible and CreditReason_Visible: in ViewMode 0 the field shows
    ''' only while a discount code is set.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("DiscountCodeID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If Not DiscountCodeID.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the "DiscountCodeID_ToolTip" language entry when user code supplies no tooltip
    ''' or an empty one.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("DiscountCodeID")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("DiscountCodeID_ToolTip", "Enter Discount Code ID")
            End If
            Return result
        End Get
    End Property

#End Region

End Class
