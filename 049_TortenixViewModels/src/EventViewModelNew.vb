' Event record-card logic: it decides which fields show, seeds defaults for a new event, checks
' the event before saving, and builds the toolbar and decides which tools are visible. Tool
' visibility is worked out in stages. Each stage returns a nullable Boolean, and Nothing passes
' the decision to the next source: the base class, then the delegate collection, then the finance
' manager. Most delegate, filter and communication tools apply only when SelectedTabIndex is 1.
' Three private async readers load long text fields through an event proxy. They set reading and
' read flags on the item model around the call and refresh bindings on success.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Ensemble = Zendevio
Imports Microsoft.VisualBasic
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports Zendevio.ViewModels
Imports System.Collections.ObjectModel

Partial Public Class EventViewModel
    Inherits RecordCardBaseViewModel(Of EventModel)

    ''' <summary>
    ''' Unlisted property names fall through to Normal. For example, when EventStatus is "C",
    ''' ActivityCancelReason is Normal; any other status hides it. LeadDelegateCost appears only
    ''' when the service type's booking type is 1.
    ''' </summary>
    Public Overrides Function UserCodeCheckVisibility(PropertyName As String) As CheckVisibilityEnum
        Select Case PropertyName
            Case "ActivityLevel"
                If ActivitySection_IsChecked Then Return CheckVisibilityEnum.Visible
                Return CheckVisibilityEnum.Hidden
            Case "Deposit"
                If ApplicantsRequireApproval Then Return CheckVisibilityEnum.Normal
                Return CheckVisibilityEnum.Hidden
            Case "ActivityCancelReason"
                If EventStatus = "C" Then Return CheckVisibilityEnum.Normal
                Return CheckVisibilityEnum.Hidden
            Case "EvidenceDsc"
                If EvidenceRequired Then Return CheckVisibilityEnum.Visible
                Return CheckVisibilityEnum.Hidden
            Case "LeadDelegateCost"
                If ServiceType_BookingType = 1 Then Return CheckVisibilityEnum.Visible
                Return CheckVisibilityEnum.Hidden
            Case Else
                Return CheckVisibilityEnum.Normal
        End Select
    End Function

    ''' <summary>
    ''' The lookups are checked in a fixed order: ledger codes, Events-category service types, VAT
    ''' codes, then centres. The first empty list shows an error and returns False. Fields assigned
    ''' by earlier steps stay set. Every default picks the first entry of its lookup list.
    ''' </summary>
    Public Overrides Function SetDefaults() As Boolean
        AdditionalInformationForm = Nothing
        EventStatus = "L"
        CreatedBy = EnsembleViewModel.CurrentUser.UserID
        OverCapacityOption = 1
        Frequency = "W"
        If AvailableLedgerCodeLK.Count = 0 Then
            DisplayErrorMessage("Add New Event", "Before adding new Events you must first create at least one Ledger Code")
            Return False
        Else
            LedgerCode = AvailableLedgerCodeLK(0).ID
            If AvailableServiceTypeLK.Where(Function(x) x.ServiceTypeCategory = ServiceTypeCategoryEnum.Events).Count = 0 Then
                DisplayErrorMessage("Add New Event", "Before adding new Events you must first create at least one Service Type with an Event Category")
                Return False
            Else
                ' FirstOrDefault cannot give Nothing here, because the count check above already
                ' found at least one Events-category service type.
                ServiceType = AvailableServiceTypeLK.Where(Function(x) x.ServiceTypeCategory = ServiceTypeCategoryEnum.Events).FirstOrDefault.ID
                If AvailableVATCodeLK.Count = 0 Then
                    DisplayErrorMessage("Add New Event", "Before adding new Events you must first create at least one VAT Code")
                    Return False
                Else
                    VATCode = AvailableVATCodeLK.FirstOrDefault.ID
                    If AvailableCentreLK.Count = 0 Then
                        DisplayErrorMessage("Add New Event", "Before adding new Events you must first create at least one Centre")
                        Return False
                    Else
                        CentreID = AvailableCentreLK.FirstOrDefault.ID
                        Return True
                    End If
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' The reply starts as a success. All three checks run even after one fails, so a single save
    ''' attempt can record more than one error on the reply.
    ''' </summary>
    Protected Overrides Function OKToSave() As ServerReplyContext
        Dim oReply As New CommandReplyContext(True)
        If EventDsc = "" Then oReply.SetError("Save Event", "Please assign the Event a name", "")
        If Not (ServiceType_ServiceTypeCategory = ServiceTypeCategoryEnum.Events) Then oReply.SetError("Save Event", "Please select a Service Type with an Event Category Type", "")
        ' An end date equal to the start date passes. Only an end date earlier than the start
        ' date, such as start on the 10th and end on the 9th, is rejected.
        If EndDate < StartDate Then oReply.SetError("Save Event", "Please ensure the Event date range is correct", "")
        Return oReply
    End Function

    ''' <summary>
    ''' The base call fills ToolBarItems first. The delegate items and finance items are then
    ''' appended, and the communication tools are added last. The finance manager receives
    ''' ShowToolBarTool as a callback, so the visibility of its items is decided by this class's
    ''' logic.
    ''' </summary>
    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)
        MyBase.DefineMenuToolBar()
        Dim oDelegateItems As List(Of ToolBarItem) = EventDelegateViewModelCollection.DefineMenuToolBar()
        ToolBarItems.Append(oDelegateItems)
        Dim oFinanceItems As ObservableCollection(Of ToolBarItem) = FinanceManager.DefineMenuToolBar(AddressOf ShowToolBarTool)
        ToolBarItems.Append(oFinanceItems)
        DefineCommunicationTools()
        Return ToolBarItems
    End Function

    ''' <summary>
    ''' A True or False answer from any stage is final. Nothing means undecided, and the next stage
    ''' then gets to decide.
    ''' </summary>
    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?
        Dim bShow As Boolean? = False
        ' Edit and Add are hidden on tabs 1 and 5 before any other source is asked.
        If (ToolBarItemKey = "EditRecord" Or ToolBarItemKey = "AddRecord") AndAlso (SelectedTabIndex = 1 Or SelectedTabIndex = 5) Then
            Return False
        Else
            bShow = MyBase.ShowToolBarTool(ToolBarItemKey)
            ' When the delegate collection is not in Summary view mode, only BackScreen and Popout
            ' keep the base answer. Every other key is forced to False, and that value also ends
            ' the later stages.
            If Not (EventDelegateViewModelCollection.PupilActivityViewMode = IPupilActivityCollectionViewModel.PupilActivityViewModeEnum.Summary) Then
                Select Case ToolBarItemKey
                    Case "BackScreen", "Popout"
                    Case Else
                        bShow = False
                End Select
            End If
            If Not bShow.HasValue Then
                Select Case ToolBarItemKey
                    Case "ReInvite"
                        ' ReInvite is shown only on tab 1 with a live connection, a current
                        ' delegate list, and a current member whose status is "W".
                        If SelectedTabIndex = 1 AndAlso EventDelegateViewModelCollection IsNot Nothing AndAlso BaseProxy.LiveConnection Then
                            If EventDelegateViewModelCollection.CurrentListViewModel IsNot Nothing AndAlso EventDelegateViewModelCollection.CurrentEventMemberViewModel.Status = "W" Then
                                bShow = True
                            Else
                                bShow = False
                            End If
                        Else
                            bShow = False
                        End If
                End Select
            End If
            ' Keys that are still undecided are passed to the delegate collection on tab 1. On any
            ' other tab they are hidden.
            If Not bShow.HasValue Then
                If SelectedTabIndex = 1 Then
                    bShow = EventDelegateViewModelCollection.ShowToolBarTool(ToolBarItemKey)
                    If Not bShow.HasValue Then
                        ' Finance tools need a current member who has an invoice or deposit
                        ' invoice transaction, and the member list must itself be on its tab 1. If
                        ' any of these fails, the tool is hidden at once.
                        If EventDelegateViewModelCollection.CurrentEventMemberViewModel Is Nothing OrElse Not (EventDelegateViewModelCollection.CurrentEventMemberViewModel.InvoiceTransID.HasValue OrElse EventDelegateViewModelCollection.CurrentEventMemberViewModel.DepositInvoiceTransID.HasValue) OrElse Not (EventDelegateViewModelCollection.CurrentListViewModel.SelectedTabIndex = 1) Then
                            Return False
                        End If
                        ' The finance manager decides against the current member's invoice
                        ' collection, using the focused view model cast to the debtor ledger
                        ' selection type.
                        bShow = FinanceManager.ShowToolBarTool(ToolBarItemKey, EventDelegateViewModelCollection.CurrentListViewModel.DLInvoiceViewModelCollection, CType(FocusedViewModel, Debtor_SelectLedgerViewModel))
                    End If
                Else
                    bShow = False
                End If
            End If
            Return bShow
        End If
    End Function

    ''' <summary>
    ''' Communication tools appear only when at least one delegate is selected on tab 1.
    ''' </summary>
    Public Overrides Function ShowCommunicationTools() As Boolean
        If SelectedTabIndex = 1 AndAlso EventDelegateViewModelCollection IsNot Nothing AndAlso EventDelegateViewModelCollection.SelectedViewModelList IsNot Nothing AndAlso EventDelegateViewModelCollection.SelectedViewModelList.Count > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' This check and ShowFilterOffTool are complementary. On tab 1, exactly one of them is True,
    ''' depending on FilterOn.
    ''' </summary>
    Public Overrides Function ShowFilterOnTool() As Boolean
        If Not FilterOn AndAlso SelectedTabIndex = 1 AndAlso EventDelegateViewModelCollection IsNot Nothing Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Overrides Function ShowFilterOffTool() As Boolean
        If FilterOn AndAlso SelectedTabIndex = 1 AndAlso EventDelegateViewModelCollection IsNot Nothing Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Overrides Function ShowSelectCheckBoxTool() As Boolean
        If SelectedTabIndex = 1 AndAlso EventDelegateViewModelCollection IsNot Nothing AndAlso EventDelegateViewModelCollection.CurrentListViewModel IsNot Nothing Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Overrides Sub SetFilter(Value As Boolean)
        FilterOn = Value
    End Sub

    ''' <summary>
    ''' Each call flips the delegate list's checkbox column between shown and hidden.
    ''' </summary>
    Public Overrides Sub SelectCheckBox()
        EventDelegateViewModelCollection.ShowSelectCheckBox = Not EventDelegateViewModelCollection.ShowSelectCheckBox
    End Sub

    ''' <summary>
    ''' As an Async Sub it cannot be awaited, so callers continue before the text arrives.
    ''' FullDsc_Reading stays True from before the await until after it, on both the success path
    ''' and the error path. On success, both the value and its _Visible companion raise change
    ''' notifications so that bound controls update.
    ''' </summary>
    Private Async Sub ReadFullDsc()
        ItemModel.FullDsc_Reading = True
        Dim oProxy = New DataProxy.EventProxy
        Dim oResult = Await oProxy.GetEventFullDscAsync(EventID, False)
        If oResult.Success Then
            ItemModel.FullDsc_Read = True
            ItemModel.FullDsc = oResult.ReplyObject
            RaisePropertyChanged("FullDsc")
            RaisePropertyChanged("FullDsc_Visible")
            PropertyModified("FullDsc", "", False)
        Else
            DisplayErrorMessage("Get Event FullDsc", oResult.ErrorContext, Nothing)
        End If
        ItemModel.FullDsc_Reading = False
    End Sub

    ''' <summary>
    ''' Same pattern as ReadFullDsc, applied to the Audience field and its Audience_Reading and
    ''' Audience_Read flags.
    ''' </summary>
    Private Async Sub ReadAudience()
        ItemModel.Audience_Reading = True
        Dim oProxy = New DataProxy.EventProxy
        Dim oResult = Await oProxy.GetEventAudienceAsync(EventID, False)
        If oResult.Success Then
            ItemModel.Audience_Read = True
            ItemModel.Audience = oResult.ReplyObject
            RaisePropertyChanged("Audience")
            RaisePropertyChanged("Audience_Visible")
            PropertyModified("Audience", "", False)
        Else
            DisplayErrorMessage("Get Event Audience", oResult.ErrorContext, Nothing)
        End If
        ItemModel.Audience_Reading = False
    End Sub

    ''' <summary>
    ''' Same pattern as ReadFullDsc, applied to MinimumRequirements. Any failure is reported through
    ''' DisplayErrorMessage with the proxy's error context.
    ''' </summary>
    Private Async Sub ReadMinimumRequirements()
        ItemModel.MinimumRequirements_Reading = True
        Dim oProxy = New DataProxy.EventProxy
        Dim oResult = Await oProxy.GetEventMinimumRequirementsAsync(EventID, False)
        If oResult.Success Then
            ItemModel.MinimumRequirements_Read = True
            ItemModel.MinimumRequirements = oResult.ReplyObject
            RaisePropertyChanged("MinimumRequirements")
            RaisePropertyChanged("MinimumRequirements_Visible")
            PropertyModified("MinimumRequirements", "", False)
        Else
            DisplayErrorMessage("Get Event MinimumRequirements", oResult.ErrorContext, Nothing)
        End If
        ItemModel.MinimumRequirements_Reading = False
    End Sub

End Class
