' Wraps one row of a debtor dashboard payment-schedule result as a bindable list item, exposing
' the amount, the due, process and schedule dates, the identifiers and the status held by the
' typed ItemModel. Each field follows one pattern: the value property reads through ItemModel and
' writes through ChangePropertyValue, and its _Formatted, _Label, _Visible and _ToolTip companions
' first ask the user hooks and then fall back to built-in defaults. LoadListAsync of the owning
' collection creates each item, which adds itself to the collection's VmList in its constructor
' and only afterwards receives its ItemModel. Parent updateable and container view models are
' reached through that collection rather than stored here.
#Region "Imports"

Imports Tortenix.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

#End Region

''' <summary>
''' ViewMode is read from the base class through MyBase, and ItemModelBase, ParentListCollection,
''' ItemTypeDsc and the User* hooks are used here without being declared in this class.
''' </summary>
Public Class DLInvoice_SelectDashboardDisplayByDebtor_PaymentScheduleViewModel
  Inherits ListItemBaseViewModel

#Region "New()"
  ''' <summary>
  ''' When Attach is True the item adds itself to the parent's VmList, so callers must not add it
  ''' again.
  ''' </summary>
  Public Sub New(ParentCollection As DLInvoice_SelectDashboardDisplayByDebtor_PaymentScheduleViewModelCollection, Attach As Boolean)
    ' In design mode the item is neither linked to nor added to a collection, so ParentCollection
    ' and both parent view-model properties return Nothing.
    If Bootstrapper.IsDesignMode Then
    Else
      ' ParentListCollection must be assigned before the Attach branch, because
      ' Me.ParentCollection reads it; with the order reversed VmList.Add would be called on
      ' Nothing.
      ParentListCollection = ParentCollection
      Attached = Attach
      If Attach Then
        Me.ParentCollection.VmList.Add(Me)
      End If
    End If
    ' ItemTypeDsc and InitialiseViewModel run in both modes, and InitialiseViewModel runs before
    ' any ItemModel exists, because callers assign ItemModel only after the constructor returns.
    ItemTypeDsc = "DLInvoice_SelectDashboardDisplayByDebtor_PaymentSchedules"
    '---------------------------------------------------------------------------------------------
    Me.InitialiseViewModel()
  End Sub

#End Region

#Region "ParentCollection"
  Public ReadOnly Property ParentCollection As DLInvoice_SelectDashboardDisplayByDebtor_PaymentScheduleViewModelCollection
    Get
      Return ParentListCollection
    End Get
  End Property

#End Region

