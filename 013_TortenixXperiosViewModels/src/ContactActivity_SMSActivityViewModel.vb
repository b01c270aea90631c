' Wraps SMS activity records from the contact-activity data proxy in list view models for binding.
' GetItemsAsync fetches a reply from the proxy, and LoadListAsync rebuilds VmList by constructing
' one item per model; each item's constructor appends itself to VmList when attached. Items read
' and write their two counters straight through to the underlying model. They flag the model,
' themselves and the parent collection as modified, and expose label, tooltip and visibility
' properties resolved from user settings first and language strings second. An item's
' RootViewModel comes from its collection, so it is Nothing until a parent collection is assigned.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Public Class ContactActivity_SMSActivityViewModelCollection
    Inherits ListBaseViewModelCollection(Of ContactActivity_SMSActivityViewModel)


#Region "CollectionClass"
    ''' <summary>
    ''' Unlike the other constructor, this one sets no root or parent view model and leaves
    ''' ComplexViewModel as inherited.
    ''' </summary>
    Public Sub New()
        IsDependancyViewModel = False

        'The framework will only call initialise on ViewModels loaded via the bootstrapper
        'If you create a ViewModel dynamically (say a list item on screen) you must call
        'initialise manually
        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Root and parent are both assigned before InitialiseViewModel runs, and ComplexViewModel is
    ''' switched off.
    ''' </summary>
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel)
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        MyBase.ComplexViewModel = False
        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Outside design mode, the item constructor with Attach True already appends the new view
    ''' model to VmList, so no explicit add happens here; unlike LoadListAsync, this path does not
    ''' call InitialiseDataloadAsync on the item.
    ''' </summary>
    Public Function Add(ContactActivity_SMSActivityModel As ContactActivity_SMSActivityModel) As ContactActivity_SMSActivityViewModel
        'Used to load ViewModel from a Model
        Dim NewViewModel As New ContactActivity_SMSActivityViewModel(Me, True)
        NewViewModel.ItemModel = ContactActivity_SMSActivityModel

        Return NewViewModel
    End Function

#End Region

#Region "DataProxy Calls"
    Public Async Function GetItemsAsync() As Task(Of ServerModelListReplyContext(Of ContactActivity_SMSActivityModel))
        ' UseMaster is passed through to the proxy unchanged; the reply is loaded into VmList and
        ' then also returned so the caller can inspect Success and the raw model list.
        Dim ServerResponse = Await New ContactActivityProxy(UseMaster, False).SMSActivityAsync()

        'Retrieve collection from the Server
        Await LoadListAsync(ServerResponse)
        Return ServerResponse
    End Function

#End Region

#Region "Load Functions"

    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of ContactActivity_SMSActivityModel)) As Task
        'Do we have a list

        If ServerReply.Success Then
            'Clear the list so we don't duplicate the records
            VmList.Clear()
            ' On success the list is cleared before reloading, so calling GetItemsAsync twice
            ' replaces the items rather than appending; an empty ModelList leaves VmList empty,
            ' and on failure VmList keeps its previous items.
            For Each ContactActivity_SMSActivityModel In ServerReply.ModelList
                ' Attach True makes the constructor append the item to VmList, which is why the
                ' loop never adds it explicitly; the item is in the list before its model is
                ' assigned.
                Dim NewContactActivity_SMSActivityViewModel As New ContactActivity_SMSActivityViewModel(Me, True)
                NewContactActivity_SMSActivityViewModel.ItemModel = ContactActivity_SMSActivityModel
                ' Each item's data load is awaited before the next item is created, so items
                ' initialise one at a time in server order.
                Await NewContactActivity_SMSActivityViewModel.InitialiseDataloadAsync
            Next
            ' A single change notification for VmList is raised after the whole batch rather than
            ' per item.
            RaisePropertyChanged("VmList")
        End If

        ' Runs on both success and failure, so the current record is reset to the first item even
        ' when the server call failed and the old list was kept.
        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)

    End Function

#End Region

End Class


Public Class ContactActivity_SMSActivityViewModel
    Inherits ListItemBaseViewModel


#Region "Properties"

    ''' <summary>
    ''' DirectCast throws if ParentListCollection holds a different collection type; in design mode
    ''' it is Nothing, because the constructor skips assigning it there.
    ''' </summary>
    Public ReadOnly Property ParentCollection As ContactActivity_SMSActivityViewModelCollection
        Get
            Return DirectCast(ParentListCollection, ContactActivity_SMSActivityViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Typed view over ItemModelBase; the cast throws if the base holds a different model type.
    ''' </summary>
    Public Property ItemModel As ContactActivity_SMSActivityModel
        Get
            Return DirectCast(ItemModelBase, ContactActivity_SMSActivityModel)
        End Get
        Set(value As ContactActivity_SMSActivityModel)
            ItemModelBase = value
        End Set
    End Property

