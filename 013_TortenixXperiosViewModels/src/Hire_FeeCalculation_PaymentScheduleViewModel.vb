' Wraps a single payment schedule line model for binding in a list, exposing Amount, Debtor,
' InstallmentOption, PaymentSchedule and ScheduleDate. Each data property reads from and writes to
' ItemModel, which is the base class's ItemModelBase cast to the line model type. Setters hand the
' new value to ChangePropertyValue and raise change notifications only when it returns True. Each
' field also has Label, ToolTip and Visible companions, and some have a Formatted one; each
' companion asks a user-extension hook first and falls back to a language string or a default
' format. Outside design mode the constructor links the item to its owning collection, and in
' design mode the getters return fixed values without reading any model.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels.UserExtensionCode.HireManagement

''' <summary>
''' The class holds no field values of its own; they live in the model assigned to ItemModel. Until
''' that assignment the getters return type defaults: Amount 0, Debtor empty, InstallmentOption
''' Nothing, PaymentSchedule the default Guid and ScheduleDate Date.MinValue.
''' </summary>
Public Class Hire_FeeCalculation_PaymentScheduleViewModel
    Inherits ListItemBaseViewModel

#Region " Constructors "

    ''' <summary>
    ''' With Attach True the new item adds itself to the parent's VmList, so callers must not add it
    ''' again. With Attach False it still keeps the parent reference but stays out of the list. In
    ''' design mode neither step runs.
    ''' </summary>
    Public Sub New(ParentCollection As Hire_FeeCalculation_PaymentScheduleViewModelCollection, Attach As Boolean)
        If Not Bootstrapper.IsDesignMode Then
            ParentListCollection = ParentCollection
            Attached = Attach
            If Attach = True Then
                ' ParentCollection reads ParentListCollection, so the assignment above has to come
                ' before this Add.
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If
        ' ItemTypeDsc is set in design mode too, and before InitialiseViewModel runs.
        ItemTypeDsc = "Hire_FeeCalculation_PaymentSchedules"
        Call InitialiseViewModel()
    End Sub

#End Region

    '-------------------------------------------------------------------------------------------
    ' This property Casts the Parent list VM as the appropriate list type
    '
    Public ReadOnly Property ParentCollection As Hire_FeeCalculation_PaymentScheduleViewModelCollection
        Get
            ' CType throws InvalidCastException if the base holds a collection of another type,
            ' and yields Nothing if no collection was stored.
            Return CType(ParentListCollection, Hire_FeeCalculation_PaymentScheduleViewModelCollection)
        End Get
    End Property

    '-------------------------------------------------------------------------------------------
    ' This property Casts the Itemmodel to the appropriate type
    '
    Public Property ItemModel As Hire_FeeCalculation_PaymentScheduleModel
        Get
            ' The same cast rule applies: a base model of another type throws
            ' InvalidCastException, and an unset one gives Nothing, which each data getter below
            ' checks for.
            Return CType(ItemModelBase, Hire_FeeCalculation_PaymentScheduleModel)
        End Get
        Set(value As Hire_FeeCalculation_PaymentScheduleModel)
            ' The setter only replaces the base reference and raises no change notifications
            ' itself, so bound field values are not refreshed by this assignment.
            ItemModelBase = value
        End Set
    End Property


#Region " Property Amount "

    '-------------------------------------------------------------------------------------------
    ' This property returns a formatted string of the data value
    '
    Public ReadOnly Property Amount_Formatted As String
        Get
            Dim Value As String = ""
            ' The user hook gets first say. The default currency format is used only when it
            ' returns False; otherwise Value is returned as it stands after the call.
            If UserGetFormattedValue("Amount", Value) = False Then
                ' Because no provider is given, {0:c} follows CurrentCulture, unlike
                ' ScheduleDate_Formatted, which uses the UI culture. For example, 1234.5 under
                ' en-US gives $1,234.50.
                Value = String.Format("{0:c}", Amount)
            End If
            Return Value
        End Get
    End Property

    '-------------------------------------------------------------------------------------------
    ' This property manages the data value
    '
    <VSEditor("tblPaymentScheduleLine", "Amount")>
    Public Property Amount As Decimal
        Get
            ' Design mode returns 1 without reading any model.
            If Bootstrapper.IsDesignMode Then Return 1
            ' For Decimal, Nothing converts to 0, so an item with no model reads as zero and
            ' Amount_Visible hides it in View mode.
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.Amount
        End Get
        Set(value As Decimal)
            If ItemModel Is Nothing Then Exit Property
            ' Amount_Formatted is derived from Amount, so it is raised as well; otherwise bound
            ' formatted text would keep the old amount.
            If (ChangePropertyValue(ItemModel.Amount, value, "Amount") = True) Then
                RaisePropertyChanged("Amount")
                RaisePropertyChanged("Amount_Formatted")
            End If
        End Set
    End Property

    '-------------------------------------------------------------------------------------------
    ' This property manages the data fields View Editor Label
    '
    Public ReadOnly Property Amount_Label As String
        Get
            Dim Value As String = ""
            ' A label from user code wins. Otherwise the language string keyed Amount is used,
            ' with Amount passed as the fallback text.
            If UserGetLabelDsc("Amount", Value) = False Then
                Value = XperiosLanguage.GetLanguageString("Amount", "Amount")
            End If
            Return Value
        End Get
    End Property

    '-------------------------------------------------------------------------------------------
    ' This property manages the data fields View Editor Visibility
    '
    Public ReadOnly Property Amount_Visible As Boolean
        Get
            ' A Hide or Show returned by user code wins. Notspecified falls through to the
            ' ViewMode check, and any other enum value hides the field.
            Select Case UserCodeCheckVisibility("Amount")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Core.TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode a zero amount hides the field, including the 0 returned
                            ' when there is no model. For example, 0 gives False and 0.01 gives
                            ' True. Edit and other modes show it regardless of value.
                            If Amount = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '-------------------------------------------------------------------------------------------
    ' This property manages the data fields View Editor Tooltip
    '
    Public ReadOnly Property Amount_ToolTip As String
        Get
            Dim ttt As String = UserDefinedToolTip("Amount")
            ' The VB string = treats Nothing as equal to "", so a hook that returns Nothing also
            ' falls back to the language string keyed Amount_ToolTip.
            If ttt = "" Then
                ttt = XperiosLanguage.GetLanguageString("Amount_ToolTip", "Enter Amount")
            End If
            Return ttt
        End Get
    End Property