#Region "ItemModel"
  ''' <summary>
  ''' Shadows the base property with a typed view over the same ItemModelBase storage, so both names
  ''' always refer to one model object; the getter's conversion requires the stored object to be
  ''' this model type.
  ''' </summary>
  Public Shadows Property ItemModel As DLInvoice_SelectDashboardDisplayByDebtor_PaymentScheduleModel
    Get
      Return Me.ItemModelBase
    End Get
    Set(value As DLInvoice_SelectDashboardDisplayByDebtor_PaymentScheduleModel)
      Me.ItemModelBase = value
    End Set
  End Property

#End Region

#Region "Model Properties"

#Region "Amount   (tblPaymentScheduleLine)"

  ''' <summary>
  ''' A formatted value supplied by UserGetFormattedValue wins; otherwise the amount is shown in
  ''' currency format.
  ''' </summary>
  Public ReadOnly Property Amount_Formatted As String
    Get
      Dim FormattedValue = ""
      If UserGetFormattedValue(NameOf(Amount), FormattedValue) = False Then
        ' Interpolation formats with the current culture, so under en-US an Amount of 1234.5 gives
        ' "$1,234.50", while the date properties below use the UI culture instead.
        FormattedValue = $"{Amount:c}"
      End If
      Return FormattedValue
    End Get
  End Property

  ''' <summary>
  ''' Setting the value does nothing while ItemModel is Nothing, and notifications are raised only
  ''' when ChangePropertyValue reports a change.
  ''' </summary>
  <VSEditor("tblPaymentScheduleLine", "Amount")>
  Public Property Amount As Decimal
    Get
      If Bootstrapper.IsDesignMode Then
        Return 1
      End If
      ' Without an ItemModel the getter yields 0, which the read-only visibility check below
      ' treats as no value.
      Return If(ItemModel Is Nothing, 0, ItemModel.Amount)
    End Get
    Set(value As Decimal)
      If ItemModel IsNot Nothing Then
        If ChangePropertyValue(ItemModel.Amount, value, NameOf(Amount)) Then
          RaisePropertyChanged(NameOf(Amount))
          ' Amount_Formatted is derived from Amount, so it is notified too or bound text would
          ' keep the old figure.
          RaisePropertyChanged(NameOf(Amount_Formatted))
        End If
      End If
    End Set
  End Property

  ''' <summary>
  ''' A user-defined label takes priority; otherwise the language string keyed by the property name
  ''' is used, with the English text as its default.
  ''' </summary>
  Public ReadOnly Property Amount_Label As String
    Get
      Dim LabelValue = ""
      If UserGetLabelDsc(NameOf(Amount), LabelValue) = False Then
        LabelValue = XperiosLanguage.GetLanguageString(NameOf(Amount), "Amount")
      End If
      Return LabelValue
    End Get
  End Property

  ''' <summary>
  ''' In Hidden and Visible modes the answer is fixed; in VisibleWhenReadonlyAndValueIsNotNull mode
  ''' the field is always shown while editing and shown in read-only mode only when it holds a
  ''' value.
  ''' </summary>
  Public ReadOnly Property Amount_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Amount))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenReadonlyAndValueIsNotNull
          If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
            ' Decimal Nothing is 0, so a zero amount in read-only mode is hidden just like a
            ' missing one.
            If (Amount = Nothing) Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      ' Any visibility value not matched above hides the field.
      Return False
    End Get
  End Property

  Public ReadOnly Property Amount_ToolTip As String
    Get
      Dim ToolTipValue = Me.UserDefinedToolTip(NameOf(Amount))
      If ToolTipValue = "" Then ToolTipValue = ""
      Return ToolTipValue
    End Get
  End Property

#End Region

#Region "DueDate   (tblPaymentScheduleLine)"

  Public ReadOnly Property DueDate_Formatted As String
    Get
      Dim FormattedValue = ""
      If UserGetFormattedValue(NameOf(DueDate), FormattedValue) = False Then
        ' Formats as a two-digit day, abbreviated month name and two-digit year, using
        ' CurrentUICulture for the month name.
        FormattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DueDate)
      End If
      Return FormattedValue
    End Get
  End Property

  <VSEditor("tblPaymentScheduleLine", "DueDate")>
  Public Property DueDate As Date
    Get
      If Bootstrapper.IsDesignMode Then
        Return CDate("01-Jan-2000")
      End If
      ' Nothing converts to the default Date here, so an item without a model reports the minimum
      ' date rather than an empty value.
      Return If(ItemModel Is Nothing, Nothing, ItemModel.DueDate)
    End Get
    Set(value As Date)
      If ItemModel IsNot Nothing Then
        If ChangePropertyValue(ItemModel.DueDate, value, NameOf(DueDate)) Then
          RaisePropertyChanged(NameOf(DueDate))
          RaisePropertyChanged(NameOf(DueDate_Formatted))
        End If
      End If
    End Set
  End Property

  Public ReadOnly Property DueDate_Label As String
    Get
      Dim LabelValue = ""
      If UserGetLabelDsc(NameOf(DueDate), LabelValue) = False Then
        LabelValue = XperiosLanguage.GetLanguageString(NameOf(DueDate), "Due Date")
      End If
      Return LabelValue
    End Get
  End Property

  Public ReadOnly Property DueDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(DueDate))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenReadonlyAndValueIsNotNull
          If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
            ' Comparing to Nothing tests for the default Date, so the minimum date counts as no
            ' value and is hidden in read-only mode.
            If (DueDate = Nothing) Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property DueDate_ToolTip As String
    Get
      Dim ToolTipValue = Me.UserDefinedToolTip(NameOf(DueDate))
      If ToolTipValue = "" Then ToolTipValue = ""
      Return ToolTipValue
    End Get
  End Property

