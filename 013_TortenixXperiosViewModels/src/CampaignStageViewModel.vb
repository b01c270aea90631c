Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Client

''' <summary>
''' View model for one CampaignStage record. Field values come from ItemModel once it is loaded,
''' and from the lookup view model before that. Each field also exposes a label, tooltip and
''' visibility that user code can override before the language defaults apply.
''' </summary>
Public Class CampaignStageViewModel
    Inherits ListModifyItemBaseViewModel


    '''<summary>
    ''' Gets the strongly typed parent view model collection
    '''</summary>
    Public ReadOnly Property ParentCollection() As CampaignStageViewModelCollection
        Get
            Return ParentListCollection
        End Get
    End Property

    '''<summary>
    ''' Gets or sets the strongly typed item model
    '''</summary>
    Public Property ItemModel() As Tortenix.Xperios.Models.CampaignStageModel
        Get
            Return ItemModelBase
        End Get
        Set(value As Tortenix.Xperios.Models.CampaignStageModel)
            ItemModelBase = value
        End Set
    End Property

    '''<summary>
    ''' Gets or sets the value of the Archive field
    ''' Getter and Setter accessing the LK record if ItemModel not decoded
    '''</summary>
    <VSEditor("tblCampaignStage", "Archive")>
    Public Property Archive() As Boolean

        Get
            ' In design mode every field getter returns a fixed sample value and reads neither
            ' the model nor the lookup record.
            If Bootstrapper.IsDesignMode Then Return False

            'Handles Normal, Lookup and Derived type requests
            ' always return data from the Master Model if it is not null
            If ItemModel IsNot Nothing Then
                Return ItemModel.Archive
            ElseIf LKCampaignStageViewModel IsNot Nothing Then
                Return LKCampaignStageViewModel.GetValue(Of Boolean)("Archive")
            End If

            ' Nothing converts to False for a Boolean, so with neither model nor lookup record
            ' the flag reads as False.
            Return Nothing
        End Get
        Set(value As Boolean)
            ' When ItemModel is Nothing the assignment is ignored. These properties only ever
            ' read the lookup record, never write it.
            Dim OldValue As Boolean

            'Handles Normal, Lookup and Derived type requests
            If ItemModel IsNot Nothing Then
                OldValue = ItemModel.Archive

                ' OldValue is read above, before ChangePropertyValue runs, so PropertyModified
                ' receives the value from before this assignment.
                If ChangePropertyValue(ItemModel.Archive, value, "Archive") Then
                    RaisePropertyChanged("Archive")
                End If

                ' These steps run even when ChangePropertyValue reports no change, so
                ' assigning the current value still marks the model, the item and any attached
                ' parent collection as modified.
                ItemModel.MarkAsModified()

                ' Only an item attached to the collection marks the collection as modified. A
                ' detached item changes only its own state.
                If Attached Then
                    ParentCollection.Modified = True
                End If

                Modified = True
                PropertyModified("Archive", OldValue, 1)
            End If
        End Set

    End Property

    '''<summary>
    ''' Gets the label displayed next to Archive
    '''</summary>
    Public ReadOnly Property Archive_Label() As String
        Get
            Dim Result As String = ""

            ' A False return means there is no user-defined label, and the text then comes
            ' from the language table keyed by the field name.
            If UserGetLabelDsc("Archive", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If

            Return Result
        End Get
    End Property

    '''<summary>
    ''' Gets Archive Visibility when used in Widget
    '''</summary>
    Public ReadOnly Property Archive_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In the Notspecified case this field is visible in every view mode. Only
                    ' CampaignStageDate and CampaignStageDsc also test for ViewOnly.
                    Dim ViewMode As TortenixCoreEnums.WidgetModeEnum = Me.ViewMode
                    Return True

            End Select

            ' This is reached only for a visibility value other than Hide, Show or
            ' Notspecified.
            Return False
        End Get
    End Property

    '''<summary>
    ''' Gets Archive Tooltip to display
    '''</summary>
    Public ReadOnly Property Archive_ToolTip() As String
        Get

            Dim Result As String = UserDefinedToolTip("Archive")

            ' This is also true when the user tooltip is Nothing, because VB string comparison
            ' treats Nothing as equal to "".
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("Archive_ToolTip", "Enter Archive")
            End If

            Return Result

        End Get
    End Property

    '''<summary>
    ''' Gets or sets the value of the Campaign field
    ''' Getter and Setter accessing the LK record if ItemModel not decoded
    '''</summary>
    <VSEditor("tblCampaignStage", "Campaign")>
    Public Property Campaign() As System.Guid

        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            'Handles Normal, Lookup and Derived type requests
            If ItemModel IsNot Nothing Then
                Return ItemModel.Campaign
            ElseIf LKCampaignStageViewModel IsNot Nothing Then
                'Return the record value
                Return LKCampaignStageViewModel.GetValue(Of System.Guid)("Campaign")
            End If

            ' Nothing for a Guid is Guid.Empty, so with neither model nor lookup record the id
            ' reads as all zeros.
            Return Nothing

        End Get
        Set(value As System.Guid)
            Dim OldValue As System.Guid

            'Handles Normal, Lookup and Derived type requests
            If ItemModel IsNot Nothing Then
                OldValue = ItemModel.Campaign

                If ChangePropertyValue(ItemModel.Campaign, value, "Campaign") Then
                    RaisePropertyChanged("Campaign")
                    ' Listeners of Campaign_CampaignLK are notified as well whenever the
                    ' campaign id changes.
                    RaisePropertyChanged("Campaign_CampaignLK")
                End If

                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If

                Modified = True
                PropertyModified("Campaign", OldValue, 1)
            End If

        End Set

    End Property

    '''<summary>
    ''' Gets the label displayed next to Campaign
    '''</summary>
    Public ReadOnly Property Campaign_Label() As String
        Get
            Dim Result As String = ""

            If UserGetLabelDsc("Campaign", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("Campaign", "Campaign")
            End If

            Return Result
        End Get
    End Property

    '''<summary>
    ''' Gets Campaign Visibility when used in Widget
    '''</summary>
    Public ReadOnly Property Campaign_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("Campaign")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim ViewMode As TortenixCoreEnums.WidgetModeEnum = Me.ViewMode
                    Return True

            End Select

            Return False
        End Get
    End Property

    '''<summary>
    ''' Gets Campaign Tooltip to display
    '''</summary>
    Public ReadOnly Property Campaign_ToolTip() As String
        Get

            Dim Result As String = UserDefinedToolTip("Campaign")

            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("Campaign_ToolTip", "Enter Campaign")
            End If

            Return Result

        End Get
    End Property

    '''<summary>
    ''' Gets or sets the value of the CampaignStage field
    ''' Getter and Setter accessing the LK record if ItemModel not decoded
    '''</summary>
    <VSEditor("tblCampaignStage", "CampaignStage")>
    Public Property CampaignStage() As System.Guid

        Get

            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            'Handles Normal, Lookup and Derived type requests
            If ItemModel IsNot Nothing Then
                ' The model calls this field CampaignStage, but the lookup record stores the
                ' same key under "ID".
                Return ItemModel.CampaignStage
            ElseIf LKCampaignStageViewModel IsNot Nothing Then
                'Return the record value
                Return LKCampaignStageViewModel.GetValue(Of System.Guid)("ID")
            End If

            Return Nothing

        End Get
        Set(value As System.Guid)
            Dim OldValue As System.Guid

            'Handles Normal, Lookup and Derived type requests
            If ItemModel IsNot Nothing Then
                OldValue = ItemModel.CampaignStage

                If ChangePropertyValue(ItemModel.CampaignStage, value, "CampaignStage") Then
                    RaisePropertyChanged("CampaignStage")
                End If

                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If

                Modified = True
                PropertyModified("CampaignStage", OldValue, 1)
            End If

        End Set

    End Property

    '''<summary>
    ''' Gets the label displayed next to CampaignStage
    '''</summary>
    Public ReadOnly Property CampaignStage_Label() As String
        Get
            Dim Result As String = ""

            If UserGetLabelDsc("CampaignStage", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("CampaignStage", "Campaign Stage")
            End If

            Return Result
        End Get
    End Property

    '''<summary>
    ''' Gets CampaignStage Visibility when used in Widget
    '''</summary>
    Public ReadOnly Property CampaignStage_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("CampaignStage")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim ViewMode As TortenixCoreEnums.WidgetModeEnum = Me.ViewMode
                    Return True

            End Select

            Return False
        End Get
    End Property

    '''<summary>
    ''' Gets CampaignStage Tooltip to display
    '''</summary>
    Public ReadOnly Property CampaignStage_ToolTip() As String
        Get

            Dim Result As String = UserDefinedToolTip("CampaignStage")

            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("CampaignStage_ToolTip", "Enter Campaign Stage")
            End If

            Return Result

        End Get
    End Property

    '''<summary>
    ''' Formats the value of the field CampaignStageDate to a string
    '''</summary>
    Public ReadOnly Property CampaignStageDate_Formatted() As String
        Get
            Dim Result As String = ""

            If UserGetFormattedValue("CampaignStageDate", Result) = False Then
                ' The month name follows the current UI culture. For example, 5 March 2024
                ' gives "05-Mar-24" under an English culture, and an unset date gives
                ' "01-Jan-01".
                Result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", CampaignStageDate)
            End If

            Return Result
        End Get
    End Property

    '''<summary>
    ''' Gets or sets the value of the CampaignStageDate field
    ''' Getter and Setter accessing the LK record if ItemModel not decoded
    '''</summary>
    <VSEditor("tblCampaignStage", "CampaignStageDate")>
    Public Property CampaignStageDate() As Date

        Get

            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")

            'Handles Normal, Lookup and Derived type requests
            If ItemModel IsNot Nothing Then
                Return ItemModel.CampaignStageDate
            ElseIf LKCampaignStageViewModel IsNot Nothing Then
                'Return the record value
                Return LKCampaignStageViewModel.GetValue(Of Date)("CampaignStageDate")
            End If

            ' Nothing for a Date is 1 Jan 0001 00:00. CampaignStageDate_Visible treats that
            ' same value as unset.
            Return Nothing

        End Get
        Set(value As Date)
            Dim OldValue As Date

            'Handles Normal, Lookup and Derived type requests
            If ItemModel IsNot Nothing Then
                OldValue = ItemModel.CampaignStageDate

                If ChangePropertyValue(ItemModel.CampaignStageDate, value, "CampaignStageDate") Then
                    RaisePropertyChanged("CampaignStageDate")
                    ' The formatted text is derived from the date, so its listeners are
                    ' notified together with it.
                    RaisePropertyChanged("CampaignStageDate_Formatted")
                End If

                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If

                Modified = True
                PropertyModified("CampaignStageDate", OldValue, 1)
            End If

        End Set

    End Property

    '''<summary>
    ''' Gets the label displayed next to CampaignStageDate
    '''</summary>
    Public ReadOnly Property CampaignStageDate_Label() As String
        Get
            Dim Result As String = ""

            If UserGetLabelDsc("CampaignStageDate", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("CampaignStageDate", "Campaign Stage Date")
            End If

            Return Result
        End Get
    End Property

    '''<summary>
    ''' Gets CampaignStageDate Visibility when used in Widget
    '''</summary>
    Public ReadOnly Property CampaignStageDate_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("CampaignStageDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim ViewMode As TortenixCoreEnums.WidgetModeEnum = Me.ViewMode

                    If ViewMode = TortenixCoreEnums.WidgetModeEnum.ViewOnly Then
                        ' Comparing a Date to Nothing compares it with 1 Jan 0001 00:00, so in
                        ' ViewOnly mode an unset date hides the field. In design mode the
                        ' getter returns 1 Jan 2000, so the field stays visible.
                        If CampaignStageDate = Nothing Then
                            Return False
                        End If
                    End If

                    Return True

            End Select

            Return False
        End Get
    End Property

    '''<summary>
    ''' Gets CampaignStageDate Tooltip to display
    '''</summary>
    Public ReadOnly Property CampaignStageDate_ToolTip() As String
        Get

            Dim Result As String = UserDefinedToolTip("CampaignStageDate")

            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("CampaignStageDate_ToolTip", "Enter Campaign Stage Date")
            End If

            Return Result

        End Get
    End Property

    '''<summary>
    ''' Gets or sets the value of the CampaignStageDsc field
    ''' Getter and Setter accessing the LK record if ItemModel not decoded
    '''</summary>
    <VSEditor("tblCampaignStage", "CampaignStageDsc", MaxLength:=100)>
    Public Property CampaignStageDsc() As String

        Get
            If Bootstrapper.IsDesignMode Then Return "(CampaignStageDsc Value)"

            'Handles Normal, Lookup and Derived type requests
            If ItemModel IsNot Nothing Then
                Return ItemModel.CampaignStageDsc
            ElseIf LKCampaignStageViewModel IsNot Nothing Then
                'Return the record value
                Return LKCampaignStageViewModel.GetValue(Of String)("CampaignStageDsc")
            End If

            ' With neither source the description is Nothing, not "".
            Return Nothing

        End Get
        Set(value As String)
            Dim OldValue As String

            ' A Nothing value is dropped here. The description keeps its old value and nothing
            ' is marked as modified. An empty string is still applied.
            If value IsNot Nothing Then
                'Handles Normal, Lookup and Derived type requests
                If ItemModel IsNot Nothing Then
                    OldValue = ItemModel.CampaignStageDsc

                    If ChangePropertyValue(ItemModel.CampaignStageDsc, value, "CampaignStageDsc") Then
                        RaisePropertyChanged("CampaignStageDsc")
                    End If

                    ItemModel.MarkAsModified()

                    If Attached Then
                        ParentCollection.Modified = True
                    End If

                    Modified = True
                    PropertyModified("CampaignStageDsc", OldValue, 1)
                End If
            End If

        End Set

    End Property

    '''<summary>
    ''' Gets the label displayed next to CampaignStageDsc
    '''</summary>
    Public ReadOnly Property CampaignStageDsc_Label() As String
        Get
            Dim Result As String = ""

            If UserGetLabelDsc("CampaignStageDsc", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("CampaignStageDsc", "Campaign Stage")
            End If

            Return Result
        End Get
    End Property

    '''<summary>
    ''' Gets CampaignStageDsc Visibility when used in Widget
    '''</summary>
    Public ReadOnly Property CampaignStageDsc_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("CampaignStageDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim ViewMode As TortenixCoreEnums.WidgetModeEnum = Me.ViewMode

                    If ViewMode = TortenixCoreEnums.WidgetModeEnum.ViewOnly Then
                        ' In VB, Nothing = "" is True, so in ViewOnly mode a missing
                        ' description hides the field just as an empty one does.
                        If CampaignStageDsc = "" Then
                            Return False
                        End If
                    End If

                    Return True

            End Select

            Return False
        End Get
    End Property

    '''<summary>
    ''' Gets CampaignStageDsc Tooltip to display
    '''</summary>
    Public ReadOnly Property CampaignStageDsc_ToolTip() As String
        Get

            Dim Result As String = UserDefinedToolTip("CampaignStageDsc")

            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("CampaignStageDsc_ToolTip", "Enter Campaign Stage")
            End If

            Return Result

        End Get
    End Property

    '''<summary>
    ''' Gets the strongly typed ViewModel of the Lookup record
    ''' </summary>
    Public ReadOnly Property LKCampaignStageViewModel() As LKCampaignStageViewModel
        Get
            Return LKViewModel
        End Get
    End Property

    '''<summary>
    ''' Gets the root viewmodel containing this item
    ''' Returns Nothing in LKVm Mode
    '''</summary>
    Public Overrides ReadOnly Property RootViewModel() As IUpdateableViewModel

        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            End If

            Return ParentCollection.RootViewModel
        End Get
    End Property

    ''' <summary>
    ''' ParentCollection may be Nothing for a standalone or lookup item. Attach = True needs a
    ''' collection, because the item adds itself to that collection's VmList.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As CampaignStageViewModelCollection, ByVal Attach As Boolean, ByVal ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ByVal ComplexViewModel As Boolean = False)
        Me.ParentListCollection = ParentCollection
        Me.ParentViewModel = If(ParentCollection Is Nothing, Nothing, ParentCollection.ParentViewModel)
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel

        If Attach Then
            'Add ourselves into the parent collection list
            Me.ParentCollection.VmList.Add(Me)
        End If

        ItemTypeDsc = "CampaignStages"

        ' InitialiseViewModel runs last, after the parent, model, lookup view model, flags and
        ' ItemTypeDsc have been assigned.
        InitialiseViewModel()

    End Sub

    ''' <summary>
    ''' Supplies an empty lookup view model with a new LKCampaignStageModel, so the field
    ''' getters have a lookup source when ItemModel is Nothing.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        Dim LKVm As New Xperios.ViewModels.LKCampaignStageViewModel

        LKVm.LKCampaignStageModel = New LKCampaignStageModel

        LKViewModel = LKVm
    End Sub

    ''' <summary>
    ''' Once ItemModel is set this returns a new reply without a server call. Otherwise it loads
    ''' by CampaignStage, which is then read from the lookup record's ID.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        If ItemModel IsNot Nothing Then
            Return New ServerReplyContext()
        End If

        Dim response = Await GetItemAsync()

        Return response
    End Function

    Public Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The ID is CampaignStage, taken from ItemModel when loaded and from the lookup record
        ' otherwise. With neither, it is Guid.Empty.
        Return Await GetItemAsync(CampaignStage, IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(ByVal ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Dim ServerReply As ServerModelReplyContext(Of CampaignStageModel)

        Me.IncludeDependantsMask = IncludeDependantsMask

        ' ''' As the ViewModel is responsible for it's own childrens addition and deletion
        ' ''' Synchronisation of any new children is best done prior to the item being retrieved in case the item itself relies upon the new child items.
        ' ''' Note - This may cause an extra roundtrip to the server if there are no pending unsynced updates.
        If Not Await UpdateRequiredAsync() Then
            Return New ServerReplyContext()
        End If

        ' ''' LK List ViewModels require its parent to be loaded to access the current user context
        ' ''' Thus to get a filtered list a GetItem must always be issued on the parent list
        ' ''' As it is assumed that the LK VM will connect to the same database as the parent, the listviewmodel
        ' ''' can be used to get its ParentViewModels CurrentUser context after a Lookup record has been selected

        ' ''' We need to load child lookups prior to the item as the item itself may be linked to the child lookups
        If Me.ParentCollection Is Nothing Then
            ' Only an item without a parent collection loads its own lookups here. Items
            ' inside a collection skip this step.
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        BeforeGetItem()

        'Get the Model from the database
        ServerReply = Await New CampaignStageProxy(UseMaster, False).GetCampaignStageModelAsync(ID)

        If ServerReply.Success Then
            ' A successful call that returns no model is turned into a failure with a
            ' not-found message, so callers only need to check Success.
            If ServerReply.Model Is Nothing Then
                ServerReply.ResultInformation = ""
                ServerReply.Success = False
                ServerReply.ErrorContext = New ErrorContext(String.Format("CampaignStage with ID {0} not found", ID), "", "")

                Return ServerReply.ToServerReplyContext()
            End If

            'Assign the ModelRecord to the Models property
            Me.ItemModel = ServerReply.Model

            ' Linked tables and the after-get step run only once ItemModel holds the loaded
            ' record.
            Await LoadLinkedTablesAsync()

            ' Modified is reset only after AfterGetItemAsync, so changes made there do not
            ' leave the freshly loaded item marked as modified.
            Await AfterGetItemAsync()

            'Set modified to false as it is set to true during setting of the LK properties
            Me.Modified = False
        End If

        Return ServerReply.ToServerReplyContext()

    End Function

    ''' <summary>
    ''' Like LoadLinkedTablesAsync, this returns a new reply without contacting the server.
    ''' </summary>
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)

        Return Await Task.FromResult(New ServerReplyContext)

    End Function

    ''' <summary>
    ''' CampaignStage has no linked tables, so this returns a new reply without contacting the
    ''' server.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)

        Return Await Task.FromResult(New ServerReplyContext)

    End Function

    ''' <summary>
    ''' The steps run in order: user code before the update, the server update, then user code
    ''' after it. The first failed reply stops the chain and is returned with Modified
    ''' unchanged. Only a full success clears Modified and syncs the local lookup copy. The
    ''' result of that sync is not part of the returned reply.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim reply As ServerReplyContext
        Dim SpDoopProxy As CampaignStageProxy

        reply = Await BeforeUpdateUserCodeAsync()

        If reply.Success Then
            SpDoopProxy = New CampaignStageProxy(UseMaster, False)

            reply = Await SpDoopProxy.UpdateCampaignStageModelAsync(ItemModel)

            If reply.Success Then
                reply = Await AfterUpdateUserCodeAsync()

                If reply.Success Then
                    Modified = False

                    Await UpdateLKDataAsync(SpDoopProxy)
                End If
            End If
        End If

        Return reply

    End Function

    ''' <summary>
    ''' ItemModel must be set. An added or modified record is copied field by field into a new
    ''' CampaignStageModel and sent to the local copy. A deleted record is removed there by its
    ''' ID. A record that is neither is left alone.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(CampaignStageProxy As CampaignStageProxy) As Task
        If ItemModel.WasAddedOrModified() Then
            Dim LKVm As New CampaignStageModel

            LKVm.CampaignStage = Me.CampaignStage
            LKVm.CampaignStageDsc = Me.CampaignStageDsc
            LKVm.Campaign = Me.Campaign
            LKVm.CampaignStageDate = Me.CampaignStageDate
            LKVm.Archive = Me.Archive

            Await CampaignStageProxy.UpdateCampaignStageToSyncAsync(True, LKVm)
        ElseIf ItemModel.WasDeleted() Then
            Await CampaignStageProxy.DeleteCampaignStageToSyncAsync(True, Me.CampaignStage)
        End If
    End Function

    ''' <summary>
    ''' This record has no lookups to load, so this only marks them as loaded and reports
    ''' success.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        LookupsLoaded = True

        Return Await Task.FromResult(True)

    End Function

End Class