#Region "SMSCreditsUsed"
    <VSEditor("", "SMSCreditsUsed")>
    Public Property SMSCreditsUsed As Integer
        Get
            ' Design mode returns 1 without touching the model. With no model the Integer getter
            ' returns Nothing, which is 0, so a missing model and a zero count look the same to
            ' SMSCreditsUsed_Visible.
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.SMSCreditsUsed
        End Get
        Set(value As Integer)
            If ItemModel Is Nothing Then Return
            ' The old value is captured first so PropertyModified receives it. Only the change
            ' event depends on ChangePropertyValue's result; the model, this item and, when
            ' attached, the parent collection are marked modified on every set, even when the
            ' value is unchanged.
            Dim CurrentItem As Integer = ItemModel.SMSCreditsUsed
            If ChangePropertyValue(ItemModel.SMSCreditsUsed, value, "SMSCreditsUsed") Then RaisePropertyChanged("SMSCreditsUsed")
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("SMSCreditsUsed", CurrentItem, True)
        End Set
    End Property

    Public ReadOnly Property SMSCreditsUsed_Label As String
        Get
            Dim metadata As String = ""
            ' A user-defined label wins; otherwise the language string keyed SMSCreditsUsed is
            ' used, defaulting to the given text.
            If Not UserGetLabelDsc("SMSCreditsUsed", metadata) Then
                metadata = XperiosLanguage.GetLanguageString("SMSCreditsUsed", "SMSCredits Used")
            End If
            Return metadata
        End Get
    End Property

    Public ReadOnly Property SMSCreditsUsed_Visible As Boolean
        Get
            ' Explicit Hide or Show wins. With no setting, the field is hidden only in Report view
            ' when its value is 0: Report mode with 0 credits returns False, while Report mode
            ' with 5, or any other view mode with 0, returns True. Any other enum value falls
            ' through to False.
            Select Case UserCodeCheckVisibility("SMSCreditsUsed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Report AndAlso Me.SMSCreditsUsed = Nothing Then
                        Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property SMSCreditsUsed_ToolTip As String
        Get
            ' VB compares Nothing as equal to an empty string, so both a blank and a missing user
            ' tooltip fall back to the language string.
            Dim value As String = UserDefinedToolTip("SMSCreditsUsed")
            If value = "" Then value = XperiosLanguage.GetLanguageString("SMSCreditsUsed_ToolTip", "Enter SMSCredits Used")
            Return value
        End Get
    End Property

#End Region

#Region "SMSPurchased"
    <VSEditor("", "SMSPurchased")>
    Public Property SMSPurchased As Integer
        Get
            ' Same read rule as SMSCreditsUsed: 1 in design mode, 0 when there is no model.
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.SMSPurchased
        End Get
        Set(value As Integer)
            If ItemModel Is Nothing Then Return
            ' As with SMSCreditsUsed, the model, the item and an attached parent are marked
            ' modified on every set; only the change event is conditional.
            Dim CurrentItem As Integer = ItemModel.SMSPurchased
            If ChangePropertyValue(ItemModel.SMSPurchased, value, "SMSPurchased") Then RaisePropertyChanged("SMSPurchased")
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("SMSPurchased", CurrentItem, True)
        End Set
    End Property

    Public ReadOnly Property SMSPurchased_Label As String
        Get
            Dim metadata As String = ""
            If Not UserGetLabelDsc("SMSPurchased", metadata) Then
                metadata = XperiosLanguage.GetLanguageString("SMSPurchased", "SMSPurchased")
            End If
            Return metadata
        End Get
    End Property

    Public ReadOnly Property SMSPurchased_Visible As Boolean
        Get
            ' In Report view a purchased count of 0 is hidden unless user code returns Show.
            Select Case UserCodeCheckVisibility("SMSPurchased")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Report AndAlso Me.SMSPurchased = Nothing Then
                        Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property SMSPurchased_ToolTip As String
        Get
            Dim value As String = UserDefinedToolTip("SMSPurchased")
            If value = "" Then value = XperiosLanguage.GetLanguageString("SMSPurchased_ToolTip", "Enter SMSPurchased")
            Return value
        End Get
    End Property

#End Region

#End Region

    ''' <summary>
    ''' Delegates to the parent collection, so an item without one, as in design mode, reports
    ''' Nothing.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.RootViewModel
        End Get
    End Property

    Public Sub New(ParentCollection As ContactActivity_SMSActivityViewModelCollection, Attach As Boolean)
        ' Outside design mode the parent is stored and, if Attach is True, the item adds itself to
        ' the parent's VmList; Add and LoadListAsync rely on this and never add it again. In
        ' design mode no parent is set and nothing is added.
        If Not Bootstrapper.IsDesignMode Then
            Me.ParentListCollection = ParentCollection
            Me.Attached = Attach
            'If we want the Viewmodel/Model attached to the collection then add it now.
            If Attach Then Me.ParentCollection.VmList.Add(Me)
        End If
        ' Set in every mode, before InitialiseViewModel runs.
        ItemTypeDsc = "ContactActivity_SMSActivitys"


        'The framework will only call initialise on ViewModels loaded via the bootstrapper
        'If you create a ViewModel dynamically (say a list item on screen) you must call
        'initialise manually
        InitialiseViewModel()
    End Sub

End Class