#End Region

#Region "PaymentSchedule   (tblPaymentScheduleLine)"

  ''' <summary>
  ''' This field has no _Formatted companion, so the setter notifies only its own name.
  ''' </summary>
  <VSEditor("tblPaymentScheduleLine", "PaymentSchedule")>
  Public Property PaymentSchedule As Guid
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      Return If(ItemModel Is Nothing, Nothing, ItemModel.PaymentSchedule)
    End Get
    Set(value As Guid)
      If ItemModel IsNot Nothing Then
        If ChangePropertyValue(ItemModel.PaymentSchedule, value, NameOf(PaymentSchedule)) Then
          RaisePropertyChanged(NameOf(PaymentSchedule))
        End If
      End If
    End Set
  End Property

  Public ReadOnly Property PaymentSchedule_Label As String
    Get
      Dim LabelValue = ""
      If UserGetLabelDsc(NameOf(PaymentSchedule), LabelValue) = False Then
        LabelValue = XperiosLanguage.GetLanguageString(NameOf(PaymentSchedule), "Payment Schedule")
      End If
      Return LabelValue
    End Get
  End Property

  Public ReadOnly Property PaymentSchedule_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(PaymentSchedule))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenReadonlyAndValueIsNotNull
          If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
            If ((ViewMode = TortenixCoreEnums.ViewModeEnum.Edit)) Or ((ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly)) Then
              Return True
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property PaymentSchedule_ToolTip As String
    Get
      Dim ToolTipValue = Me.UserDefinedToolTip(NameOf(PaymentSchedule))
      If ToolTipValue = "" Then ToolTipValue = ""
      Return ToolTipValue
    End Get
  End Property

#End Region

#Region "PaymentScheduleLine   (tblPaymentScheduleLine)"

  <VSEditor("tblPaymentScheduleLine", "PaymentScheduleLine")>
  Public Property PaymentScheduleLine As Guid
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      Return If(ItemModel Is Nothing, Nothing, ItemModel.PaymentScheduleLine)
    End Get
    Set(value As Guid)
      If ItemModel IsNot Nothing Then
        If ChangePropertyValue(ItemModel.PaymentScheduleLine, value, NameOf(PaymentScheduleLine)) Then
          RaisePropertyChanged(NameOf(PaymentScheduleLine))
        End If
      End If
    End Set
  End Property

  Public ReadOnly Property PaymentScheduleLine_Label As String
    Get
      Dim LabelValue = ""
      If UserGetLabelDsc(NameOf(PaymentScheduleLine), LabelValue) = False Then
        LabelValue = XperiosLanguage.GetLanguageString(NameOf(PaymentScheduleLine), "Payment Schedule Line")
      End If
      Return LabelValue
    End Get
  End Property

  Public ReadOnly Property PaymentScheduleLine_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(PaymentScheduleLine))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenReadonlyAndValueIsNotNull
          If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
            If ((ViewMode = TortenixCoreEnums.ViewModeEnum.Edit)) Or ((ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly)) Then
              Return True
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property PaymentScheduleLine_ToolTip As String
    Get
      Dim ToolTipValue = Me.UserDefinedToolTip(NameOf(PaymentScheduleLine))
      If ToolTipValue = "" Then ToolTipValue = ""
      Return ToolTipValue
    End Get
  End Property

#End Region

#Region "ProcessDate   (tblPaymentScheduleLine)"

  Public ReadOnly Property ProcessDate_Formatted As String
    Get
      Dim FormattedValue = ""
      If UserGetFormattedValue(NameOf(ProcessDate), FormattedValue) = False Then
        ' A ProcessDate without a value yields an empty string instead of a formatted date.
        If ProcessDate.HasValue Then : FormattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ProcessDate) : End If
      End If
      Return FormattedValue
    End Get
  End Property

  <VSEditor("tblPaymentScheduleLine", "ProcessDate")>
  Public Property ProcessDate As Date?
    Get
      If Bootstrapper.IsDesignMode Then
        Return CDate("01-Jan-2000")
      End If
      ' The getter returns Nothing both when there is no ItemModel and when the model's
      ' ProcessDate is Nothing.
      Return If(ItemModel Is Nothing, Nothing, If(ItemModel.ProcessDate Is Nothing, Nothing, ItemModel.ProcessDate))
    End Get
    Set(value As Date?)
      If ItemModel IsNot Nothing Then
        ' Assigning Nothing is passed on to the model, which clears the date; Status, by contrast,
        ' ignores Nothing.
        If ChangePropertyValue(ItemModel.ProcessDate, value, NameOf(ProcessDate)) Then
          RaisePropertyChanged(NameOf(ProcessDate))
          RaisePropertyChanged(NameOf(ProcessDate_Formatted))
        End If
      End If
    End Set
  End Property

  Public ReadOnly Property ProcessDate_Label As String
    Get
      Dim LabelValue = ""
      If UserGetLabelDsc(NameOf(ProcessDate), LabelValue) = False Then
        LabelValue = XperiosLanguage.GetLanguageString(NameOf(ProcessDate), "Process Date")
      End If
      Return LabelValue
    End Get
  End Property

  Public ReadOnly Property ProcessDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(ProcessDate))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenReadonlyAndValueIsNotNull
          If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
            ' Being nullable, this field tests for a missing value with IsNot Nothing rather than
            ' comparing to the default Date.
            If (ProcessDate IsNot Nothing) Then
              Return True
            Else
              Return False
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property ProcessDate_ToolTip As String
    Get
      Dim ToolTipValue = Me.UserDefinedToolTip(NameOf(ProcessDate))
      If ToolTipValue = "" Then ToolTipValue = ""
      Return ToolTipValue
    End Get
  End Property

#End Region

#Region "ScheduleDate   (tblPaymentScheduleLine)"

  Public ReadOnly Property ScheduleDate_Formatted As String
    Get
      Dim FormattedValue = ""
      If UserGetFormattedValue(NameOf(ScheduleDate), FormattedValue) = False Then
        ' Unlike ProcessDate, a missing ScheduleDate is still formatted, giving the default Date's
        ' text rather than an empty string.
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
      End If
      Return If(ItemModel Is Nothing, Nothing, ItemModel.ScheduleDate)
    End Get
    Set(value As Date)
      If ItemModel IsNot Nothing Then
        If ChangePropertyValue(ItemModel.ScheduleDate, value, NameOf(ScheduleDate)) Then
          RaisePropertyChanged(NameOf(ScheduleDate))
          RaisePropertyChanged(NameOf(ScheduleDate_Formatted))
        End If
      End If
    End Set
  End Property

  Public ReadOnly Property ScheduleDate_Label As String
    Get
      Dim LabelValue = ""
      If UserGetLabelDsc(NameOf(ScheduleDate), LabelValue) = False Then
        LabelValue = XperiosLanguage.GetLanguageString(NameOf(ScheduleDate), "Schedule Date")
      End If
      Return LabelValue
    End Get
  End Property

  Public ReadOnly Property ScheduleDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(ScheduleDate))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenReadonlyAndValueIsNotNull
          If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
            ' As with DueDate, the default Date counts as no value in read-only mode.
            If (ScheduleDate = Nothing) Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property ScheduleDate_ToolTip As String
    Get
      Dim ToolTipValue = Me.UserDefinedToolTip(NameOf(ScheduleDate))
      If ToolTipValue = "" Then ToolTipValue = ""
      Return ToolTipValue
    End Get
  End Property

#End Region

#Region "Status   (tblPaymentScheduleLine)"

  ''' <summary>
  ''' The editor attribute limits Status to one character.
  ''' </summary>
  <VSEditor("tblPaymentScheduleLine", "Status", MaxLength:=1)>
  Public Property Status As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(Status Value)"
      End If
      Return If(ItemModel Is Nothing, Nothing, ItemModel.Status)
    End Get
    Set(value As String)
      ' Assigning Nothing is ignored outright, so a Status cannot be cleared to Nothing through
      ' this property; an empty string is accepted.
      If value Is Nothing Then Return
      If ItemModel IsNot Nothing Then
        If ChangePropertyValue(ItemModel.Status, value, NameOf(Status)) Then
          RaisePropertyChanged(NameOf(Status))
        End If
      End If
    End Set
  End Property

  Public ReadOnly Property Status_Label As String
    Get
      Dim LabelValue = ""
      If UserGetLabelDsc(NameOf(Status), LabelValue) = False Then
        LabelValue = XperiosLanguage.GetLanguageString(NameOf(Status), "Status")
      End If
      Return LabelValue
    End Get
  End Property

  Public ReadOnly Property Status_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Status))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenReadonlyAndValueIsNotNull
          If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
            ' In Visual Basic a Nothing string equals "", so both a missing and an empty Status
            ' are hidden in read-only mode.
            If (Not Status = "") Then
              Return True
            Else
              Return False
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property Status_ToolTip As String
    Get
      Dim ToolTipValue = Me.UserDefinedToolTip(NameOf(Status))
      ' Unlike the other fields, an empty user tooltip falls back to the language string keyed
      ' "Status_ToolTip", whose default is empty.
      If ToolTipValue = "" Then ToolTipValue = XperiosLanguage.GetLanguageString("Status_ToolTip", "")
      Return ToolTipValue
    End Get
  End Property

