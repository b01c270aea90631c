' Exposes the fields of one debtor record as bindable properties for a record card, with one
' region per field. Each value getter first returns a fixed design-time value, then reads
' ItemModel if one is loaded, then falls back to LKDebtorViewModel, and otherwise returns an empty
' result. Each setter writes to ItemModel through ChangePropertyValue and raises change
' notification only when that call reports a change, then records the edit with PropertyModified.
' Companion _Label, _Visible, _ToolTip, _Formatted and _IsChecked properties ask the user-code
' hooks (UserGetLabelDsc, UserCodeCheckVisibility, UserDefinedToolTip, UserGetFormattedValue)
' first and apply built-in defaults only when a hook supplies nothing.
Imports System.ComponentModel
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Zendevio.ViewModels

Partial Public Class DebtorViewModel
    Inherits RecordCardBaseViewModel(Of Tortenix.Xperios.Models.DebtorModel)
    Implements IContactTypeViewModel

    Private FinanceManager As FinanceManager
    Private m_Debtor_SelectLedgerViewModelCollection As Debtor_SelectLedgerViewModelCollection
    Private m_DLInvoiceViewModelCollection As DLInvoiceViewModelCollection
    Private m_PupilActivityViewModelCollection As PupilActivityViewModelCollection
    Private m_Debtor_SelectFinancialSummaryViewModelCollection As Debtor_SelectFinancialSummaryViewModelCollection