#End Region

#Region " Property Debtor "

    '-------------------------------------------------------------------------------------------
    ' This property manages the data value
    '
    <VSEditor("", "Debtor")>
    Public Property Debtor As System.Nullable(Of System.Guid)
        Get
            ' Design mode returns a fixed Guid without reading any model.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing Then Return Nothing
            ' A model Debtor with no value comes back as an empty Nullable, which is the same
            ' result as a missing model.
            Return If(ItemModel.Debtor.HasValue, ItemModel.Debtor, Nothing)
        End Get
        Set(value As System.Nullable(Of System.Guid))
            If ItemModel Is Nothing Then Exit Property
            If (ChangePropertyValue(ItemModel.Debtor, value, "Debtor") = True) Then
                RaisePropertyChanged("Debtor")
            End If
        End Set
    End Property

    '-------------------------------------------------------------------------------------------
    ' This property manages the data fields View Editor Label
    '
    Public ReadOnly Property Debtor_Label As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("Debtor", Value) = False Then
                Value = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return Value
        End Get
    End Property

    '-------------------------------------------------------------------------------------------
    ' This property manages the data fields View Editor Visibility
    '
    Public ReadOnly Property Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Core.TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode a Debtor without a value hides the field, and that
                            ' includes the missing-model case.
                            If Not Debtor.HasValue Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '-------------------------------------------------------------------------------------------
    ' This property manages the data fields View Editor Tooltip
    '
    Public ReadOnly Property Debtor_ToolTip As String
        Get
            Dim ttt As String = UserDefinedToolTip("Debtor")
            If ttt = "" Then
                ttt = XperiosLanguage.GetLanguageString("Debtor_ToolTip", "Enter Debtor")
            End If
            Return ttt
        End Get
    End Property


#End Region

#Region " Property InstallmentOption "

    '-------------------------------------------------------------------------------------------
    ' This property manages the data value
    '
    <VSEditor("tblPaymentSchedule", "InstallmentOption", MaxLength:=1)>
    Public Property InstallmentOption As String
        Get
            ' Design mode returns fixed text, which is longer than the MaxLength given on the
            ' attribute.
            If Bootstrapper.IsDesignMode Then Return "(InstallmentOption Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.InstallmentOption
        End Get
        Set(value As String)
            ' A Nothing value is dropped before the model is touched, so this setter cannot clear
            ' the option to Nothing. An empty string still reaches ChangePropertyValue.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            If (ChangePropertyValue(ItemModel.InstallmentOption, value, "InstallmentOption") = True) Then
                RaisePropertyChanged("InstallmentOption")
            End If
        End Set
    End Property

    '-------------------------------------------------------------------------------------------
    ' This property manages the data fields View Editor Label
    '
    Public ReadOnly Property InstallmentOption_Label As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("InstallmentOption", Value) = False Then
                Value = XperiosLanguage.GetLanguageString("InstallmentOption", "Installment Option")
            End If
            Return Value
        End Get
    End Property

    '-------------------------------------------------------------------------------------------
    ' This property manages the data fields View Editor Visibility
    '
    Public ReadOnly Property InstallmentOption_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InstallmentOption")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Core.TortenixCoreEnums.ViewModeEnum.View
                            ' The VB string = counts Nothing as "", so an empty option, a Nothing
                            ' option and a missing model all hide the field in View mode.
                            If InstallmentOption = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '-------------------------------------------------------------------------------------------
    ' This property manages the data fields View Editor Tooltip
    '
    Public ReadOnly Property InstallmentOption_ToolTip As String
        Get
            Dim ttt As String = UserDefinedToolTip("InstallmentOption")
            If ttt = "" Then
                ttt = XperiosLanguage.GetLanguageString("InstallmentOption_ToolTip", "Enter Installment Option")
            End If
            Return ttt
        End Get
    End Property


