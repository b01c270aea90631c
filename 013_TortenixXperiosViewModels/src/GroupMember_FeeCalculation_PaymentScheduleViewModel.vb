' Presents one payment-schedule line to the UI as bindable properties, each backed by the
' same-named field of the model held in ItemModel. Every field has a value property plus Label,
' ToolTip and Visible companions, and Amount and ScheduleDate also have a Formatted one. Each
' companion first asks a user-override hook (UserGetLabelDsc, UserDefinedToolTip,
' UserCodeCheckVisibility, UserGetFormattedValue) and uses built-in text or rules only when the
' hook supplies nothing. Setters write through ChangePropertyValue and raise notifications only
' when it returns True, and every getter returns a fixed sample value in design mode.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models


Public Class GroupMember_FeeCalculation_PaymentScheduleViewModel
    Inherits ListItemBaseViewModel

    ''' <summary>
    ''' Typed access to the base class's ItemModelBase. Every value property reads and writes
    ''' through it, returns a default while it is Nothing, and ignores writes in that state.
    ''' </summary>
    Public Overloads Property ItemModel As GroupMember_FeeCalculation_PaymentScheduleModel
        Get
            Return MyBase.ItemModelBase
        End Get
        Set
            MyBase.ItemModelBase = Value
        End Set
    End Property

    ''' <summary>
    ''' With Attach True the new item adds itself to the parent's VmList. With False it only records
    ''' the parent and the Attached flag, and the caller decides whether to insert it.
    ''' </summary>
    Public Sub New(ParentCollection As GroupMember_FeeCalculation_PaymentScheduleViewModelCollection, Attach As Boolean)

        'When in design mode the parent list and attach code is not run
        If Not Bootstrapper.IsDesignMode Then
            ' ParentListCollection has to be assigned before the Add below, because
            ' ParentCollection reads it back through DirectCast. In the opposite order the Add
            ' would be called on Nothing.
            Me.ParentListCollection = ParentCollection
            Me.Attached = Attach
            If Attach Then
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If

        ' Assigned before InitialiseViewModel, so the type description is already set when
        ' initialisation runs.
        Me.ItemTypeDsc = "GroupMember_FeeCalculation_PaymentSchedules"

        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' DirectCast throws InvalidCastException if the base list holds another collection type. It
    ''' returns Nothing in design mode, because the constructor then skips assigning the parent.
    ''' </summary>
    Public ReadOnly Overloads Property ParentCollection As GroupMember_FeeCalculation_PaymentScheduleViewModelCollection
        Get
            Return DirectCast(MyBase.ParentListCollection, GroupMember_FeeCalculation_PaymentScheduleViewModelCollection)
        End Get
    End Property

