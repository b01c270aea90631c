' Presents one event delegate record to the user interface as bindable properties, each with a
' label, a tooltip and visibility flags, and loads it, saves it and re-sends its offer email. Each
' field getter reads the loaded ItemModel first. When no item is loaded it falls back to the
' attached LKEventDelegateViewModel, and in design mode it returns fixed values. Each setter
' writes through ChangePropertyValue, raises change notifications for the field and the properties
' derived from it, and marks the item, this view model and, when attached, the parent collection
' as modified. Loading goes through a helper view model and then clears every modified mark, so a
' freshly loaded item starts unmodified. Labels and tooltips use user-defined text when there is
' any and otherwise fall back to language strings keyed by field name.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Client

''' <summary>
''' Class EventDelegateViewModel  - View Model class for EventDelegate
''' </summary>
Partial Public Class EventDelegateViewModel
    Inherits PupilActivityViewModel

#Region "Properties"

#Region "Remission"
    Public Overrides Property Remission As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' An empty nullable on the item gives Nothing here, and the lookup view model is
                ' not consulted even though it may hold a value.
                If ItemModel.Remission.HasValue Then
                    Return ItemModel.Remission
                Else
                    Return Nothing
                End If
            ElseIf LKEventDelegateViewModel IsNot Nothing Then
                Return LKEventDelegateViewModel.GetValue(Of Guid?)("Remission")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' With no loaded item the setter does nothing at all, so the lookup view model that
            ' the getter falls back to is never written.
            If ItemModel IsNot Nothing Then
                ' The old value is captured before ChangePropertyValue overwrites the item field,
                ' so PropertyModified receives the value as it was before the change.
                Dim OldValue As Guid? = ItemModel.Remission
                ' Notifications fire only when ChangePropertyValue reports a change.
                ' Remission_Visible and Remission_RemissionLK depend on this value, so they are
                ' refreshed together with it.
                If Me.ChangePropertyValue(Of Guid?)(ItemModel.Remission, value, "Remission") Then
                    RaisePropertyChanged("Remission")
                    RaisePropertyChanged("Remission_Visible")
                    RaisePropertyChanged("Remission_RemissionLK")
                End If
                ' The modified marks below are set on every assignment while an item is loaded,
                ' including one that leaves the value unchanged.
                ItemModel.MarkAsModified()
                ' The parent collection is flagged only when this view model was attached to it in
                ' the constructor.
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of Guid?)("Remission", OldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property Remission_Label As String
        Get
            Dim UserDefinedLabel As String = ""
            ' When UserGetLabelDsc reports a user-defined label for the field, that label is
            ' returned. Otherwise the label is the language string for key Remission, which
            ' defaults to "Remission".
            If Me.UserGetLabelDsc(NameOf(Remission), UserDefinedLabel) Then Return UserDefinedLabel
            Return XperiosLanguage.GetLanguageString("Remission", "Remission")
        End Get
    End Property

    Public Overrides ReadOnly Property Remission_ToolTip As String
        Get
            ' An empty user-defined tooltip falls back to the language string Remission_ToolTip,
            ' which defaults to "Enter Remission".
            Dim UserToolTip As String = UserDefinedToolTip(NameOf(Remission))
            If UserToolTip = "" Then
                UserToolTip = XperiosLanguage.GetLanguageString("Remission_ToolTip", "Enter Remission")
            End If
            Return UserToolTip
        End Get
    End Property
#End Region

#Region "StartDate"
    Public Overrides Property StartDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                ' As with Remission, an item without a start date gives Nothing rather than the
                ' lookup view model's value.
                If ItemModel.StartDate.HasValue Then
                    Return ItemModel.StartDate
                Else
                    Return Nothing
                End If
            ElseIf LKEventDelegateViewModel IsNot Nothing Then
                Return LKEventDelegateViewModel.GetValue(Of Date?)("StartDate")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Date? = ItemModel.StartDate
                ' StartDate_Formatted and StartDate_Visible are derived from StartDate and are
                ' refreshed with it. UpdateLKDataAsync raises the same three names after a save.
                If Me.ChangePropertyValue(Of Date?)(ItemModel.StartDate, value, "StartDate") Then
                    RaisePropertyChanged("StartDate")
                    RaisePropertyChanged("StartDate_Formatted")
                    RaisePropertyChanged("StartDate_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of Date?)("StartDate", OldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property StartDate_Label As String
        Get
            Dim UserDefinedLabel As String = ""
            ' The user label key comes from NameOf(StartDate), so renaming the property also
            ' changes the key that user labels are stored under.
            If Me.UserGetLabelDsc(NameOf(StartDate), UserDefinedLabel) Then Return UserDefinedLabel
            Return XperiosLanguage.GetLanguageString("StartDate", "Start Date")
        End Get
    End Property

    Public Overrides ReadOnly Property StartDate_ToolTip As String
        Get
            Dim UserToolTip As String = UserDefinedToolTip(NameOf(StartDate))
            If UserToolTip = "" Then
                UserToolTip = XperiosLanguage.GetLanguageString("StartDate_ToolTip", "Enter Start Date")
            End If
            Return UserToolTip
        End Get
    End Property
#End Region

#Region "Status"
    Public Overrides Property Status As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "A"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Status
            ElseIf LKEventDelegateViewModel IsNot Nothing Then
                Return LKEventDelegateViewModel.GetValue(Of String)("Status")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Unlike the Guid? and Date? setters, this one ignores a Nothing value, so Status
            ' cannot be cleared through it. An empty string is still accepted and stored.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.Status
                If Me.ChangePropertyValue(Of String)(ItemModel.Status, value, "Status") Then
                    RaisePropertyChanged("Status")
                    ' Status_Formatted depends on Status. StatusIconColor, StatusIconToolTip,
                    ' ActivityDate and AllowWithdrawal read Status too, but they are not notified
                    ' here.
                    RaisePropertyChanged("Status_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of String)("Status", OldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property Status_Label As String
        Get
            Dim UserDefinedLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(Status), UserDefinedLabel) Then Return UserDefinedLabel
            Return XperiosLanguage.GetLanguageString("Status", "Status")
        End Get
    End Property

    Public ReadOnly Property Status_Active_Visible As Boolean
        Get
            ' Each status option is shown unless user code hides it. Hide gives False; Show and
            ' Notspecified give True; any other result gives False.
            Select Case Me.UserCodeCheckVisibility("Status_Active")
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

    Public ReadOnly Property Status_Cancelled_Visible As Boolean
        Get
            ' The visibility key is the literal "Status_Cancelled", not a NameOf expression, so
            ' renaming this property leaves the key that user code checks unchanged.
            Select Case Me.UserCodeCheckVisibility("Status_Cancelled")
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

    Public ReadOnly Property Status_OfferDeclined_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Status_OfferDeclined")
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

    Public ReadOnly Property Status_EvaluationRequired_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Status_EvaluationRequired")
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

    Public ReadOnly Property Status_Invited_Visible As Boolean
        Get
            ' Same rule as the other status options: this option is visible by default and only an
            ' explicit Hide, or an unrecognised result, hides it.
            Select Case Me.UserCodeCheckVisibility("Status_Invited")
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

    Public ReadOnly Property Status_ModificationRequested_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Status_ModificationRequested")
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

    Public ReadOnly Property Status_OfferedPlace_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Status_OfferedPlace")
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

    Public ReadOnly Property Status_RejectedPendingCancellation_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Status_RejectedPendingCancellation")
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

    Public ReadOnly Property Status_RequestedCancellation_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Status_RequestedCancellation")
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

    Public ReadOnly Property Status_UploadEvidence_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Status_UploadEvidence")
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

    Public ReadOnly Property Status_Waiting_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Status_Waiting")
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

    Public Overrides ReadOnly Property Status_ToolTip As String
        Get
            ' A user-defined tooltip for Status wins; otherwise the language string Status_ToolTip
            ' is used, defaulting to "Enter Status".
            Dim UserToolTip As String = UserDefinedToolTip(NameOf(Status))
            If UserToolTip = "" Then
                UserToolTip = XperiosLanguage.GetLanguageString("Status_ToolTip", "Enter Status")
            End If
            Return UserToolTip
        End Get
    End Property
#End Region

#Region "Subsidy"
    Public Overrides Property Subsidy As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' As with Remission, an item without a subsidy returns Nothing even when the
                ' lookup view model holds a value.
                If ItemModel.Subsidy.HasValue Then
                    Return ItemModel.Subsidy
                Else
                    Return Nothing
                End If
            ElseIf LKEventDelegateViewModel IsNot Nothing Then
                Return LKEventDelegateViewModel.GetValue(Of Guid?)("Subsidy")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid? = ItemModel.Subsidy
                ' Subsidy_Visible and Subsidy_SubsidyLK are refreshed only when the value actually
                ' changed. The modified marks below are still set on every assignment.
                If Me.ChangePropertyValue(Of Guid?)(ItemModel.Subsidy, value, "Subsidy") Then
                    RaisePropertyChanged("Subsidy")
                    RaisePropertyChanged("Subsidy_Visible")
                    RaisePropertyChanged("Subsidy_SubsidyLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of Guid?)("Subsidy", OldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property Subsidy_Label As String
        Get
            Dim UserDefinedLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(Subsidy), UserDefinedLabel) Then Return UserDefinedLabel
            Return XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
        End Get
    End Property

    Public Overrides ReadOnly Property Subsidy_ToolTip As String
        Get
            Dim UserToolTip As String = UserDefinedToolTip(NameOf(Subsidy))
            If UserToolTip = "" Then
                UserToolTip = XperiosLanguage.GetLanguageString("Subsidy_ToolTip", "Enter Subsidy")
            End If
            Return UserToolTip
        End Get
    End Property
#End Region

#Region "Tags"
    Public Overrides Property Tags As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Tags Value)"
            ElseIf ItemModel IsNot Nothing Then
                ' The item's Tags value is returned as it is, so Nothing is possible when the item
                ' has none.
                Return ItemModel.Tags
            ElseIf LKEventDelegateViewModel IsNot Nothing Then
                Return LKEventDelegateViewModel.GetValue(Of String)("Tags")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing value is ignored, as it is for Status. Tags has no derived properties, so
            ' only Tags itself is notified.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.Tags
                If Me.ChangePropertyValue(Of String)(ItemModel.Tags, value, "Tags") Then
                    RaisePropertyChanged("Tags")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of String)("Tags", OldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property Tags_Label As String
        Get
            Dim UserDefinedLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(Tags), UserDefinedLabel) Then Return UserDefinedLabel
            Return XperiosLanguage.GetLanguageString("Tags", "Tags")
        End Get
    End Property

    Public Overrides ReadOnly Property Tags_ToolTip As String
        Get
            Dim UserToolTip As String = UserDefinedToolTip(NameOf(Tags))
            If UserToolTip = "" Then
                UserToolTip = XperiosLanguage.GetLanguageString("Tags_ToolTip", "Enter Tags")
            End If
            Return UserToolTip
        End Get
    End Property
#End Region

#Region "VATCode"
    Public Overrides Property VATCode As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' Unlike Remission and Subsidy, the nullable is returned directly without a
                ' HasValue check; both forms give Nothing for an empty value.
                Return ItemModel.VATCode
            ElseIf LKEventDelegateViewModel IsNot Nothing Then
                Return LKEventDelegateViewModel.GetValue(Of Guid?)("VATCode")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid? = ItemModel.VATCode
                ' Only VATCode and VATCode_VATCodeLK are notified, because VATCode_Visible does
                ' not read the value.
                If Me.ChangePropertyValue(Of Guid?)(ItemModel.VATCode, value, "VATCode") Then
                    RaisePropertyChanged("VATCode")
                    RaisePropertyChanged("VATCode_VATCodeLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of Guid?)("VATCode", OldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property VATCode_Label As String
        Get
            Dim UserDefinedLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(VATCode), UserDefinedLabel) Then Return UserDefinedLabel
            Return XperiosLanguage.GetLanguageString("VATCode", "VATCode")
        End Get
    End Property

    Public Overrides ReadOnly Property VATCode_Visible As Boolean
        Get
            ' Hide gives False and Show gives True. With Notspecified the property returns True in
            ' every view mode, and any other result gives False.
            Select Case Me.UserCodeCheckVisibility(NameOf(VATCode))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case UserInterfaceEnums.ViewModeEnum.Display

                        Case Else

                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property VATCode_ToolTip As String
        Get
            ' A user-defined tooltip for VATCode wins; otherwise the language string
            ' VATCode_ToolTip is used, defaulting to "Enter VATCode".
            Dim UserToolTip As String = UserDefinedToolTip(NameOf(VATCode))
            If UserToolTip = "" Then
                UserToolTip = XperiosLanguage.GetLanguageString("VATCode_ToolTip", "Enter VATCode")
            End If
            Return UserToolTip
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Lookup view model attached to this view model.
    ''' </summary>
    Public ReadOnly Property LKEventDelegateViewModel As LKEventDelegateViewModel
        Get
            ' CType passes Nothing through when no lookup view model is set and throws
            ' InvalidCastException when LKViewModel holds some other type.
            Return CType(LKViewModel, LKEventDelegateViewModel)
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Instantiates new instance of <see cref="EventDelegateViewModel"/>.
    ''' </summary>
    ''' <param name="ParentCollection">List collection associated with this list item view model.</param>
    ''' <param name="Attach">Indicates whether current view model should be attached to parent list collection.</param>
    ''' <param name="ItemModel">Optional EventDelegateModel to initialise <see cref="EventDelegateViewModel"/> with.</param>
    ''' <param name="LKViewModel">Optional lookup view model to attach directly to newly created <see cref="EventDelegateViewModel"/> view model. If not specified then attempt is made to find existing lookup view model instance in Lookup view model, or new instance of the view model is created inside Lookup view model. </param>
    ''' <param name="ComplexViewModel">Indicates whether this view model is a complex view model.</param>
    Public Sub New(ParentCollection As IPupilActivityViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)
        Me.ParentListCollection = ParentCollection
        ' With no collection passed, the null-conditional leaves ParentViewModel as Nothing
        ' instead of throwing.
        ParentViewModel = ParentCollection?.ParentViewModel
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        ' Only an attached view model adds itself to the collection's VmList. The same Attached
        ' flag decides whether the setters mark the collection as modified.
        If Attach Then
            Me.ParentCollection.VmList.Add(Me)
        End If
        Me.ItemTypeDsc = "EventDelegates"

        ' InitialiseViewModel runs last, after the parent, item, lookup view model, flags and
        ' ItemTypeDsc have all been assigned.
        InitialiseViewModel()

    End Sub