#End Region

#Region " Property PaymentSchedule "

    '-------------------------------------------------------------------------------------------
    ' This property manages the data value
    '
    <VSEditor("tblPaymentSchedule", "PaymentSchedule")>
    Public Property PaymentSchedule As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Guid is not nullable here, so Nothing becomes the default Guid rather than null. A
            ' missing model and an unset key therefore read the same.
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.PaymentSchedule
        End Get
        Set(value As Guid)
            If ItemModel Is Nothing Then Exit Property
            If (ChangePropertyValue(ItemModel.PaymentSchedule, value, "PaymentSchedule") = True) Then
                RaisePropertyChanged("PaymentSchedule")
            End If
        End Set
    End Property

    '-------------------------------------------------------------------------------------------
    ' This property manages the data fields View Editor Label
    '
    Public ReadOnly Property PaymentSchedule_Label As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("PaymentSchedule", Value) = False Then
                Value = XperiosLanguage.GetLanguageString("PaymentSchedule", "Payment Schedule")
            End If
            Return Value
        End Get
    End Property

    '-------------------------------------------------------------------------------------------
    ' This property manages the data fields View Editor Visibility
    '
    Public ReadOnly Property PaymentSchedule_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentSchedule")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Unlike the other fields there is no value check for View mode, so when user
                    ' code returns Notspecified this field is shown in every mode.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '-------------------------------------------------------------------------------------------
    ' This property manages the data fields View Editor Tooltip
    '
    Public ReadOnly Property PaymentSchedule_ToolTip As String
        Get
            Dim ttt As String = UserDefinedToolTip("PaymentSchedule")
            If ttt = "" Then
                ttt = XperiosLanguage.GetLanguageString("PaymentSchedule_ToolTip", "Enter Payment Schedule")
            End If
            Return ttt
        End Get
    End Property


#End Region

#Region " Property ScheduleDate "

    '-------------------------------------------------------------------------------------------
    ' This property returns a formatted string of the data value
    '
    Public ReadOnly Property ScheduleDate_Formatted As String '[System.DateTime]
        Get
            Dim Value As String = ""
            If UserGetFormattedValue("ScheduleDate", Value) = False Then
                ' The UI culture supplies the month text. The format dd-MMM-yy gives a two-digit
                ' day, the culture's abbreviated month name and a two-digit year.
                Value = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ScheduleDate)
            End If
            Return Value
        End Get
    End Property

    '-------------------------------------------------------------------------------------------
    ' This property manages the data value
    '
    <VSEditor("tblPaymentScheduleLine", "ScheduleDate")>
    Public Property ScheduleDate As Date
        Get
            ' CDate parses this text using the current culture.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' For Date, Date.MinValue and Nothing are the same value, and ScheduleDate_Visible
            ' treats that value as no date.
            If ItemModel Is Nothing Then Return Date.MinValue
            Return ItemModel.ScheduleDate
        End Get
        Set(value As Date)
            If ItemModel Is Nothing Then Exit Property
            ' ScheduleDate_Formatted is derived from this value, so both notifications are raised
            ' together.
            If (ChangePropertyValue(ItemModel.ScheduleDate, value, "ScheduleDate") = True) Then
                RaisePropertyChanged("ScheduleDate")
                RaisePropertyChanged("ScheduleDate_Formatted")
            End If
        End Set
    End Property

    '-------------------------------------------------------------------------------------------
    ' This property manages the data fields View Editor Label
    '
    Public ReadOnly Property ScheduleDate_Label As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("ScheduleDate", Value) = False Then
                Value = XperiosLanguage.GetLanguageString("ScheduleDate", "Schedule Date")
            End If
            Return Value
        End Get
    End Property

    '-------------------------------------------------------------------------------------------
    ' This property manages the data fields View Editor Visibility
    '
    Public ReadOnly Property ScheduleDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ScheduleDate")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Core.TortenixCoreEnums.ViewModeEnum.View
                            ' A VB date literal with only a time has no date part, so it equals
                            ' Date.MinValue. A missing model or an unset date therefore hides the
                            ' field in View mode, while any real date shows it, even one at
                            ' midnight.
                            If ScheduleDate = #12:00:00 AM# Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '-------------------------------------------------------------------------------------------
    ' This property manages the data fields View Editor Tooltip
    '
    Public ReadOnly Property ScheduleDate_ToolTip As String
        Get
            Dim ttt As String = UserDefinedToolTip("ScheduleDate")
            If ttt = "" Then
                ttt = XperiosLanguage.GetLanguageString("ScheduleDate_ToolTip", "Enter Schedule Date")
            End If
            Return ttt
        End Get
    End Property


#End Region

End Class