#End Region

#Region "TransID   (#tmpExtract)"

  ''' <summary>
  ''' The editor attribute maps TransID to the #tmpExtract source, while every other field maps to
  ''' tblPaymentScheduleLine.
  ''' </summary>
  <VSEditor("#tmpExtract", "TransID")>
  Public Property TransID As Guid
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      Return If(ItemModel Is Nothing, Nothing, ItemModel.TransID)
    End Get
    Set(value As Guid)
      If ItemModel IsNot Nothing Then
        If ChangePropertyValue(ItemModel.TransID, value, NameOf(TransID)) Then
          RaisePropertyChanged(NameOf(TransID))
        End If
      End If
    End Set
  End Property

  Public ReadOnly Property TransID_Label As String
    Get
      Dim LabelValue = ""
      If UserGetLabelDsc(NameOf(TransID), LabelValue) = False Then
        LabelValue = XperiosLanguage.GetLanguageString(NameOf(TransID), "Trans ID")
      End If
      Return LabelValue
    End Get
  End Property

  Public ReadOnly Property TransID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(TransID))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenReadonlyAndValueIsNotNull
          If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
            If ((ViewMode = TortenixCoreEnums.ViewModeEnum.Edit)) Or ((ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly)) Then
              Return True
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property TransID_ToolTip As String
    Get
      Dim ToolTipValue = Me.UserDefinedToolTip(NameOf(TransID))
      If ToolTipValue = "" Then ToolTipValue = ""
      Return ToolTipValue
    End Get
  End Property

#End Region

#End Region

#Region "ParentUpdateableViewModel"
  ''' <summary>
  ''' Forwarded from the owning collection, so it is Nothing for items built in design mode or
  ''' without a collection.
  ''' </summary>
  Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
    Get
      If ParentCollection Is Nothing Then
        Return Nothing
      Else
        Return ParentCollection.ParentUpdateableViewModel
      End If
    End Get
  End Property

#End Region

#Region "ParentContainerViewModel"
  ''' <summary>
  ''' Resolved through the collection as well, giving Nothing under the same conditions as
  ''' ParentUpdateableViewModel.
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

End Class
