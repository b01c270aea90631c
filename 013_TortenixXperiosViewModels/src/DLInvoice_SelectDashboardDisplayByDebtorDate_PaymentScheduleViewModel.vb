' Turns a list of payment schedule line models into bindable item view models held in a
' collection, and exposes each model field with its formatted text, label, visibility and tooltip.
' LoadListAsync is the entry point: it clears the collection, builds one item per model, lets each
' item's constructor attach itself to VmList, awaits each item's dataload in turn, then notifies
' bindings and moves the current record to the first row. Each field property reads and writes
' straight through to ItemModel, so the item keeps no separate copy of the values. Setters raise
' change notices for the field and, where one exists, for its _Formatted companion. Formatted
' text, labels, visibility and tooltips first ask the base class for a user-level override, then
' fall back to language strings, culture formats or view-mode rules.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

''' <summary>
''' Holds the item view models for one load. The constructor used decides which parent view models
''' the items can later reach through their own ParentUpdateableViewModel and
''' ParentContainerViewModel properties.
''' </summary>
Public Class DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleViewModelCollection
    Inherits ListBaseViewModelCollection(Of DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleViewModel)

    ''' <summary>
    ''' Sets no parents and does not call InitialiseViewModel, unlike the other two constructors.
    ''' Use a parented constructor when items need to reach a container or updateable parent.
    ''' </summary>
    Public Sub New()
        MyBase.New()

    End Sub

    ''' <summary>
    ''' Container-only form. Both updateable parents are cleared and the collection is marked as not
    ''' a dependency, all before InitialiseViewModel is called.
    ''' </summary>
    Public Sub New(ParentContainerViewModel As IContainerViewModel)
        MyBase.New()
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        Me.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' When ParentViewModel is omitted it falls back to ParentUpdateableViewModel, so a caller
    ''' passing only the updateable parent gets the same object in both fields.
    ''' IsDependancyViewModel is not assigned here and keeps whatever the base class gives it.
    ''' </summary>
    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing)
        MyBase.New()
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        Me.ParentViewModel = If(ParentViewModel Is Nothing, ParentUpdateableViewModel, ParentViewModel)
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Dataload ModelList into VmList
    ''' </summary>
    Protected Friend Async Function LoadListAsync(ModelList As List(Of DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleModel)) As Task
        ' VmList is emptied first, so a reload replaces the rows rather than appending to them. An
        ' empty ModelList leaves VmList empty but still raises the change notice and the refresh
        ' below.
        VmList.Clear()

        For Each Item In ModelList
            ' Outside design mode the item adds itself to VmList in its constructor because Attach
            ' is True, so no explicit Add is needed here. The object initialiser sets ItemModel
            ' before InitialiseDataloadAsync runs. Items are awaited one at a time, so with three
            ' models the third item is created only after the first two have finished their
            ' dataload.
            Await (New DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleViewModel(Me, True) With {.ItemModel = Item}).InitialiseDataloadAsync()
        Next

        ' Raised once, after every item has been added, rather than once per item.
        RaisePropertyChanged("VmList")
        ' Runs after the notice, so the first record is chosen from the fully loaded list.
        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)
    End Function
End Class

''' <summary>
''' One row of the list. Every field property goes through ItemModel, so the values shown always
''' come from whichever model is currently set.
''' </summary>
Public Class DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleViewModel
    Inherits ListItemBaseViewModel

    ''' <summary>
    ''' In design mode no parent is linked and nothing is attached, which leaves ParentCollection as
    ''' Nothing. Otherwise Attach True makes the item add itself to the parent's VmList, and
    ''' LoadListAsync relies on this.
    ''' </summary>
    Public Sub New(ParentCollection As DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleViewModelCollection, Attach As Boolean)
        If Not Bootstrapper.IsDesignMode Then
            Me.ParentListCollection = ParentCollection
            Me.Attached = Attach
            If Attach Then Me.ParentCollection.VmList.Add(Me)
        End If
        ' Assigned in both design and run mode, before InitialiseViewModel is called.
        ItemTypeDsc = "DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentSchedules"
        InitialiseViewModel()
    End Sub

    Public ReadOnly Property ParentCollection As DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleViewModelCollection
        Get
            ' DirectCast returns Nothing when ParentListCollection is Nothing. It throws
            ' InvalidCastException if ParentListCollection holds a collection of another type.
            Return DirectCast(Me.ParentListCollection, DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleViewModelCollection)
        End Get
    End Property

    Public Property ItemModel As DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleModel
        Get
            ' The model is stored in the base ItemModelBase. The cast throws if a model of another
            ' type was put there.
            Return DirectCast(ItemModelBase, DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleModel)
        End Get
        Set(value As DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleModel)
            Me.ItemModelBase = value
        End Set
    End Property

    Public ReadOnly Property Amount_Formatted As String
        Get
            Dim sFormatValue As String = ""
            ' A user-defined format from UserGetFormattedValue wins. Otherwise the currency format
            ' of the thread's current culture is used; for example, 1234.5 becomes $1,234.50 under
            ' en-US.
            If Not UserGetFormattedValue(NameOf(Amount), sFormatValue) Then
                sFormatValue = String.Format("{0:c}", Amount)
            End If
            Return sFormatValue
        End Get
    End Property

    <VSEditor("tblPaymentScheduleLine", NameOf(DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleModel.Amount))>
    Public Property Amount As System.Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns 1 without touching ItemModel.
                Return 1
            Else
                ' With no model, Nothing converts to the Decimal default 0, so an unloaded row
                ' reads as 0 rather than failing.
                Return If(ItemModel Is Nothing, Nothing, ItemModel.Amount)
            End If
        End Get
        Set(value As System.Decimal)
            ' Writes made while no model is set are dropped silently.
            If ItemModel IsNot Nothing Then
                Dim oldvalue = ItemModel.Amount
                ' Amount and Amount_Formatted are notified only when ChangePropertyValue reports a
                ' change, so setting the same value again raises nothing.
                If ChangePropertyValue(ItemModel.Amount, value, NameOf(DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleViewModel.Amount)) Then
                    RaisePropertyChanged(NameOf(DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleViewModel.Amount))
                    RaisePropertyChanged(NameOf(DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleViewModel.Amount_Formatted))
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Amount_Label As String
        Get
            Dim sLabel As String = ""
            ' A user label from UserGetLabelDsc wins. Otherwise the language string under key
            ' Amount is used, with Amount as its default text.
            If Not UserGetLabelDsc(NameOf(DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleViewModel.Amount), sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("Amount", "Amount")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property Amount_Visible As Boolean
        Get
            ' User code can decide True or False outright. Check defers to the view-mode rule
            ' below, and any other result hides the field.
            Select Case UserCodeCheckVisibility(NameOf(DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleViewModel.Amount))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Check
                    ' Only Form view hides an empty value. Comparing with Nothing means comparing
                    ' with the Decimal default 0, so Amount 0 in Form gives False, while any other
                    ' view mode keeps the field visible.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                        Return Amount <> Nothing
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Amount_ToolTip As String
        Get
            Dim sToolTip As String = Me.UserDefinedToolTip(NameOf(DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleViewModel.Amount))
            ' In Visual Basic, Nothing compares equal to an empty string, so this line turns a
            ' Nothing tooltip into an empty string. No other fallback text is used for this field.
            If sToolTip = "" Then sToolTip = ""
            Return sToolTip
        End Get
    End Property

    Public ReadOnly Property DueDate_Formatted As String
        Get
            Dim sFormatValue As String = ""
            If Not UserGetFormattedValue(NameOf(DueDate), sFormatValue) Then
                ' The dd-MMM-yy pattern is applied under the thread's UI culture, so the month
                ' abbreviation follows the display language. With no model, this formats
                ' DateTime's default value rather than returning empty text.
                sFormatValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DueDate)
            End If
            Return sFormatValue
        End Get
    End Property

    <VSEditor("tblPaymentScheduleLine", NameOf(DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleModel.DueDate))>
    Public Property DueDate As System.DateTime
        Get
            If Bootstrapper.IsDesignMode Then
                ' Visual Basic converts this string to DateTime implicitly, using the current
                ' culture's date parsing.
                Return "01-Jan-2000"
            Else
                ' With no model this gives DateTime's default value, which DueDate_Visible treats
                ' as empty.
                Return If(ItemModel Is Nothing, Nothing, ItemModel.DueDate)
            End If
        End Get
        Set(value As System.DateTime)
            If ItemModel IsNot Nothing Then
                Dim oldvalue = ItemModel.DueDate
                ' As with Amount, the formatted companion is notified together with the field, and
                ' only when the value actually changes.
                If ChangePropertyValue(ItemModel.DueDate, value, NameOf(DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleViewModel.DueDate)) Then
                    RaisePropertyChanged(NameOf(DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleViewModel.DueDate))
                    RaisePropertyChanged(NameOf(DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleViewModel.DueDate_Formatted))
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property DueDate_Label As String
        Get
            Dim sLabel As String = ""
            ' Same override-then-language-string order as Amount_Label, with key DueDate and
            ' default text Due Date.
            If Not UserGetLabelDsc(NameOf(DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleViewModel.DueDate), sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("DueDate", "Due Date")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property DueDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleViewModel.DueDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Check
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                        ' Comparing with Nothing means comparing with the default DateTime, so an
                        ' unset due date is hidden in Form view.
                        Return DueDate <> Nothing
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DueDate_ToolTip As String
        Get
            Dim sToolTip As String = Me.UserDefinedToolTip(NameOf(DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleViewModel.DueDate))
            If sToolTip = "" Then sToolTip = ""
            Return sToolTip
        End Get
    End Property

    <VSEditor("tblPaymentScheduleLine", NameOf(DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleModel.PaymentSchedule))>
    Public Property PaymentSchedule As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' With no model this gives the default Guid value.
                Return If(ItemModel Is Nothing, Nothing, ItemModel.PaymentSchedule)
            End If
        End Get
        Set(value As System.Guid)
            If ItemModel IsNot Nothing Then
                Dim oldvalue = ItemModel.PaymentSchedule
                ' This field has no _Formatted companion, so only the field itself is notified.
                If ChangePropertyValue(ItemModel.PaymentSchedule, value, NameOf(DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleViewModel.PaymentSchedule)) Then
                    RaisePropertyChanged(NameOf(DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleViewModel.PaymentSchedule))
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property PaymentSchedule_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc(NameOf(DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleViewModel.PaymentSchedule), sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("PaymentSchedule", "Payment Schedule")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property PaymentSchedule_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleViewModel.PaymentSchedule))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Check
                    ' The Check branch gives True in every view mode. The field is therefore
                    ' hidden only when user code returns False or an unrecognised result.
                    Dim bCheckVisible As Boolean = True
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then bCheckVisible = True
                    Return bCheckVisible
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PaymentSchedule_ToolTip As String
        Get
            Dim sToolTip As String = Me.UserDefinedToolTip(NameOf(DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleViewModel.PaymentSchedule))
            If sToolTip = "" Then sToolTip = ""
            Return sToolTip
        End Get
    End Property

    <VSEditor("tblPaymentScheduleLine", NameOf(DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleModel.PaymentScheduleLine))>
    Public Property PaymentScheduleLine As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return If(ItemModel Is Nothing, Nothing, ItemModel.PaymentScheduleLine)
            End If
        End Get
        Set(value As System.Guid)
            If ItemModel IsNot Nothing Then
                Dim oldvalue = ItemModel.PaymentScheduleLine
                ' Like PaymentSchedule, this identifier raises a single notice because it has no
                ' formatted companion.
                If ChangePropertyValue(ItemModel.PaymentScheduleLine, value, NameOf(DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleViewModel.PaymentScheduleLine)) Then
                    RaisePropertyChanged(NameOf(DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleViewModel.PaymentScheduleLine))
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property PaymentScheduleLine_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc(NameOf(DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleViewModel.PaymentScheduleLine), sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("PaymentScheduleLine", "Payment Schedule Line")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property PaymentScheduleLine_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleViewModel.PaymentScheduleLine))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Check
                    ' As with PaymentSchedule, Check leaves this field visible in every view mode.
                    Dim bCheckVisible As Boolean = True
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then bCheckVisible = True
                    Return bCheckVisible
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PaymentScheduleLine_ToolTip As String
        Get
            Dim sToolTip As String = Me.UserDefinedToolTip(NameOf(DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleViewModel.PaymentScheduleLine))
            If sToolTip = "" Then sToolTip = ""
            Return sToolTip
        End Get
    End Property

    Public ReadOnly Property ProcessDate_Formatted As String
        Get
            Dim sFormatValue As String = ""
            If Not UserGetFormattedValue(NameOf(ProcessDate), sFormatValue) Then
                ' Unlike the other dates, a missing ProcessDate gives an empty string instead of a
                ' formatted default. A nullable that holds a value is formatted like a plain
                ' DateTime under the UI culture.
                If ProcessDate.HasValue Then
                    sFormatValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ProcessDate)
                End If
            End If
            Return sFormatValue
        End Get
    End Property

    <VSEditor("tblPaymentScheduleLine", NameOf(DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleModel.ProcessDate))>
    Public Property ProcessDate As System.DateTime?
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            ElseIf ItemModel IsNot Nothing Then
                ' Returns the model's nullable value as it stands. Having no model and having a
                ' model with no process date both read as Nothing.
                Return If(ItemModel.ProcessDate.HasValue, ItemModel.ProcessDate, Nothing)
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.DateTime?)
            If ItemModel IsNot Nothing Then
                Dim oldvalue = ItemModel.ProcessDate
                ' Nothing is accepted as a value here, unlike in the Status setter, so a process
                ' date can be cleared. Both ProcessDate and ProcessDate_Formatted are notified on
                ' a change.
                If ChangePropertyValue(ItemModel.ProcessDate, value, NameOf(DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleViewModel.ProcessDate)) Then
                    RaisePropertyChanged(NameOf(DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleViewModel.ProcessDate))
                    RaisePropertyChanged(NameOf(DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleViewModel.ProcessDate_Formatted))
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property ProcessDate_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc(NameOf(DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleViewModel.ProcessDate), sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("ProcessDate", "Process Date")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property ProcessDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleViewModel.ProcessDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Check
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                        ' In Form view the field is hidden exactly when no process date is held.
                        Return ProcessDate.HasValue
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ProcessDate_ToolTip As String
        Get
            Dim sToolTip As String = Me.UserDefinedToolTip(NameOf(DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleViewModel.ProcessDate))
            If sToolTip = "" Then sToolTip = ""
            Return sToolTip
        End Get
    End Property

    Public ReadOnly Property ScheduleDate_Formatted As String
        Get
            Dim sFormatValue As String = ""
            If Not UserGetFormattedValue(NameOf(ScheduleDate), sFormatValue) Then
                ' With no model this formats DateTime's default value, the same as
                ' DueDate_Formatted.
                sFormatValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ScheduleDate)
            End If
            Return sFormatValue
        End Get
    End Property

    <VSEditor("tblPaymentScheduleLine", NameOf(DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleModel.ScheduleDate))>
    Public Property ScheduleDate As System.DateTime
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            Else
                ' Behaves like DueDate: with no model it gives the DateTime default, which is
                ' formatted as text and counts as empty for visibility.
                Return If(ItemModel Is Nothing, Nothing, ItemModel.ScheduleDate)
            End If
        End Get
        Set(value As System.DateTime)
            If ItemModel IsNot Nothing Then
                Dim oldvalue = ItemModel.ScheduleDate
                If ChangePropertyValue(ItemModel.ScheduleDate, value, NameOf(DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleViewModel.ScheduleDate)) Then
                    RaisePropertyChanged(NameOf(DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleViewModel.ScheduleDate))
                    RaisePropertyChanged(NameOf(DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleViewModel.ScheduleDate_Formatted))
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property ScheduleDate_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc(NameOf(DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleViewModel.ScheduleDate), sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("ScheduleDate", "Schedule Date")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property ScheduleDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleViewModel.ScheduleDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Check
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                        ' An unset schedule date equals the default DateTime and is hidden in Form
                        ' view.
                        Return ScheduleDate <> Nothing
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ScheduleDate_ToolTip As String
        Get
            Dim sToolTip As String = Me.UserDefinedToolTip(NameOf(DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleViewModel.ScheduleDate))
            If sToolTip = "" Then sToolTip = ""
            Return sToolTip
        End Get
    End Property

    ''' <summary>
    ''' The editor attribute limits this field to one character. The setter below does not check
    ''' that length itself.
    ''' </summary>
    <VSEditor("tblPaymentScheduleLine", NameOf(DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleModel.Status), MaxLength:=1)>
    Public Property Status As System.String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Status Value)"
            Else
                Return If(ItemModel Is Nothing, Nothing, ItemModel.Status)
            End If
        End Get
        Set(value As System.String)
            ' A Nothing value is ignored, so Status cannot be cleared to Nothing through this
            ' setter; an empty string is still written.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldvalue = ItemModel.Status
                If ChangePropertyValue(ItemModel.Status, value, NameOf(DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleViewModel.Status)) Then
                    RaisePropertyChanged(NameOf(DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleViewModel.Status))
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Status_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc(NameOf(DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleViewModel.Status), sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("Status", "Status")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleViewModel.Status))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Check
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                        ' Visual Basic treats Nothing as equal to an empty string here, so both a
                        ' missing and an empty status hide the field in Form view.
                        Return Status <> ""
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Status_ToolTip As String
        Get
            Dim sToolTip As String = Me.UserDefinedToolTip(NameOf(DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleViewModel.Status))
            ' Unlike the other tooltips, an empty or Nothing user tooltip falls back to the
            ' language string under key Status_ToolTip, whose default text is empty.
            If sToolTip = "" Then sToolTip = XperiosLanguage.GetLanguageString("Status_ToolTip", "")
            Return sToolTip
        End Get
    End Property

    ''' <summary>
    ''' Tagged with a different source name, #tmpExtract, from the other fields, which all name
    ''' tblPaymentScheduleLine.
    ''' </summary>
    <VSEditor("#tmpExtract", NameOf(DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleModel.TransID))>
    Public Property TransID As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return If(ItemModel Is Nothing, Nothing, ItemModel.TransID)
            End If
        End Get
        Set(value As System.Guid)
            If ItemModel IsNot Nothing Then
                Dim oldvalue = ItemModel.TransID
                ' Only TransID itself is notified, since this field has no formatted companion.
                If ChangePropertyValue(ItemModel.TransID, value, NameOf(DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleViewModel.TransID)) Then
                    RaisePropertyChanged(NameOf(DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleViewModel.TransID))
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property TransID_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc(NameOf(DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleViewModel.TransID), sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("TransID", "Trans ID")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property TransID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleViewModel.TransID))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Check
                    ' Check leaves TransID visible in every view mode, as it does for the two
                    ' schedule identifiers.
                    Dim bCheckVisible As Boolean = True
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then bCheckVisible = True
                    Return bCheckVisible
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TransID_ToolTip As String
        Get
            Dim sToolTip As String = Me.UserDefinedToolTip(NameOf(DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleViewModel.TransID))
            If sToolTip = "" Then sToolTip = ""
            Return sToolTip
        End Get
    End Property

#Region "Properties"
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            ' Read through the parent collection, so an item built in design mode, which has no
            ' parent collection, returns Nothing. Otherwise it returns whatever the collection's
            ' constructor stored, which is Nothing for the container-only and parameterless
            ' constructors.
            Return If(ParentCollection IsNot Nothing, ParentCollection.ParentUpdateableViewModel, Nothing)
        End Get
    End Property

    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            ' Also read through the parent collection, so it is Nothing when the collection was
            ' built with the parameterless constructor or when no collection is linked.
            Return If(ParentCollection IsNot Nothing, ParentCollection.ParentContainerViewModel, Nothing)
        End Get
    End Property
#End Region

End Class