#Region "Data Methods"

#Region "EnsureItemLoadedAsync"

    ''' <summary>
    ''' Ensures that <see cref="ItemModel"/> is populated.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        ' Nothing is cached here: every call runs the parameterless GetItemAsync, which loads
        ' through a helper view model each time.
        Return Await GetItemAsync()
    End Function

#End Region

#Region "GetItemAsync"

    ''' <inheritdoc/>
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Dim LoadReply As ServerReplyContext
        ' The helper follows ActivityType. EventTemplate loads through EventTemplateViewModel; any
        ' other type, or no ActivityType at all, loads through EventModel_Template_View. Both
        ' helpers are created unattached and as complex view models, and they share this view
        ' model's collection, item and lookup view model.
        If ActivityType IsNot Nothing AndAlso ActivityType.Id = PupilActivityTypeEnum.EventTemplate Then
            ' try to load event template.
            Dim Context As ServerReplyContext = Await New EventTemplateViewModel(Me.ParentCollection, False, Me.ItemModel, Me.LKViewModel, True).GetItemAsync(IncludeDependantsMask)
            ' ItemModel takes the reply entity even when the load failed, before Success is
            ' checked further down.
            Me.ItemModel = Context.replyentity
            LoadReply = Context
        Else
            Dim Context As ServerReplyContext = Await New EventModel_Template_View(Me.ParentCollection, False, Me.ItemModel, Me.LKViewModel, True).GetItemAsync(IncludeDependantsMask)
            Me.ItemModel = Context.replyentity
            LoadReply = Context
        End If

        ' Linked tables load before the modified marks are cleared, so nothing done during loading
        ' leaves the item marked as changed.
        Await LoadLinkedTablesAsync()
        Me.ItemModel?.ClearModified()
        ' Clearing ModifiedItemModel together with both item flags leaves a freshly loaded item
        ' unmodified. Any edits made before the reload are replaced with the server's entity.
        Me.ModifiedItemModel = Nothing
        Me.ItemModel?.MarkAsUnmodified()
        ' A failed load returns the server's failing reply with its error. Otherwise the reply
        ' reports success and carries this view model, not the entity.
        If Not LoadReply.Success Then Return LoadReply
        Return New ServerReplyContext(True, "", Me)
    End Function
#End Region

#Region "GetItemAsync"

    ''' <summary>
    ''' Retrieves an EventDelegateModel based on specified unique ID  from server and stores it inside <see cref="ItemModel"/>.
    ''' </summary>
    ''' <param name="ID">Unique ID of the EventDelegateModel to be retrieved from server.</param>
    ''' <param name="IncludeDependantsMask">Mask which is used to specify that dependant entities should be included in EventDelegateModel and subsequently to EventDelegateViewModel. </param>
    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.ItemModelBase = Nothing ' force load new view model to cascade dependencies
        ' This overload always loads by ID through EventModel_Template_View, whatever ActivityType
        ' is, and passes the helper no item and no lookup view model.
        Dim Context As ServerReplyContext = Await New EventModel_Template_View(Me.ParentCollection, False, Nothing).GetItemAsync(ID, IncludeDependantsMask)
        ItemModel = Context.replyentity
        Await LoadLinkedTablesAsync()
        ItemModel?.ClearModified()
        ModifiedItemModel = Nothing
        ItemModel?.MarkAsUnmodified()
        ' As in the parameterless overload, a failure returns the server's reply and a success
        ' returns a new reply carrying this view model.
        If Not Context.Success Then Return Context
        Return New ServerReplyContext(True, "", Me)
    End Function