#Region "Amount"

    Public ReadOnly Property Amount_Formatted As String
        Get
            Dim FormattedValue As String = ""
            ' A user override from UserGetFormattedValue takes precedence. Only when the hook
            ' returns False is the amount formatted with {0:c}, the current culture's currency
            ' format; for example, 1234.5 under an en-US culture gives $1,234.50.
            If Not UserGetFormattedValue("Amount", FormattedValue) Then
                FormattedValue = String.Format("{0:c}", Amount)
            End If
            Return FormattedValue
        End Get
    End Property

    <VSEditor("tblPaymentScheduleLine", "Amount")>
    Public Property Amount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                ' A non-zero sample amount, so Amount_Visible still shows the field in the
                ' designer.
                Return 1D
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Amount
            Else
                Return 0D
            End If
        End Get
        Set(value As Decimal)
            ' With no model the assignment is dropped silently and no notification is raised.
            If ItemModel IsNot Nothing Then
                ' Amount_Formatted is raised as well because its text is computed from Amount, and
                ' bound formatted text would otherwise stay stale.
                If ChangePropertyValue(Of Decimal)(ItemModel.Amount, value, "Amount") Then
                    RaisePropertyChanged("Amount")
                    RaisePropertyChanged("Amount_Formatted")
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Amount_Label As String
        Get
            Dim LabelDsc As String = ""
            ' UserGetLabelDsc wins when it returns True. Otherwise the language lookup is keyed by
            ' the property name and receives the English text as its second argument.
            If Not UserGetLabelDsc("Amount", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("Amount", "Amount")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Amount_Visible As Boolean
        Get
            ' An explicit Hide or Show from user code decides outright. With Notspecified, View
            ' mode hides a zero amount and any other mode shows the field so it can be entered.
            ' Any unrecognised enum value hides it. For example, Amount 0 in View mode gives
            ' False, while the same row in an editable mode gives True.
            Select Case UserCodeCheckVisibility("Amount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Amount = 0D Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Amount_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("Amount")
            ' In VB a Nothing string compares equal to "", so both a missing and an empty user
            ' tooltip fall back to the language lookup.
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("Amount_ToolTip", "Enter Amount")
            End If
            Return ToolTip
        End Get
    End Property

#End Region

#Region "Debtor"

    <VSEditor("", "Debtor")>
    Public Property Debtor As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' Both branches pass the nullable through unchanged. A model with no debtor yields
                ' Nothing, which Debtor_Visible treats as empty.
                If ItemModel.Debtor.HasValue Then
                    Return ItemModel.Debtor
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                If ChangePropertyValue(Of Guid?)(ItemModel.Debtor, value, "Debtor") Then
                    RaisePropertyChanged("Debtor")
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Debtor_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Debtor", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return LabelDsc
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
                    ' Same rule as Amount_Visible, except that "empty" here means Debtor has no
                    ' value.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not Debtor.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Debtor_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("Debtor")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("Debtor_ToolTip", "Enter Debtor")
            End If
            Return ToolTip
        End Get
    End Property

#End Region

#Region "InstallmentOption"

    ''' <summary>
    ''' The attribute records a maximum length of 1; the setter below does not check the length
    ''' itself.
    ''' </summary>
    <VSEditor("tblPaymentSchedule", "InstallmentOption", MaxLength:=1)>
    Public Property InstallmentOption As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(InstallmentOption Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.InstallmentOption
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing value is skipped rather than written, so this property cannot clear the
            ' option to Nothing. An empty string is still written.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                If ChangePropertyValue(Of String)(ItemModel.InstallmentOption, value, "InstallmentOption") Then
                    RaisePropertyChanged("InstallmentOption")
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property InstallmentOption_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("InstallmentOption", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("InstallmentOption", "Installment Option")
            End If
            Return LabelDsc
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
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB's = treats Nothing as equal to "", so an option that is Nothing (the
                        ' getter's no-model result) also counts as empty and is hidden in View
                        ' mode.
                        If InstallmentOption = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property InstallmentOption_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("InstallmentOption")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("InstallmentOption_ToolTip", "Enter Installment Option")
            End If
            Return ToolTip
        End Get
    End Property

#End Region

#Region "PaymentSchedule"

    <VSEditor("tblPaymentSchedule", "PaymentSchedule")>
    Public Property PaymentSchedule As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.PaymentSchedule
            Else
                Return Guid.Empty
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                If ChangePropertyValue(Of Guid)(ItemModel.PaymentSchedule, value, "PaymentSchedule") Then
                    RaisePropertyChanged("PaymentSchedule")
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property PaymentSchedule_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("PaymentSchedule", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("PaymentSchedule", "Payment Schedule")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property PaymentSchedule_Visible As Boolean
        Get
            ' Unlike the other fields, Notspecified always shows this one, whatever the view mode
            ' or value.
            Select Case UserCodeCheckVisibility("PaymentSchedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PaymentSchedule_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("PaymentSchedule")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("PaymentSchedule_ToolTip", "Enter Payment Schedule")
            End If
            Return ToolTip
        End Get
    End Property

#End Region

#Region "ScheduleDate"

    Public ReadOnly Property ScheduleDate_Formatted As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetFormattedValue("ScheduleDate", FormattedValue) Then
                ' Formats with CurrentUICulture rather than the current culture that String.Format
                ' would use by default, so the month abbreviation follows the UI language. The
                ' pattern dd-MMM-yy gives a two-digit day, an abbreviated month name and a
                ' two-digit year.
                FormattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ScheduleDate)
            End If
            Return FormattedValue
        End Get
    End Property

    <VSEditor("tblPaymentScheduleLine", "ScheduleDate")>
    Public Property ScheduleDate As Date
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ScheduleDate
            Else
                ' Date.MinValue is the no-model result. ScheduleDate_Visible uses the same value
                ' as its empty marker, so a row without a model hides the date in View mode.
                Return Date.MinValue
            End If
        End Get
        Set(value As Date)
            If ItemModel IsNot Nothing Then
                If ChangePropertyValue(Of Date)(ItemModel.ScheduleDate, value, "ScheduleDate") Then
                    RaisePropertyChanged("ScheduleDate")
                    ' Raised together with ScheduleDate because the formatted text is derived from
                    ' it.
                    RaisePropertyChanged("ScheduleDate_Formatted")
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property ScheduleDate_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("ScheduleDate", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("ScheduleDate", "Schedule Date")
            End If
            Return LabelDsc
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
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If ScheduleDate = Date.MinValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ScheduleDate_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("ScheduleDate")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("ScheduleDate_ToolTip", "Enter Schedule Date")
            End If
            Return ToolTip
        End Get
    End Property

#End Region

End Class
