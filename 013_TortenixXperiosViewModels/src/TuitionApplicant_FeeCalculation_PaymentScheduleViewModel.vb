' Wraps one payment-schedule model as a bindable list item that exposes amount, debtor,
' installment option, schedule reference and schedule date. Each data property reads from and
' writes to the model stored in the base class's ItemModelBase, and raises change notifications
' only when ChangePropertyValue reports a change. Each field has _Label, _Visible and _ToolTip
' companions, plus _Formatted for amount and date. These ask the base class's user hooks first and
' otherwise use XperiosLanguage text or fixed rules. In design mode the getters return placeholder
' values and the item never joins a parent collection.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
                                           
Public Class TuitionApplicant_FeeCalculation_PaymentScheduleViewModel
    Inherits ListItemBaseViewModel
    'ListItemViewModel[constructor]
    Public Sub New(ParentCollection As TuitionApplicant_FeeCalculation_PaymentScheduleViewModelCollection, Attach As Boolean)
        'Register this Item
        If Not Bootstrapper.IsDesignMode Then
            ' ParentListCollection must be set before the next lines, because the ParentCollection
            ' shortcut used to reach VmList reads it.
            Me.ParentListCollection = ParentCollection
            Me.Attached = Attach
            ' An attached item adds itself to the parent's VmList here, so the caller must not add
            ' it a second time.
            If Attach Then Me.ParentCollection.VmList.Add(Me)
        End If
        'Liste Label/Descriptions
        Me.ItemTypeDsc = "TuitionApplicant_FeeCalculation_PaymentSchedules"
        ' Runs last, after ItemTypeDsc is set, so base initialisation sees the item type text even
        ' in design mode.
        Me.InitialiseViewModel()
    End Sub

    'ListItemViewModel[ParentCollectionShortcut]
    Public ReadOnly Property ParentCollection As TuitionApplicant_FeeCalculation_PaymentScheduleViewModelCollection
        Get
            ' Typed view of the base reference; it is Nothing in design mode because the
            ' constructor skips the assignment there.
            Return CType(Me.ParentListCollection, TuitionApplicant_FeeCalculation_PaymentScheduleViewModelCollection)
        End Get
    End Property


    'ListItemViewModel[ItemModelShortcut]
    Public Shadows Property ItemModel() As TuitionApplicant_FeeCalculation_PaymentScheduleModel
        Get
            ' CType throws InvalidCastException if ItemModelBase holds an object of an unrelated
            ' type, so only this model type should be stored through the base.
            Return CType(Me.ItemModelBase, TuitionApplicant_FeeCalculation_PaymentScheduleModel)
        End Get
        Set(ByVal value As TuitionApplicant_FeeCalculation_PaymentScheduleModel)
            Me.ItemModelBase = value
        End Set
    End Property

    Public ReadOnly Property Amount_Formatted As String
        Get
            Dim Result As String = ""
            ' A user hook that returns True supplies the text in Result; otherwise "c" formats
            ' Amount as currency in the current culture, so 12.5 renders with that culture's
            ' symbol and two decimals.
            If Not UserGetFormattedValue("Amount", Result) Then
                Result = String.Format("{0:c}", Amount)
            End If
            Return Result
        End Get
    End Property

    <VSEditor("tblPaymentScheduleLine", "Amount")>
    Public Property Amount As Decimal
        Get
            ' Design mode returns the placeholder 1 so designers show a value without a model.
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Dim Value = ItemModel.Amount
                Return Value
            Else
                ' Nothing converts to 0 for Decimal, so an item without a model reports an amount
                ' of 0.
                Return Nothing
            End If
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim curvalue = ItemModel.Amount
                ' The model is updated only from curvalue after this call; value itself is never
                ' assigned to the model directly.
                Dim changed = ChangePropertyValue(curvalue, value, "Amount")
                ItemModel.Amount = curvalue
                If changed Then
                    ' Amount_Formatted is derived from Amount, so it is notified too, or bound
                    ' formatted text would go stale.
                    RaisePropertyChanged("Amount")
                    RaisePropertyChanged("Amount_Formatted")
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Amount_Label As String
        Get
            Dim DefaultLabel As String = ""
            ' When UserGetLabelDsc returns False, the label comes from XperiosLanguage under the
            ' key "Amount", with "Amount" as the second argument.
            If Not UserGetLabelDsc("Amount", DefaultLabel) Then
                DefaultLabel = XperiosLanguage.GetLanguageString("Amount", "Amount")
            End If
            Return DefaultLabel
        End Get
    End Property

    Public ReadOnly Property Amount_Visible As Boolean
        Get
            ' Hide and Show from user code win outright. Any result not listed falls out of the
            ' Select, and the getter returns False, the Boolean default.
            Select Case UserCodeCheckVisibility("Amount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only Railview hides empty values. Every other view mode shows the field.
                    If ViewMode = XperiosViewModeEnum.Railview Then
                        ' Amount = Nothing is Amount = 0 for Decimal, so in Railview an amount of
                        ' 0 hides the field and 12.50 shows it.
                        If Amount = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property
    Public ReadOnly Property Amount_ToolTip As String
        Get
            ' A tooltip from user code is used unless it is empty. VB's = also treats a Nothing
            ' result as equal to "".
            Dim DefaultToolTip As String = UserDefinedToolTip("Amount")
            If DefaultToolTip = "" Then
                DefaultToolTip = XperiosLanguage.GetLanguageString("Amount_ToolTip", "Enter Amount")
            End If
            Return DefaultToolTip
        End Get
    End Property

    <VSEditor("", "Debtor")>
    Public Property Debtor As System.Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' A Debtor without a value and a missing model both return Nothing, so callers see
                ' no debtor either way.
                If ItemModel.Debtor.HasValue Then
                    Dim Value = ItemModel.Debtor
                    Return Value
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.Nullable(Of Guid))
            If ItemModel IsNot Nothing Then
                Dim curvalue = ItemModel.Debtor
                Dim changed = ChangePropertyValue(curvalue, value, "Debtor")
                ItemModel.Debtor = curvalue
                If changed Then RaisePropertyChanged("Debtor")
            End If
        End Set
    End Property

    Public ReadOnly Property Debtor_Label As String
        Get
            Dim DefaultLabel As String = ""
            If Not UserGetLabelDsc("Debtor", DefaultLabel) Then
                DefaultLabel = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return DefaultLabel
        End Get
    End Property

    Public ReadOnly Property Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = XperiosViewModeEnum.Railview Then
                        ' Is Nothing tests the Nullable for no value, so in Railview an unset
                        ' debtor hides the field.
                        If Debtor Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property
    Public ReadOnly Property Debtor_ToolTip As String
        Get
            Dim DefaultToolTip As String = UserDefinedToolTip("Debtor")
            If DefaultToolTip = "" Then
                DefaultToolTip = XperiosLanguage.GetLanguageString("Debtor_ToolTip", "Enter Debtor")
            End If
            Return DefaultToolTip
        End Get
    End Property

    <VSEditor("tblPaymentSchedule", "InstallmentOption", MaxLength:=1)>
    Public Property InstallmentOption As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(InstallmentOption Value)"
            ElseIf ItemModel IsNot Nothing Then
                Dim Value = ItemModel.InstallmentOption
                Return Value
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored entirely, so this property cannot clear the option back
            ' to Nothing and raises no notification.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim curvalue = ItemModel.InstallmentOption
                    Dim changed = ChangePropertyValue(curvalue, value, "InstallmentOption")
                    ItemModel.InstallmentOption = curvalue
                    If changed Then RaisePropertyChanged("InstallmentOption")
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property InstallmentOption_Label As String
        Get
            Dim DefaultLabel As String = ""
            If Not UserGetLabelDsc("InstallmentOption", DefaultLabel) Then
                DefaultLabel = XperiosLanguage.GetLanguageString("InstallmentOption", "Installment Option")
            End If
            Return DefaultLabel
        End Get
    End Property

    Public ReadOnly Property InstallmentOption_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InstallmentOption")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = XperiosViewModeEnum.Railview Then
                        ' With VB string comparison, both Nothing and "" equal "", so in Railview
                        ' an unset option hides the field.
                        If InstallmentOption = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property
    Public ReadOnly Property InstallmentOption_ToolTip As String
        Get
            Dim DefaultToolTip As String = UserDefinedToolTip("InstallmentOption")
            If DefaultToolTip = "" Then
                DefaultToolTip = XperiosLanguage.GetLanguageString("InstallmentOption_ToolTip", "Enter Installment Option")
            End If
            Return DefaultToolTip
        End Get
    End Property

    <VSEditor("tblPaymentSchedule", "PaymentSchedule")>
    Public Property PaymentSchedule As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Dim Value = ItemModel.PaymentSchedule
                Return Value
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim curvalue = ItemModel.PaymentSchedule
                Dim changed = ChangePropertyValue(curvalue, value, "PaymentSchedule")
                ItemModel.PaymentSchedule = curvalue
                If changed Then RaisePropertyChanged("PaymentSchedule")
            End If
        End Set
    End Property

    Public ReadOnly Property PaymentSchedule_Label As String
        Get
            Dim DefaultLabel As String = ""
            If Not UserGetLabelDsc("PaymentSchedule", DefaultLabel) Then
                DefaultLabel = XperiosLanguage.GetLanguageString("PaymentSchedule", "Payment Schedule")
            End If
            Return DefaultLabel
        End Get
    End Property

    Public ReadOnly Property PaymentSchedule_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentSchedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so when user code leaves the setting unspecified,
                    ' the schedule reference is visible in every view mode.
                    If ViewMode = XperiosViewModeEnum.Railview Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property
    Public ReadOnly Property PaymentSchedule_ToolTip As String
        Get
            Dim DefaultToolTip As String = UserDefinedToolTip("PaymentSchedule")
            If DefaultToolTip = "" Then
                DefaultToolTip = XperiosLanguage.GetLanguageString("PaymentSchedule_ToolTip", "Enter Payment Schedule")
            End If
            Return DefaultToolTip
        End Get
    End Property

    Public ReadOnly Property ScheduleDate_Formatted As String
        Get
            Dim Result As String = ""
            If Not UserGetFormattedValue("ScheduleDate", Result) Then
                ' Formats with the UI culture rather than the formatting culture, so the month
                ' abbreviation follows the UI language: two-digit day, abbreviated month and
                ' two-digit year joined by hyphens.
                Result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ScheduleDate)
            End If
            Return Result
        End Get
    End Property

    <VSEditor("tblPaymentScheduleLine", "ScheduleDate")>
    Public Property ScheduleDate As Date
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                Dim Value = ItemModel.ScheduleDate
                Return Value
            Else
                ' Nothing converts to Date.MinValue, which the Railview visibility test below
                ' treats as no date.
                Return Nothing
            End If
        End Get
        Set(value As Date)
            If ItemModel IsNot Nothing Then
                Dim curvalue = ItemModel.ScheduleDate
                Dim changed = ChangePropertyValue(curvalue, value, "ScheduleDate")
                ItemModel.ScheduleDate = curvalue
                If changed Then
                    RaisePropertyChanged("ScheduleDate")
                    ' ScheduleDate_Formatted depends on ScheduleDate and is notified with it.
                    RaisePropertyChanged("ScheduleDate_Formatted")
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property ScheduleDate_Label As String
        Get
            Dim DefaultLabel As String = ""
            If Not UserGetLabelDsc("ScheduleDate", DefaultLabel) Then
                DefaultLabel = XperiosLanguage.GetLanguageString("ScheduleDate", "Schedule Date")
            End If
            Return DefaultLabel
        End Get
    End Property

    Public ReadOnly Property ScheduleDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ScheduleDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = XperiosViewModeEnum.Railview Then
                        ' ScheduleDate = Nothing compares against Date.MinValue, so only a date at
                        ' that minimum hides the field in Railview.
                        If ScheduleDate = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property
    Public ReadOnly Property ScheduleDate_ToolTip As String
        Get
            Dim DefaultToolTip As String = UserDefinedToolTip("ScheduleDate")
            If DefaultToolTip = "" Then
                DefaultToolTip = XperiosLanguage.GetLanguageString("ScheduleDate_ToolTip", "Enter Schedule Date")
            End If
            Return DefaultToolTip
        End Get
    End Property

End Class