#End Region

#Region "GetLinkedTablesAsync"


    ''' <summary>
    ''' No tables are fetched here: the item's modified mark is cleared and success is reported with
    ''' this view model.
    ''' </summary>
    Protected Friend Overloads Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        Me.ItemModel?.MarkAsUnmodified()

        Return New ServerReplyContext(True, "", Me)
    End Function
#End Region

#Region "LoadLinkedTablesAsync"

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)

        ' Both GetItemAsync overloads call this step; here it only clears the item's modified mark
        ' before they clear the flags again themselves.
        Me.ItemModel?.MarkAsUnmodified()
        Return New ServerReplyContext(True, "", Me)
    End Function
#End Region


#Region "SaveDataAsync"

    ''' <summary>
    ''' Sends current <see cref="ItemModel"/> to server for validation and then saves it to local and remote databases. 
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        ' send EventDelegate to server
        Return Await Me.SendItemAsync(Of EventDelegateProxy)(ItemModel.EventDelegateProxy, AddressOf UpdateLKDataAsync)

    End Function

    ''' <summary>
    ''' Updates the properties of this EventDelegateViewModel to reflect updates to its specified EventDelegateProxy.
    ''' </summary>
    ''' <param name="EventDelegateProxy">The EventDelegateProxy whose data we wish to update to this EventDelegateViewModel-</param>
    Public Async Function UpdateLKDataAsync(EventDelegateProxy As EventDelegateProxy) As Task
        ' copy returned data to this EventDelegateProxy.
        Me.ItemModel.EventDelegateProxy = EventDelegateProxy
        ' refresh these 'Formatted' Properties.
        NotifyProxyPropertyChanged("StartDate", "StartDate_Formatted", "StartDate_Visible")
        ' Status_Formatted is raised together with Status after the proxy swap, matching the names
        ' the Status setter raises.
        NotifyProxyPropertyChanged("Status", "Status_Formatted")
    End Function

