' Exposes the invoice fields of a ledger-entry view model to a binding UI, where each field has a
' value property plus companion _Label, _ToolTip, _Visible and sometimes _Formatted properties.
' Values are read from ItemModel when it is present, otherwise from the LKDLInvoiceViewModel link
' view model by column key, and design mode returns fixed literals without touching either source.
' Setters write only to ItemModel, then raise change notifications, flag the item, this view model
' and an attached parent collection as modified, and pass the old value to PropertyModified.
' Labels, tooltips, formatting and visibility first consult user hooks and fall back to language
' strings or built-in rules. The constructor wires the parent, model, link view model and a child
' invoice-line collection before InitialiseViewModel runs, and the async methods hand loading to
' ViewModelHelper.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports System.Threading.Tasks
Imports Tortenix.Xperios.DataProxy

Partial Public Class DLInvoiceViewModel

    Inherits ContactLedgerViewModel

    ''' <summary>
    ''' Option flag for one invoice type. It is hidden only when the user visibility hook answers
    ''' Hide, and shown for Show or when no rule is specified. The three sibling InvoiceType flags
    ''' below use the same mapping with their own keys.
    ''' </summary>
    Public ReadOnly Property InvoiceType_StudyInvoice_Visible() As Boolean
        Get
            ' The key string is the lookup name for user visibility rules, so renaming it detaches
            ' any rule already defined for this option.
            Select Case UserCodeCheckVisibility("InvoiceType_StudyInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Notspecified is the result when no user rule applies, and for these option flags
                ' it means shown.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '' Default handling:
                    Return True
                ' Case Else treats any enum value beyond the three named ones as hidden, so an
                ' added CheckVisibilityEnum member hides the option unless it is mapped here.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property InvoiceType_ExamSessionInvoice_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceType_ExamSessionInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '' Default handling:
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property InvoiceType_ResourcePurchase_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceType_ResourcePurchase")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '' Default handling:
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property InvoiceType_TermlyInvoice_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceType_TermlyInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '' Default handling:
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property InvoiceType_ToolTip As String
        Get
            Dim ReturnString As String
            ReturnString = UserDefinedToolTip("InvoiceType")
            ' VB's = operator treats Nothing as equal to an empty string, so a Nothing from
            ' UserDefinedToolTip also falls through to the language lookup, which is given the key
            ' and a default English text.
            If ReturnString = "" Then ReturnString = XperiosLanguage.GetLanguageString("InvoiceType_ToolTip", "Enter Invoice Type")
            Return ReturnString
        End Get
    End Property


    ''' <summary>
    ''' The VSEditor attribute ties this property to the OrderNo column of tblDLInvoice with a
    ''' 50-character limit; the setter itself does not check the length.
    ''' </summary>
    <VSEditor("tblDLInvoice", "OrderNo", MaxLength:=50)>
    Public Property OrderNo() As String
        Get
            ' Design mode returns a fixed literal without reading ItemModel or the link view
            ' model.
            If Bootstrapper.IsDesignMode Then
                Return "(OrderNo Value)"
            Else
                ' Read precedence: the loaded ItemModel wins, and only when it is Nothing is the
                ' link view model queried by column name; with neither source the getter yields
                ' Nothing.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.OrderNo
                ElseIf LKDLInvoiceViewModel IsNot Nothing Then
                    Return LKDLInvoiceViewModel.GetValue(Of String)("OrderNo")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(Value As String)
            ' A Nothing assignment is ignored entirely, so this field can be emptied through the
            ' setter only by assigning an empty string.
            If Value IsNot Nothing Then
                ' With no ItemModel the assignment is dropped silently, so instances backed only
                ' by the link view model do not change through this setter.
                If ItemModel IsNot Nothing Then
                    ' The original is captured before ChangePropertyValue touches the model field,
                    ' because PropertyModified needs the value from before the change.
                    Dim OrgValue As String = ItemModel.OrderNo
                    ' The Boolean result of ChangePropertyValue gates only the PropertyChanged
                    ' notification; the modified flags below are set regardless.
                    If ChangePropertyValue(ItemModel.OrderNo, Value, "OrderNo") Then
                        RaisePropertyChanged("OrderNo")
                    End If
                    ' These steps run whether or not the value changed, so assigning the same
                    ' value still marks the model, this view model and, when attached, the parent
                    ' collection as modified.
                    ItemModel.MarkAsModified()
                    ' Attached guards the ParentCollection access, so a detached view model never
                    ' pushes the modified flag upward.
                    If Attached Then Me.ParentCollection.Modified = True
                    Modified = True
                    ' PropertyModified receives the field name and the prior value captured above,
                    ' with the same trailing True used by every setter in this class.
                    PropertyModified("OrderNo", OrgValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property OrderNo_Label As String
        Get
            Dim ReturnString As String = ""
            ' UserGetLabelDsc fills ReturnString through its second argument; when it returns
            ' False, the language string keyed by the bare field name is used instead.
            If UserGetLabelDsc("OrderNo", ReturnString) = False Then ReturnString = XperiosLanguage.GetLanguageString("OrderNo", "Order No")
            Return ReturnString
        End Get
    End Property


    ''' <summary>
    ''' Outside View mode OrderNo is shown by default. In View mode a blank OrderNo hides it, and
    ''' because VB's = treats Nothing as an empty string, a missing value also hides it.
    ''' </summary>
    Public ReadOnly Property OrderNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("OrderNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '' Default handling:
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            '' If field is blank then we don't display it (note this may not necessarily be true at all times)
                            If OrderNo = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property OrderNo_ToolTip As String
        Get
            Dim ReturnString As String
            ReturnString = UserDefinedToolTip("OrderNo")
            If ReturnString = "" Then ReturnString = XperiosLanguage.GetLanguageString("OrderNo_ToolTip", "Enter Order No")
            Return ReturnString
        End Get
    End Property


    ''' <summary>
    ''' Display text for PaidValue; the user hook may supply the whole string through its
    ''' ByRef-style second argument.
    ''' </summary>
    Public ReadOnly Property PaidValue_Formatted As String
        Get
            Dim ReturnValue As String = ""
            ' Falls back to the current culture's currency format. For example, a PaidValue of
            ' 1234.5 under en-US renders as $1,234.50, while other cultures change the symbol and
            ' separators.
            If UserGetFormattedValue("PaidValue", ReturnValue) = False Then ReturnValue = String.Format("{0:c}", Me.PaidValue)
            Return ReturnValue
        End Get
    End Property

    <VSEditor("tblDLInvoice", "PaidValue")>
    Public Property PaidValue() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.PaidValue
                ElseIf LKDLInvoiceViewModel IsNot Nothing Then
                    Return LKDLInvoiceViewModel.GetValue(Of Decimal)("PaidValue")
                Else
                    ' Returning Nothing from a Decimal property yields 0, so a view model with
                    ' neither source reports a zero payment rather than failing.
                    Return Nothing
                End If
            End If
        End Get
        Set(Value As Decimal)
            ' Unlike the string setters, there is no Nothing check, because a Decimal argument can
            ' never be Nothing.
            If ItemModel IsNot Nothing Then
                Dim OrgValue As Decimal = ItemModel.PaidValue
                If ChangePropertyValue(ItemModel.PaidValue, Value, "PaidValue") Then
                    RaisePropertyChanged("PaidValue")
                    ' PaidValue_Formatted is derived from PaidValue, so it is notified alongside
                    ' it; any further derived display property needs its own notification here, or
                    ' bound displays keep the old text.
                    RaisePropertyChanged("PaidValue_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then Me.ParentCollection.Modified = True
                Modified = True
                PropertyModified("PaidValue", OrgValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PaidValue_Label As String
        Get
            Dim ReturnString As String = ""
            If UserGetLabelDsc("PaidValue", ReturnString) = False Then ReturnString = XperiosLanguage.GetLanguageString("PaidValue", "Paid Value")
            Return ReturnString
        End Get
    End Property


    Public ReadOnly Property PaidValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaidValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '' Default handling:
                    Select Case Me.ViewMode
                        ' A zero PaidValue counts as blank in View mode. An invoice with 0 paid
                        ' therefore hides the field there, while every other mode still shows it.
                        Case ViewModeEnum.View
                            '' If field is blank then we don't display it (note this may not necessarily be true at all times)
                            If PaidValue = 0 Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PaidValue_ToolTip As String
        Get
            Dim ReturnString As String
            ReturnString = UserDefinedToolTip("PaidValue")
            If ReturnString = "" Then ReturnString = XperiosLanguage.GetLanguageString("PaidValue_ToolTip", "Enter Paid Value")
            Return ReturnString
        End Get
    End Property


    <VSEditor("tblDLInvoice", "PaymentSchedule")>
    Public Property PaymentSchedule() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    ' An unset model schedule is returned as Nothing, which
                    ' PaymentSchedule_IsChecked and PaymentSchedule_Visible read as having no
                    ' schedule.
                    If ItemModel.PaymentSchedule Is Nothing Then Return Nothing Else Return ItemModel.PaymentSchedule
                ElseIf LKDLInvoiceViewModel IsNot Nothing Then
                    ' The link view model is asked for a Guid?, so an absent schedule there also
                    ' comes back as no value.
                    Return LKDLInvoiceViewModel.GetValue(Of Guid?)("PaymentSchedule")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(Value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim OrgValue As Guid? = ItemModel.PaymentSchedule
                ' PaymentSchedule_Visible is re-notified because in View mode it depends on
                ' whether a schedule is set; PaymentSchedule_PaymentScheduleLK is notified as well
                ' so its bindings refresh with the value.
                If ChangePropertyValue(ItemModel.PaymentSchedule, Value, "PaymentSchedule") Then
                    RaisePropertyChanged("PaymentSchedule")
                    RaisePropertyChanged("PaymentSchedule_Visible")
                    RaisePropertyChanged("PaymentSchedule_PaymentScheduleLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then Me.ParentCollection.Modified = True
                Modified = True
                PropertyModified("PaymentSchedule", OrgValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PaymentSchedule_Label As String
        Get
            Dim ReturnString As String = ""
            If UserGetLabelDsc("PaymentSchedule", ReturnString) = False Then ReturnString = XperiosLanguage.GetLanguageString("PaymentSchedule", "Payment Schedule")
            Return ReturnString
        End Get
    End Property


    ''' <summary>
    ''' Checkbox view of the nullable schedule, checked exactly when PaymentSchedule has a value.
    ''' Unchecking clears the schedule through the PaymentSchedule setter; checking assigns no
    ''' value, so the box reads unchecked again until a schedule is chosen.
    ''' </summary>
    Public Property PaymentSchedule_IsChecked As Boolean
        Get
            Return Me.PaymentSchedule.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean
            Dim TempValue As Guid?
            ' The old state is read before any change so that PropertyModified receives the state
            ' from before the toggle; for example, unchecking a set schedule reports OldValue
            ' True.
            TempValue = Me.PaymentSchedule
            OldValue = TempValue.HasValue
            If value = False Then
                '' Make sure to trigger a change on this field
                TempValue = Nothing
                ' Assigning through the PaymentSchedule property rather than ItemModel directly
                ' reuses its notifications and modified-flag handling, and it does nothing when
                ' ItemModel is Nothing.
                Me.PaymentSchedule = TempValue
            End If
            ' These notifications fire on every assignment, including True, so a bound checkbox
            ' re-reads HasValue and shows the real state.
            RaisePropertyChanged("PaymentSchedule_IsChecked")
            RaisePropertyChanged("PaymentSchedule_Visible")
            ' The toggle is recorded under its own name in addition to any PaymentSchedule change
            ' recorded by the setter above.
            PropertyModified("PaymentSchedule_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property PaymentSchedule_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentSchedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '' Default handling:
                    Select Case Me.ViewMode
                        ' In View mode a missing schedule hides the field;
                        ' PaymentSchedule_IsChecked raises this property's notification so that
                        ' toggling updates visibility.
                        Case ViewModeEnum.View
                            '' If field is blank then we don't display it (note this may not necessarily be true at all times)
                            If Me.PaymentSchedule Is Nothing Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PaymentSchedule_ToolTip As String
        Get
            Dim ReturnString As String
            ReturnString = UserDefinedToolTip("PaymentSchedule")
            If ReturnString = "" Then ReturnString = XperiosLanguage.GetLanguageString("PaymentSchedule_ToolTip", "Enter Payment Schedule")
            Return ReturnString
        End Get
    End Property


    '' Returning actual Status values only here and using Status_Formatted
    '' for any display 'conversions'
    Public Overrides Property Status() As String
        Get
            ' Overrides the base ledger Status with the invoice model's raw code, and design mode
            ' returns a fixed code.
            If Bootstrapper.IsDesignMode Then
                Return "D"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Status
                ElseIf LKDLInvoiceViewModel IsNot Nothing Then
                    Return LKDLInvoiceViewModel.GetValue(Of String)("Status")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(Value As String)
            ' As with the other string setters, Nothing is ignored and instances backed only by
            ' the link view model drop the assignment.
            If Value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim OrgValue As String = ItemModel.Status
                    If ChangePropertyValue(ItemModel.Status, Value, "Status") Then
                        RaisePropertyChanged("Status")
                        ' Status_Formatted must be refreshed here because it is derived from the
                        ' raw code that Status returns.
                        RaisePropertyChanged("Status_Formatted")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then Me.ParentCollection.Modified = True
                    Modified = True
                    PropertyModified("Status", OrgValue, True)
                End If
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property Status_Label As String
        Get
            Dim ReturnString As String = ""
            If UserGetLabelDsc("Status", ReturnString) = False Then ReturnString = XperiosLanguage.GetLanguageString("Status", "Status")
            Return ReturnString
        End Get
    End Property

    ''' <summary>
    ''' Visibility of one status choice, using the same Hide, Show and default-shown mapping as the
    ''' invoice-type options. Each status option has its own user rule key, so hiding one leaves the
    ''' others visible.
    ''' </summary>
    Public ReadOnly Property Status_Disputed_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_Disputed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '' Default handling:
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Status_Normal_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_Normal")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '' Default handling:
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Status_Pending_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_Pending")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '' Default handling:
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Status_Review_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_Review")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '' Default handling:
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property Status_ToolTip As String
        Get
            Dim ReturnString As String
            ReturnString = UserDefinedToolTip("Status")
            If ReturnString = "" Then ReturnString = XperiosLanguage.GetLanguageString("Status_ToolTip", "Enter Status")
            Return ReturnString
        End Get
    End Property


    ''' <summary>
    ''' VSEditor allows up to 4000 characters for Tags; the read, write and blank-hiding rules match
    ''' OrderNo.
    ''' </summary>
    <VSEditor("tblDLInvoice", "Tags", MaxLength:=4000)>
    Public Property Tags() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Tags Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Tags
                ElseIf LKDLInvoiceViewModel IsNot Nothing Then
                    Return LKDLInvoiceViewModel.GetValue(Of String)("Tags")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(Value As String)
            If Value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim OrgValue As String = ItemModel.Tags
                    If ChangePropertyValue(ItemModel.Tags, Value, "Tags") Then
                        RaisePropertyChanged("Tags")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then Me.ParentCollection.Modified = True
                    Modified = True
                    PropertyModified("Tags", OrgValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Tags_Label As String
        Get
            Dim ReturnString As String = ""
            If UserGetLabelDsc("Tags", ReturnString) = False Then ReturnString = XperiosLanguage.GetLanguageString("Tags", "Tags")
            Return ReturnString
        End Get
    End Property


    Public ReadOnly Property Tags_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '' Default handling:
                    Select Case Me.ViewMode
                        ' A blank or Nothing Tags value hides the field only in View mode.
                        Case ViewModeEnum.View
                            '' If field is blank then we don't display it (note this may not necessarily be true at all times)
                            If Tags = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Tags_ToolTip As String
        Get
            Dim ReturnString As String
            ReturnString = UserDefinedToolTip("Tags")
            If ReturnString = "" Then ReturnString = XperiosLanguage.GetLanguageString("Tags_ToolTip", "Enter Tags")
            Return ReturnString
        End Get
    End Property


    '' Returning actual TransDate values only here and using TransDate_Formatted
    '' for any display 'conversions'
    Public Overrides Property TransDate() As Date
        Get
            ' The design-mode literal is a String that VB converts implicitly to Date, and that
            ' parse follows the current culture's date rules.
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.TransDate
                ElseIf LKDLInvoiceViewModel IsNot Nothing Then
                    Return LKDLInvoiceViewModel.GetValue(Of Date)("TransDate")
                Else
                    ' Nothing for a Date gives Date.MinValue, so callers see that date when
                    ' neither source exists.
                    Return Nothing
                End If
            End If
        End Get
        Set(Value As Date)
            If ItemModel IsNot Nothing Then
                Dim OrgValue As Date = ItemModel.TransDate
                ' TransDate_Formatted is derived from TransDate and is notified with it, in the
                ' same way as PaidValue_Formatted.
                If ChangePropertyValue(ItemModel.TransDate, Value, "TransDate") Then
                    RaisePropertyChanged("TransDate")
                    RaisePropertyChanged("TransDate_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then Me.ParentCollection.Modified = True
                Modified = True
                PropertyModified("TransDate", OrgValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property TransDate_Label As String
        Get
            Dim ReturnString As String = ""
            If UserGetLabelDsc("TransDate", ReturnString) = False Then ReturnString = XperiosLanguage.GetLanguageString("TransDate", "Trans Date")
            Return ReturnString
        End Get
    End Property

    Public Overrides ReadOnly Property TransDate_ToolTip As String
        Get
            Dim ReturnString As String
            ReturnString = UserDefinedToolTip("TransDate")
            If ReturnString = "" Then ReturnString = XperiosLanguage.GetLanguageString("TransDate_ToolTip", "Enter Trans Date")
            Return ReturnString
        End Get
    End Property

    ''' <summary>
    ''' Identity of the ledger entry. The link view model is read with the key ID rather than
    ''' TransID, so the two sources use different column names for the same value.
    ''' </summary>
    Public Overrides Property TransID() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.TransID
                ElseIf LKDLInvoiceViewModel IsNot Nothing Then
                    Return LKDLInvoiceViewModel.GetValue(Of Guid)("ID")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(Value As Guid)
            ' Assigning TransID changes the identity that the parameterless GetItemAsync later
            ' sends to the helper.
            If ItemModel IsNot Nothing Then
                Dim OrgValue As Guid = ItemModel.TransID
                If ChangePropertyValue(ItemModel.TransID, Value, "TransID") Then
                    RaisePropertyChanged("TransID")
                End If
                ItemModel.MarkAsModified()
                If Attached Then Me.ParentCollection.Modified = True
                Modified = True
                PropertyModified("TransID", OrgValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property TransID_Label As String
        Get
            Dim ReturnString As String = ""
            If UserGetLabelDsc("TransID", ReturnString) = False Then ReturnString = XperiosLanguage.GetLanguageString("TransID", "Trans ID")
            Return ReturnString
        End Get
    End Property

    Public Overrides ReadOnly Property TransID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '' Default handling:
                    Select Case Me.ViewMode
                        ' Both ViewMode branches return True, so TransID is shown by default in
                        ' every mode, unlike the fields that hide when blank.
                        Case ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property TransID_ToolTip As String
        Get
            Dim ReturnString As String
            ReturnString = UserDefinedToolTip("TransID")
            If ReturnString = "" Then ReturnString = XperiosLanguage.GetLanguageString("TransID_ToolTip", "Enter Trans ID")
            Return ReturnString
        End Get
    End Property


    '' Returning actual TransNo values only here and using TransNo_Formatted
    '' for any display 'conversions'
    Public Overrides Property TransNo() As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.TransNo
                ElseIf LKDLInvoiceViewModel IsNot Nothing Then
                    Return LKDLInvoiceViewModel.GetValue(Of Integer)("TransNo")
                Else
                    ' Nothing for an Integer yields 0, so a view model with no source reports
                    ' TransNo 0.
                    Return Nothing
                End If
            End If
        End Get
        Set(Value As Integer)
            If ItemModel IsNot Nothing Then
                Dim OrgValue As Integer = ItemModel.TransNo
                If ChangePropertyValue(ItemModel.TransNo, Value, "TransNo") Then
                    RaisePropertyChanged("TransNo")
                End If
                ItemModel.MarkAsModified()
                If Attached Then Me.ParentCollection.Modified = True
                Modified = True
                PropertyModified("TransNo", OrgValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property TransNo_Label As String
        Get
            Dim ReturnString As String = ""
            If UserGetLabelDsc("TransNo", ReturnString) = False Then ReturnString = XperiosLanguage.GetLanguageString("TransNo", "Trans No")
            Return ReturnString
        End Get
    End Property

    Public Overrides ReadOnly Property TransNo_ToolTip As String
        Get
            Dim ReturnString As String
            ReturnString = UserDefinedToolTip("TransNo")
            If ReturnString = "" Then ReturnString = XperiosLanguage.GetLanguageString("TransNo_ToolTip", "Enter Trans No")
            Return ReturnString
        End Get
    End Property

    '' Returning actual TransValue values only here and using TransValue_Formatted
    '' for any display 'conversions'
    Public Overrides Property TransValue() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.TransValue
                ElseIf LKDLInvoiceViewModel IsNot Nothing Then
                    Return LKDLInvoiceViewModel.GetValue(Of Decimal)("TransValue")
                Else
                    ' Nothing for a Decimal yields 0 here as well.
                    Return Nothing
                End If
            End If
        End Get
        Set(Value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim OrgValue As Decimal = ItemModel.TransValue
                ' TransValue_Formatted is derived from TransValue and must be notified with it.
                If ChangePropertyValue(ItemModel.TransValue, Value, "TransValue") Then
                    RaisePropertyChanged("TransValue")
                    RaisePropertyChanged("TransValue_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then Me.ParentCollection.Modified = True
                Modified = True
                PropertyModified("TransValue", OrgValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property TransValue_Label As String
        Get
            Dim ReturnString As String = ""
            If UserGetLabelDsc("TransValue", ReturnString) = False Then ReturnString = XperiosLanguage.GetLanguageString("TransValue", "Trans Value")
            Return ReturnString
        End Get
    End Property


    '' Added 07-Mar-2021 - to support use of VM as a Form
    Public Overrides ReadOnly Property TransValue_ToolTip As String
        Get
            Dim ReturnString As String
            ReturnString = UserDefinedToolTip("TransValue")
            If ReturnString = "" Then ReturnString = XperiosLanguage.GetLanguageString("TransValue_ToolTip", "Enter Trans Value")
            Return ReturnString
        End Get
    End Property


    '' Added 27-Mar-2021 - To support the new re-implementation of the ViewModels as form based models
    ''
    Public Property DLInvoiceLineViewModelCollection As DLInvoiceLineViewModelCollection
    ''' <summary>
    ''' Proxies the line collection's current item so bindings can select an invoice line through
    ''' this view model. Both accessors dereference DLInvoiceLineViewModelCollection, which the
    ''' constructor always assigns.
    ''' </summary>
    Public Property CurrentDLInvoiceLineViewModel() As DLInvoiceLineViewModel
        Get
            Return DLInvoiceLineViewModelCollection.CurrentListViewModel
        End Get
        Set(value As DLInvoiceLineViewModel)
            ' ChangePropertyValue is given an empty property name, and the notification for this
            ' property is raised here only when it reports a change.
            If ChangePropertyValue(Me.DLInvoiceLineViewModelCollection.CurrentListViewModel, value, "") Then
                RaisePropertyChanged("CurrentDLInvoiceLineViewModel")
            End If
        End Set
    End Property

    '' Code to accomodate LINK referencing of model and also to ensure backward compatibility
    Public ReadOnly Property LKDLInvoiceViewModel() As LKDLInvoiceViewModel
        Get
            ' Every value getter above falls back to this link view model when ItemModel is
            ' Nothing.
            Return LKViewModel
        End Get
    End Property

    '' WEB-CODE @STARTMODULE("WebSettings")
    Public Sub New(ByVal ParentCollection As ContactLedgerViewModelCollection,
               Attach As Boolean,
               ItemModel As IBaseModel,
                   Optional LKViewModel As ILKBaseViewModel = Nothing,
                   Optional ComplexViewModel As Boolean = False)

        ' Order matters: the parent, model and link view model are stored before anything reads
        ' them, and InitialiseViewModel runs last.
        Me.ParentListCollection = ParentCollection
        ' The null-conditional operator lets a Nothing ParentCollection leave ParentViewModel as
        ' Nothing instead of throwing.
        Me.ParentViewModel = ParentCollection?.ParentViewModel
        ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        ' Attaching registers this instance in the parent collection's VmList. With Attach set to
        ' True, a parent collection must be available at this point, or the member access throws.
        If Attach Then Me.ParentCollection.VmList.Add(Me)
        ' ItemTypeDsc is a fixed descriptor for this item type, set before initialisation reads
        ' any state.
        ItemTypeDsc = "DLInvoices"

        '' Added in support of the re-design of the ViewModels to support list items as form based objects
        ''
        DLInvoiceLineViewModelCollection = New DLInvoiceLineViewModelCollection(Me.RootViewModel, Me, True)

        ' InitialiseViewModel is called only after DLInvoiceLineViewModelCollection has been
        ' created with RootViewModel and this instance as its owner, so the line collection
        ' already exists during initialisation.
        Call Me.InitialiseViewModel()

    End Sub

    '' Special overload for paged VMs
    Public Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)

        ' Delegates to ViewModelHelper with the current ItemModel and an empty second argument,
        ' and returns the helper's task with its ServerReplyContext unchanged.
        EnsureItemLoadedAsync = ViewModelHelper.EnsureItemLoadedAsync(Me.ItemModel, "")

    End Function

    ''' <summary>
    ''' Loads using the model's own TransID, so ItemModel must not be Nothing when this is called.
    ''' </summary>
    Public Overrides Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        ' IncludeDependantsMask is passed through unchanged and is 0 unless the caller sets it;
        ' Me.Label also goes to the helper.
        GetItemAsync = ViewModelHelper.GetItemAsync_Main(Me.ItemModel, IncludeDependantsMask, Me.Label, Me.ItemModel.TransID)

    End Function

    Public Overrides Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        ' Same load path as the parameterless overload, but with a caller-supplied ID and the
        ' current ItemModel.
        GetItemAsync = ViewModelHelper.GetItemAsync_Main(Me.ItemModel, IncludeDependantsMask, Me.Label, ID)

    End Function

    Protected Friend Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)

        ' Protected Friend limits linked-table loading to this assembly and derived types; only
        ' the ItemModel is passed to the helper.
        GetLinkedTablesAsync = ViewModelHelper.GetLinkedTablesAsync(Me.ItemModel)

    End Function

End Class
'' WEB-CODE @ENDMODULE