#Region " Debtor "

    <VSEditor("tblDebtor", "Debtor")>
    Public Property Debtor As Guid
        Get
            ' The order of the checks matters. Design mode is tested first, so the designer never
            ' touches ItemModel or the lookup. A loaded ItemModel takes priority over
            ' LKDebtorViewModel, which is read by column name ("ID" here, not "Debtor").
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Debtor
            ElseIf LKDebtorViewModel IsNot Nothing Then
                Return LKDebtorViewModel.GetValue(Of Guid)("ID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            ' OldValue is read from ItemModel before any check, so this setter requires ItemModel
            ' to be set. A card backed only by LKDebtorViewModel cannot be written through it.
            Dim OldValue As Guid = ItemModel.Debtor
            ' PropertyChanged is raised only when ChangePropertyValue reports a change.
            ' PropertyModified on the next line runs after every assignment, even an unchanged
            ' one, and always receives the value captured before the write.
            If ChangePropertyValue(Of Guid)(ItemModel.Debtor, value, "Debtor") Then RaisePropertyChanged("Debtor")
            Me.PropertyModified(Of Guid)("Debtor", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property Debtor_Label As String
        Get
            Dim Result As String = ""
            ' UserGetLabelDsc fills Result and returns True when user code supplies a caption.
            ' Otherwise the caption comes from EnsembleViewModel.GetTextString, which gets the
            ' field key and a fallback caption.
            If Not UserGetLabelDsc("Debtor", Result) Then Result = EnsembleViewModel.GetTextString("Debtor", "Debtor")
            Return Result
        End Get
    End Property

    Public ReadOnly Property Debtor_Visible As Boolean
        Get
            ' The visibility rule is the same for every field. Hidden and Visible from user code
            ' are final. Default falls through to the view-mode checks, and any other enum value
            ' hides the field.
            Select Case UserCodeCheckVisibility("Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                ' For Debtor, both branches under Default return True, so in Default mode this
                ' field is shown in every view mode, whether it holds a value or not.
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    End If
                    Return True
                ' Any CheckVisibilityEnum value other than the three handled above hides the field
                ' rather than showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Debtor_ToolTip As String
        Get
            ' VB's = treats Nothing and "" as equal, so a tooltip hook that returns either one
            ' falls back to the built-in text.
            Dim Result As String = Me.UserDefinedToolTip("Debtor")
            If Result = "" Then Result = "Enter Debtor"
            Return Result
        End Get
    End Property

#End Region

#Region " AccountNo "

    <VSEditor("tblDebtor", "AccountNo", MaxLength:=30)>
    Public Property AccountNo As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(AccountNo Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.AccountNo
            ElseIf LKDebtorViewModel IsNot Nothing Then
                Return LKDebtorViewModel.GetValue(Of String)("AccountNo")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Setting Nothing is ignored: ItemModel is untouched, no notification is raised and
            ' PropertyModified is not called. To clear the field from a binding, assign ""
            ' instead. The same guard applies to every String property below.
            If value IsNot Nothing Then
                Dim OldValue As String = ItemModel.AccountNo
                If ChangePropertyValue(Of String)(ItemModel.AccountNo, value, "AccountNo") Then RaisePropertyChanged("AccountNo")
                Me.PropertyModified(Of String)("AccountNo", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property AccountNo_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("AccountNo", Result) Then Result = EnsembleViewModel.GetTextString("AccountNo", "Account No")
            Return Result
        End Get
    End Property

    Public ReadOnly Property AccountNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AccountNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode an empty account number hides the field. Because VB's =
                        ' treats Nothing as "", both a Nothing value and "" make this return
                        ' False. In every other view mode the field stays visible.
                        If AccountNo = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AccountNo_ToolTip As String
        Get
            Dim Result As String = Me.UserDefinedToolTip("AccountNo")
            If Result = "" Then Result = "Enter AccountNo"
            Return Result
        End Get
    End Property

#End Region

#Region " DebtorStatus "

    Public ReadOnly Property DebtorStatus_Formatted As String
        Get
            Dim Result As String = ""
            ' UserGetFormattedValue can supply the display text itself. The built-in code mapping
            ' below is used only when that hook returns False.
            If Not UserGetFormattedValue("DebtorStatus", Result) Then
                If DebtorStatus Is Nothing Then
                    Result = ""
                Else
                    ' Maps the stored one-character code to display text. For example, "H" gives
                    ' "Held" and "N" gives "Normal", while an unknown code such as "X" gives ""
                    ' rather than echoing the raw code.
                    Select Case DebtorStatus
                        Case "C"
                            Result = "Closed"
                        Case "H"
                            Result = "Held"
                        Case "N"
                            Result = "Normal"
                        Case Else
                            Result = ""
                    End Select
                End If
            End If
            Return Result
        End Get
    End Property

    <VSEditor("tblDebtor", "DebtorStatus", MaxLength:=1)>
    Public Property DebtorStatus As String
        Get
            If Bootstrapper.isDesignMode Then
                ' The design-time value "C" is a mapped code, so at design time
                ' DebtorStatus_Formatted shows "Closed".
                Return "C"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.DebtorStatus
            ElseIf LKDebtorViewModel IsNot Nothing Then
                Return LKDebtorViewModel.GetValue(Of String)("DebtorStatus")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                Dim OldValue As String = ItemModel.DebtorStatus
                ' DebtorStatus_Formatted is derived from DebtorStatus and has no setter of its
                ' own. Its notification must be raised here, or bound labels would keep showing
                ' the old status text.
                If ChangePropertyValue(Of String)(ItemModel.DebtorStatus, value, "DebtorStatus") Then
                    RaisePropertyChanged("DebtorStatus")
                    RaisePropertyChanged("DebtorStatus_Formatted")
                End If
                Me.PropertyModified(Of String)("DebtorStatus", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DebtorStatus_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("DebtorStatus", Result) Then Result = EnsembleViewModel.GetTextString("DebtorStatus", "Debtor Status")
            Return Result
        End Get
    End Property

    Public ReadOnly Property DebtorStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DebtorStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode, a status of Nothing or "" hides the field. A code that
                        ' maps to no text, such as "X", still counts as non-empty and stays
                        ' visible, even though its formatted text is "".
                        If DebtorStatus = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DebtorStatus_ToolTip As String
        Get
            Dim Result As String = Me.UserDefinedToolTip("DebtorStatus")
            If Result = "" Then Result = "Enter DebtorStatus"
            Return Result
        End Get
    End Property

#End Region

#Region " DebtAllowance "

    <VSEditor("tblDebtor", "DebtAllowance")>
    Public Property DebtAllowance As Boolean
        Get
            ' Boolean has no empty state. The design-time value and the final fallback are both
            ' False, so a card with neither ItemModel nor lookup reports no allowance.
            If Bootstrapper.isDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.DebtAllowance
            ElseIf LKDebtorViewModel IsNot Nothing Then
                Return LKDebtorViewModel.GetValue(Of Boolean)("DebtAllowance")
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            ' There is no Nothing guard here because Boolean is a value type. Like the other
            ' setters, this one still needs ItemModel to be set.
            Dim OldValue As Boolean = ItemModel.DebtAllowance
            If ChangePropertyValue(Of Boolean)(ItemModel.DebtAllowance, value, "DebtAllowance") Then RaisePropertyChanged("DebtAllowance")
            Me.PropertyModified(Of Boolean)("DebtAllowance", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property DebtAllowance_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("DebtAllowance", Result) Then Result = EnsembleViewModel.GetTextString("DebtAllowance", "Debt Allowance")
            Return Result
        End Get
    End Property

    Public ReadOnly Property DebtAllowance_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DebtAllowance")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DebtAllowance_ToolTip As String
        Get
            Dim Result As String = Me.UserDefinedToolTip("DebtAllowance")
            If Result = "" Then Result = "Enter DebtAllowance"
            Return Result
        End Get
    End Property

#End Region

#Region " DebtAllowanceDate "

    Public ReadOnly Property DebtAllowanceDate_Formatted As String
        Get
            Dim Result As String = ""
            If Not UserGetFormattedValue("DebtAllowanceDate", Result) Then
                ' Formats only when a date is present, so a missing date shows "" rather than
                ' formatting Nothing. The pattern gives a two-digit day, the month name
                ' abbreviated in the current UI culture and a two-digit year, joined by hyphens.
                If DebtAllowanceDate.HasValue Then Result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DebtAllowanceDate)
            End If
            Return Result
        End Get
    End Property

    <VSEditor("tblDebtor", "DebtAllowanceDate")>
    Public Property DebtAllowanceDate As Date?
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.DebtAllowanceDate.HasValue Then
                    Return ItemModel.DebtAllowanceDate
                Else
                    Return Nothing
                End If
            ElseIf LKDebtorViewModel IsNot Nothing Then
                Return LKDebtorViewModel.GetValue(Of Date?)("DebtAllowanceDate")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            Dim OldValue As Date? = ItemModel.DebtAllowanceDate
            ' The _Formatted text depends on this value, so both notifications are raised
            ' together, and only when ChangePropertyValue reports a real change.
            If ChangePropertyValue(Of Date?)(ItemModel.DebtAllowanceDate, value, "DebtAllowanceDate") Then
                RaisePropertyChanged("DebtAllowanceDate")
                RaisePropertyChanged("DebtAllowanceDate_Formatted")
            End If
            Me.PropertyModified(Of Date?)("DebtAllowanceDate", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property DebtAllowanceDate_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("DebtAllowanceDate", Result) Then Result = EnsembleViewModel.GetTextString("DebtAllowanceDate", "Debt Allowance Date")
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' The check box state is derived from whether the date has a value, so it needs no field of
    ''' its own and cannot drift out of step with the date.
    ''' </summary>
    Public Property DebtAllowanceDate_IsChecked As Boolean
        Get
            Return DebtAllowanceDate.HasValue
        End Get
        Set(value As Boolean)
            ' The previous checked state is captured before the date is changed, so that
            ' PropertyModified receives the state as it was before this call.
            Dim OldValue As Boolean = DebtAllowanceDate.HasValue
            If Not value Then
                ' Unchecking goes through the DebtAllowanceDate setter rather than ItemModel. That
                ' way the date's own notifications and its PropertyModified entry are raised as
                ' well.
                DebtAllowanceDate = Nothing
            Else
                ' Checking always stamps today's date with the time removed. Setting True while a
                ' date is already present replaces that date with today.
                DebtAllowanceDate = DateTime.Now.Date
            End If
            RaisePropertyChanged("DebtAllowanceDate_IsChecked")
            ' In View mode, DebtAllowanceDate_Visible depends on whether the date has a value, so
            ' it must be re-raised whenever the check state changes.
            RaisePropertyChanged("DebtAllowanceDate_Visible")
            Me.PropertyModified(Of Boolean)("DebtAllowanceDate_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property DebtAllowanceDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DebtAllowanceDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode the date is hidden when it has no value, which matches an
                        ' unticked DebtAllowanceDate_IsChecked. In edit modes it stays visible so
                        ' the user can tick it.
                        If Not DebtAllowanceDate.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DebtAllowanceDate_ToolTip As String
        Get
            Dim Result As String = Me.UserDefinedToolTip("DebtAllowanceDate")
            If Result = "" Then Result = "Enter DebtAllowanceDate"
            Return Result
        End Get
    End Property

#End Region

#Region " DebtAllowanceNotes "

    <VSEditor("tblDebtor", "DebtAllowanceNotes", MaxLength:=4000)>
    Public Property DebtAllowanceNotes As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DebtAllowanceNotes Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.DebtAllowanceNotes
            ElseIf LKDebtorViewModel IsNot Nothing Then
                Return LKDebtorViewModel.GetValue(Of String)("DebtAllowanceNotes")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                Dim OldValue As String = ItemModel.DebtAllowanceNotes
                If ChangePropertyValue(Of String)(ItemModel.DebtAllowanceNotes, value, "DebtAllowanceNotes") Then RaisePropertyChanged("DebtAllowanceNotes")
                Me.PropertyModified(Of String)("DebtAllowanceNotes", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DebtAllowanceNotes_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("DebtAllowanceNotes", Result) Then Result = EnsembleViewModel.GetTextString("DebtAllowanceNotes", "Debt Allowance Notes")
            Return Result
        End Get
    End Property

    Public ReadOnly Property DebtAllowanceNotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DebtAllowanceNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Notes that are Nothing or "" hide the field in View mode. The
                        ' 4000-character limit on the attribute does not affect visibility.
                        If DebtAllowanceNotes = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DebtAllowanceNotes_ToolTip As String
        Get
            Dim Result As String = Me.UserDefinedToolTip("DebtAllowanceNotes")
            If Result = "" Then Result = "Enter DebtAllowanceNotes"
            Return Result
        End Get
    End Property

#End Region

#Region " DDStartDate "

    Public ReadOnly Property DDStartDate_Formatted As String
        Get
            Dim Result As String = ""
            If Not UserGetFormattedValue("DDStartDate", Result) Then
                ' Uses the same day, abbreviated-month and two-digit-year pattern as
                ' DebtAllowanceDate_Formatted, and yields "" when no date is stored.
                If DDStartDate.HasValue Then Result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DDStartDate)
            End If
            Return Result
        End Get
    End Property

    <VSEditor("tblDebtor", "DDStartDate")>
    Public Property DDStartDate As Date?
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.DDStartDate.HasValue Then
                    Return ItemModel.DDStartDate
                Else
                    Return Nothing
                End If
            ElseIf LKDebtorViewModel IsNot Nothing Then
                Return LKDebtorViewModel.GetValue(Of Date?)("DDStartDate")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            Dim OldValue As Date? = ItemModel.DDStartDate
            ' Raising DDStartDate_Formatted alongside DDStartDate keeps the formatted display in
            ' step with edits made through the date itself or through DDStartDate_IsChecked.
            If ChangePropertyValue(Of Date?)(ItemModel.DDStartDate, value, "DDStartDate") Then
                RaisePropertyChanged("DDStartDate")
                RaisePropertyChanged("DDStartDate_Formatted")
            End If
            Me.PropertyModified(Of Date?)("DDStartDate", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property DDStartDate_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("DDStartDate", Result) Then Result = EnsembleViewModel.GetTextString("DDStartDate", "DDStart Date")
            Return Result
        End Get
    End Property

    Public Property DDStartDate_IsChecked As Boolean
        Get
            Return DDStartDate.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = DDStartDate.HasValue
            If Not value Then
                DDStartDate = Nothing
            Else
                ' As with DebtAllowanceDate, ticking the box replaces any existing start date with
                ' today's date, and this goes through the property setter, so its notifications
                ' fire too.
                DDStartDate = DateTime.Now.Date
            End If
            RaisePropertyChanged("DDStartDate_IsChecked")
            RaisePropertyChanged("DDStartDate_Visible")
            Me.PropertyModified(Of Boolean)("DDStartDate_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property DDStartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DDStartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An unset start date is hidden in View mode but stays visible in edit
                        ' modes, so the user can still tick it.
                        If Not DDStartDate.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DDStartDate_ToolTip As String
        Get
            Dim Result As String = Me.UserDefinedToolTip("DDStartDate")
            ' This is the only built-in tooltip in the class that describes what to do. The others
            ' default to "Enter" followed by the field key.
            If Result = "" Then Result = "Tick and enter the date this debtor agreed to pay by Direct Debit"
            Return Result
        End Get
    End Property

#End Region

#Region " DDSortCode "

    <VSEditor("tblDebtor", "DDSortCode", MaxLength:=8)>
    Public Property DDSortCode As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DDSortCode Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.DDSortCode
            ElseIf LKDebtorViewModel IsNot Nothing Then
                Return LKDebtorViewModel.GetValue(Of String)("DDSortCode")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing sort code is ignored in the same way as the other strings. Any length
            ' limit comes from the editor attribute, not from this setter.
            If value IsNot Nothing Then
                Dim OldValue As String = ItemModel.DDSortCode
                If ChangePropertyValue(Of String)(ItemModel.DDSortCode, value, "DDSortCode") Then RaisePropertyChanged("DDSortCode")
                Me.PropertyModified(Of String)("DDSortCode", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DDSortCode_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("DDSortCode", Result) Then Result = EnsembleViewModel.GetTextString("DDSortCode", "DDSort Code")
            Return Result
        End Get
    End Property

    Public ReadOnly Property DDSortCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DDSortCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A sort code that is Nothing or "" hides the field in View mode only.
                        If DDSortCode = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DDSortCode_ToolTip As String
        Get
            Dim Result As String = Me.UserDefinedToolTip("DDSortCode")
            If Result = "" Then Result = "Enter DDSortCode"
            Return Result
        End Get
    End Property

#End Region

#Region " DDAccountNo "

    <VSEditor("tblDebtor", "DDAccountNo", MaxLength:=8)>
    Public Property DDAccountNo As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DDAccountNo Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.DDAccountNo
            ElseIf LKDebtorViewModel IsNot Nothing Then
                Return LKDebtorViewModel.GetValue(Of String)("DDAccountNo")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                Dim OldValue As String = ItemModel.DDAccountNo
                If ChangePropertyValue(Of String)(ItemModel.DDAccountNo, value, "DDAccountNo") Then RaisePropertyChanged("DDAccountNo")
                Me.PropertyModified(Of String)("DDAccountNo", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DDAccountNo_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("DDAccountNo", Result) Then Result = EnsembleViewModel.GetTextString("DDAccountNo", "DDAccount No")
            Return Result
        End Get
    End Property

    Public ReadOnly Property DDAccountNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DDAccountNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An account number that is Nothing or "" hides the field in View mode,
                        ' following the same rule as DDSortCode and AccountNo.
                        If DDAccountNo = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DDAccountNo_ToolTip As String
        Get
            Dim Result As String = Me.UserDefinedToolTip("DDAccountNo")
            If Result = "" Then Result = "Enter DDAccountNo"
            Return Result
        End Get
    End Property

#End Region

End Class