#End Region

#Region "Offer and Invite"

    ''' <summary>
    ''' Resends the event offer (toolbar ReOffer): reloads the delegate and sends the offer email again.
    ''' The email reads its sender details from the delegate's own service type.
    ''' </summary>
    Public Async Function DefineAndReInviteAsync(ServiceType As LKServiceTypeViewModel) As Task(Of ServerReplyContext)
        ' The delegate is reloaded first, so the email is built from the server's copy rather than
        ' from local edits. A failed load returns before any email is sent.
        Dim Reply = Await EnsureItemLoadedAsync()
        If Not Reply.Success Then Return Reply
        Await ParentCollection.PublishEventOfferEmailAsync(Me)
        Return Reply
    End Function

    ''' <summary>
    ''' Invites the delegate from the waiting list (toolbar ReInvite): status "I" (Invited from Waiting List),
    ''' invited today, and the offer email goes to the debtor or booker.
    ''' </summary>
    Public Async Function ReInviteAsync(ServiceType As LKServiceTypeViewModel, ActivityDsc As String) As Task(Of ServerReplyContext)
        ' Reloading comes before Status and InviteDate are set, so the new values land on the
        ' fresh item. Setting them first would let the reload overwrite them.
        Dim Reply = Await EnsureItemLoadedAsync()
        If Not Reply.Success Then Return Reply
        ' Status goes through the setter above, which notifies bindings and marks the item, the
        ' view model and an attached collection as modified.
        Status = "I"
        ' Date.Now.Date drops the time of day, so InviteDate holds today's date at midnight.
        InviteDate = Date.Now.Date
        Await ParentCollection.PublishEventOfferEmailAsync(Me)
        Return Reply
    End Function

#End Region


#End Region

#Region "Complex View Model Methods"
    Protected Overrides Sub InitLookupViewModel()
        ' A new lookup view model is created with a new LKEventDelegateModel and replaces any
        ' lookup view model assigned earlier.
        Dim LKViewModel As New LKEventDelegateViewModel With {.LKEventDelegateModel = New LKEventDelegateModel}
        Me.LKViewModel = LKViewModel
    End Sub

    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        If LKViewModel IsNot Nothing Then

        End If
        ' This method completes with True in every case.
        Return Await Task.FromResult(True)
    End Function
#End Region
#Region "Lookup View Models"
#Region "Bursary1_BursaryLK"
    <VSEditor("tblBursary", "BursaryDsc", MaxLength:=50)>
    Public ReadOnly Property Bursary1_BursaryDsc As String
        Get
            ' Design mode returns fixed text. Otherwise the value is Bursary1_BursaryLK's
            ' description, or Nothing when that lookup is not set.
            If IsDesignMode Then
                Return "(BursaryDsc Value)"
            Else
                Return Bursary1_BursaryLK?.BursaryDsc
            End If
        End Get
    End Property

    Public ReadOnly Property Bursary1_BursaryDsc_Label As String
        Get
            Dim UserDefinedLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(Bursary1_BursaryDsc), UserDefinedLabel) Then Return UserDefinedLabel
            ' The language key BursaryDsc is shared with Bursary2, while the user label key
            ' differs per property, so users can relabel each bursary separately.
            Return XperiosLanguage.GetLanguageString("BursaryDsc", "Bursary")
        End Get
    End Property

    Public ReadOnly Property Bursary1_BursaryDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Bursary1_BursaryDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case UserInterfaceEnums.ViewModeEnum.Display
                            ' In Display mode an empty description hides the field, and because VB
                            ' string comparison treats Nothing as equal to "", a missing lookup
                            ' hides it too. Example: Bursary1_BursaryLK is Nothing, so Nothing =
                            ' "" is True and False is returned. Every other view mode shows the
                            ' field.
                            Return If(Bursary1_BursaryDsc = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property Bursary1_Archive_Label As String
        Get
            Dim UserDefinedLabel As String = ""
            ' The user label and visibility checks for the archive field both use the literal key
            ' "Bursary1_Archive"; the language key Archive is shared with Bursary2.
            If Me.UserGetLabelDsc("Bursary1_Archive", UserDefinedLabel) Then Return UserDefinedLabel
            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property

    Public ReadOnly Property Bursary1_Archive_Visible As Boolean
        Get
            ' Hide gives False and Show gives True. With Notspecified the field is shown in every
            ' view mode, and any other result hides it.
            Select Case Me.UserCodeCheckVisibility("Bursary1_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case UserInterfaceEnums.ViewModeEnum.Display

                        Case Else

                    End Select
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region
#Region "Bursary2_BursaryLK"
    <VSEditor("tblBursary", "BursaryDsc", MaxLength:=50)>
    Public ReadOnly Property Bursary2_BursaryDsc As String
        Get
            If IsDesignMode Then
                Return "(BursaryDsc Value)"
            Else
                ' Design mode returns fixed text. Otherwise the value is Bursary2_BursaryLK's
                ' description, or Nothing when that lookup is not set.
                Return Bursary2_BursaryLK?.BursaryDsc
            End If
        End Get
    End Property

    Public ReadOnly Property Bursary2_BursaryDsc_Label As String
        Get
            Dim UserDefinedLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(Bursary2_BursaryDsc), UserDefinedLabel) Then Return UserDefinedLabel
            Return XperiosLanguage.GetLanguageString("BursaryDsc", "Bursary")
        End Get
    End Property

    Public ReadOnly Property Bursary2_BursaryDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Bursary2_BursaryDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case UserInterfaceEnums.ViewModeEnum.Display
                            ' Same rule as Bursary1: in Display mode a Nothing or empty
                            ' description hides the field, and other modes show it.
                            Return If(Bursary2_BursaryDsc = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property Bursary2_Archive_Label As String
        Get
            Dim UserDefinedLabel As String = ""
            ' The user label key for this archive field is the literal "Bursary2_Archive",
            ' separate from the Bursary1 key.
            If Me.UserGetLabelDsc("Bursary2_Archive", UserDefinedLabel) Then Return UserDefinedLabel
            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property

    Public ReadOnly Property Bursary2_Archive_Visible As Boolean
        Get
            ' As for Bursary1_Archive, the field is visible unless user code returns Hide or an
            ' unrecognised result.
            Select Case Me.UserCodeCheckVisibility("Bursary2_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case UserInterfaceEnums.ViewModeEnum.Display

                        Case Else

                    End Select
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region
#End Region
#Region "Field View Models"
#Region "Booker_Contact"


#End Region

#End Region

#Region "Pupil activity members"

    ''' <summary>
    ''' Same three status codes as the other pupil activities: active, change requested and leave requested.
    ''' </summary>
    Public Overrides Function AllowWithdrawal() As Boolean
        ' Example: Status "C" or "I" returns False. A Status of Nothing compares unequal to all
        ' three codes and also returns False.
        Return (Status = "A" OrElse Status = "M" OrElse Status = "R")
    End Function

    Public Overrides ReadOnly Property StatusIcon As String
        Get
            ' The icon name is the same for every status; only the colour and the tooltip vary.
            Return "TransferNone"
        End Get
    End Property

    Public Overrides ReadOnly Property StatusIconColor As TortenixCoreEnums.StandardColoursEnum
        Get
            ' Status A with a finish date counts as withdrawn and shares Cyan with cancelled (C); keep in
            ' step with StatusIconToolTip.
            Select Case Me.Status
                Case "A"
                    ' An active delegate that has a finish date is treated as withdrawn.
                    If Me.FinishDate.HasValue Then
                        Return TortenixCoreEnums.StandardColoursEnum.Cyan
                    Else
                        Return TortenixCoreEnums.StandardColoursEnum.Blue
                    End If
                Case "C"
                    Return TortenixCoreEnums.StandardColoursEnum.Cyan
                ' M and R share the yellow colour but get different tooltips.
                Case "M", "R"
                    Return TortenixCoreEnums.StandardColoursEnum.Yellow
                Case Else
                    Return TortenixCoreEnums.StandardColoursEnum.Blue
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property StatusIconToolTip As String
        Get
            Select Case Me.Status
                ' Example: Status A with FinishDate set gives "Withdrawn", matching the Cyan
                ' colour from StatusIconColor.
                Case "A"
                    If Me.FinishDate.HasValue Then
                        Return "Withdrawn"
                    Else
                        Return "Active"
                    End If
                Case "C"
                    Return "Cancelled"
                Case "M"
                    Return "Modification Requested"
                Case "R"
                    Return "Requested Cancellation"
                Case Else
                    ' A status without a case of its own, such as I, gets no tooltip text even
                    ' though StatusIconColor still gives it blue.
                    Return String.Empty
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property ActivityDsc As String
        Get
            ' Under an event parent the description is empty; elsewhere it is the event's description.
            If Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.ParentViewModelIsEvent Then
                Return ""
            End If
            ' A Nothing collection takes this branch as well. A missing lookup view model makes
            ' the null-conditional return Nothing.
            Return Me.LKEventDelegateViewModel?.EventDsc
        End Get
    End Property

    Public Overrides ReadOnly Property ActivityDate As Date
        Get
            ' Each status picks its own date: C the finish date, R the leave request date, M the change
            ' request date; any other status the application date.
            Select Case Me.Status
                Case "C"
                    Return Me.FinishDate.Value
                Case "R"
                    Return Me.LeaveRequestDate.Value
                Case "M"
                    Return Me.ChangeRequestDate.Value
                Case Else
                    Return Me.ApplicationDateTime
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The delegate's service type is its event's, looked up in the service types the collection (or this
    ''' view model) holds.
    ''' </summary>
    Protected Friend Overrides ReadOnly Property LKServiceTypeViewModel As LKServiceTypeViewModel
        Get
            ' The collection's list is used whenever a collection exists, even when this view
            ' model holds its own ServiceTypeLK.
            Dim List As List(Of LKServiceTypeViewModel) = If(ParentCollection IsNot Nothing, ParentCollection.ServiceTypeLK, ServiceTypeLK)
            If List Is Nothing Then Return Nothing
            ' FirstOrDefault gives Nothing when no service type's ID matches EventID_ServiceType.
            Return List.FirstOrDefault(Function(x) x.ID = EventID_ServiceType)
        End Get
    End Property

    Protected Friend Overrides Async Function CalculateValuesAsync(AcademicYearTerm As Guid?) As Task(Of ServerObjectReplyContext(Of CalculationOutput))
        Return New ServerObjectReplyContext(Of CalculationOutput)
    End Function

    Public Overrides Async Function EnsurePupilActivityItemLoadedAsync() As Task(Of ServerReplyContext)
        ' An item that is already loaded returns a new reply without a server call.
        If Me.ItemModel IsNot Nothing Then
            Return New ServerReplyContext
        End If
        ' The load goes through EnsureItemLoadedAsync, the same path the offer and invite actions
        ' use.
        Dim ServerReply = Await EnsureItemLoadedAsync()
        If ServerReply.Success = False Then
            ' A failure is shown to the user with the reply's error context and is still returned
            ' to the caller.
            DisplayErrorMessage("LoadAsync Event Delegate", ServerReply.ErrorContext)
        Else
            ' The parent collection's lookups are loaded only after a successful load.
            Await ParentCollection.LoadLookupsAsync
        End If
        Return ServerReply
    End Function

#End Region

End Class
