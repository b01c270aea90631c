' Presents one disability record on a record-card screen, giving each field a value property plus
' label, visibility and tooltip properties that fall back to built-in text when user settings
' supply none. Field getters read the full ItemModel when it is loaded and otherwise the lighter
' lookup view model. GetItem fetches the record through DisabilityProxy, and Save runs user hooks
' around the server update. Save then calls UpdateLKData, which copies the saved values to the
' sync store and keeps any open disability lookup collection in step. The base-class hooks for
' lookups, dependency lists and linked tables are no-ops here.
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy

''' <summary>
''' Record-card view model for a DisabilityModel, relying on the base class for ItemModel,
''' LKViewModel, change tracking and user customisation lookups.
''' </summary>
Public Class DisabilityViewModel
    Inherits RecordCardBaseViewModel(Of DisabilityModel)

#Region "Properties"
    ''' <summary>
    ''' The getter tries design mode first, then the loaded ItemModel, then the "ID" column of the
    ''' lookup view model, and otherwise returns the type's default. The setter writes to ItemModel,
    ''' so ItemModel must be loaded before any assignment.
    ''' </summary>
    <VSEditor("tblDisability", "Disability")>
    Public Property [Disability]() As Guid
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Not Me.ItemModel Is Nothing Then
                Return Me.ItemModel.Disability
            ElseIf Not Me.LKDisabilityViewModel Is Nothing Then
                Return Me.LKDisabilityViewModel.GetValue(Of Guid)("ID")
            End If
            Return Nothing
        End Get
        Set(value As Guid)
            ' The old value is captured before ChangePropertyValue runs so PropertyModified
            ' receives the pre-change value; PropertyModified is called even when no change was
            ' reported.
            Dim old As Guid = Me.ItemModel.Disability
            If Me.ChangePropertyValue(Me.ItemModel.Disability, value, "Disability") Then RaisePropertyChanged("Disability")
            Me.PropertyModified(Of Guid)("Disability", old)
        End Set
    End Property

    Public ReadOnly Property Disability_Label() As String
        Get
            Dim LabelTxt As String = ""
            ' UserGetLabelDsc fills LabelTxt and returns True only when the user has defined a
            ' caption; otherwise GetTextString supplies the caption from the field key and a
            ' default text.
            If UserGetLabelDsc("Disability", LabelTxt) = False Then
                LabelTxt = GetTextString("Disability", "Disability")
            End If
            Return LabelTxt
        End Get
    End Property

    Public ReadOnly Property Disability_Visible() As Boolean
        Get
            ' Maps the user visibility setting: No hides the field, Yes and YesNo show it, and any
            ' other value hides it.
            Select Case UserCodeCheckVisibility("Disability")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.YesNo
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.FilterEdit Then
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Disability_ToolTip() As String
        Get
            ' An empty user-defined tooltip falls back to the fixed prompt text.
            Dim LabelTxt As String = Me.UserDefinedToolTip("Disability")
            If LabelTxt = "" Then
                LabelTxt = "Enter Disability"
            End If
            Return LabelTxt
        End Get
    End Property
    ''' <summary>
    ''' The editor attribute limits this description to 30 characters.
    ''' </summary>
    <VSEditor("tblDisability", "DisabilityDsc", MaxLength:=30)>
    Public Property [DisabilityDsc]() As String
        Get
            If IsDesignMode Then Return "(DisabilityDsc Value)"
            If Not Me.ItemModel Is Nothing Then
                Return Me.ItemModel.DisabilityDsc
            ElseIf Not Me.LKDisabilityViewModel Is Nothing Then
                Return Me.LKDisabilityViewModel.GetValue(Of String)("DisabilityDsc")
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored, so the stored text and the modified state stay as they
            ' were.
            If value Is Nothing Then Exit Property
            Dim old As String = Me.ItemModel.DisabilityDsc
            If Me.ChangePropertyValue(Me.ItemModel.DisabilityDsc, value, "DisabilityDsc") Then RaisePropertyChanged("DisabilityDsc")
            Me.PropertyModified(Of String)("DisabilityDsc", old)
        End Set
    End Property

    Public ReadOnly Property DisabilityDsc_Label() As String
        Get
            Dim LabelTxt As String = ""
            If UserGetLabelDsc("DisabilityDsc", LabelTxt) = False Then
                LabelTxt = GetTextString("DisabilityDsc", "Disability")
            End If
            Return LabelTxt
        End Get
    End Property

    Public ReadOnly Property DisabilityDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DisabilityDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                ' Under YesNo, FilterEdit mode hides the description while it is empty and shows
                ' it once it has text; every other view mode shows it. A getter result of Nothing
                ' compares equal to "" in VB, so it also hides the field.
                Case TortenixCoreEnums.CheckVisibilityEnum.YesNo
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.FilterEdit Then
                        If DisabilityDsc = "" Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DisabilityDsc_ToolTip() As String
        Get
            Dim LabelTxt As String = Me.UserDefinedToolTip("DisabilityDsc")
            If LabelTxt = "" Then
                LabelTxt = "Enter DisabilityDsc"
            End If
            Return LabelTxt
        End Get
    End Property
    <VSEditor("tblDisability", "RequiresAdditionalNotes")>
    Public Property [RequiresAdditionalNotes]() As Boolean
        Get
            If IsDesignMode Then Return False
            If Not Me.ItemModel Is Nothing Then
                Return Me.ItemModel.RequiresAdditionalNotes
            ElseIf Not Me.LKDisabilityViewModel Is Nothing Then
                Return Me.LKDisabilityViewModel.GetValue(Of Boolean)("RequiresAdditionalNotes")
            End If
            ' Returning Nothing from a Boolean property yields False.
            Return Nothing
        End Get
        Set(value As Boolean)
            Dim old As Boolean = Me.ItemModel.RequiresAdditionalNotes
            If Me.ChangePropertyValue(Me.ItemModel.RequiresAdditionalNotes, value, "RequiresAdditionalNotes") Then RaisePropertyChanged("RequiresAdditionalNotes")
            Me.PropertyModified(Of Boolean)("RequiresAdditionalNotes", old)
        End Set
    End Property

    Public ReadOnly Property RequiresAdditionalNotes_Label() As String
        Get
            Dim LabelTxt As String = ""
            If UserGetLabelDsc("RequiresAdditionalNotes", LabelTxt) = False Then
                LabelTxt = GetTextString("RequiresAdditionalNotes", "Requires Additional Notes")
            End If
            Return LabelTxt
        End Get
    End Property

    Public ReadOnly Property RequiresAdditionalNotes_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("RequiresAdditionalNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.YesNo
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.FilterEdit Then
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property RequiresAdditionalNotes_ToolTip() As String
        Get
            Dim LabelTxt As String = Me.UserDefinedToolTip("RequiresAdditionalNotes")
            If LabelTxt = "" Then
                LabelTxt = "Enter RequiresAdditionalNotes"
            End If
            Return LabelTxt
        End Get
    End Property

    ''' <summary>
    ''' The abbreviation comes from the user value first; if that is empty it is derived from
    ''' DisplayName when no lookup view model exists, or taken from the lookup view model's
    ''' abbreviation.
    ''' </summary>
    Public ReadOnly Property [AbbrvDsc]() As String
        Get
            If IsDesignMode Then Return "AB"
            Dim AbrvStr As String = GetAbbrv()
            If AbrvStr = "" Then
                If Me.LKViewModel Is Nothing Then
                    AbrvStr = GetAbbreviation([DisplayName])
                Else
                    AbrvStr = Me.LKViewModel.AbbrvDsc
                End If
            End If
            Return AbrvStr
        End Get
    End Property


    ''' <summary>
    ''' A user-supplied display name wins. Without one and without a lookup view model the
    ''' description is used, and a newly added record with no description shows "Adding New Record".
    ''' With a lookup view model its DisplayName is used instead.
    ''' </summary>
    Public ReadOnly Property [DisplayName]() As String
        Get
            Dim DataStr As String = GetDisplayName()
            If DataStr = "" Then
                If Me.LKViewModel Is Nothing Then
                    ' IIf turns a Nothing description into "" so the following empty-string test
                    ' and the returned text never carry Nothing.
                    DataStr = IIf(Me.DisabilityDsc Is Nothing, "", Me.DisabilityDsc)
                    If DataStr = "" AndAlso Not Me.ItemModel Is Nothing AndAlso Me.ItemModel.IsAdded Then
                        DataStr = "Adding New Record"
                    End If
                Else
                    DataStr = Me.LKViewModel.DisplayName
                End If
            End If
            Return DataStr
        End Get
    End Property

    ''' <summary>
    ''' A user width is used only when positive; for example 1024 gives 1024, while 0 or a negative
    ''' value gives the 800 default.
    ''' </summary>
    Public ReadOnly Property FormWidth() As Integer
        Get
            If Me.UserGetFormWidth > 0 Then
                Return Me.UserGetFormWidth
            End If
            Return 800
        End Get
    End Property

    ''' <summary>
    ''' The same rule applies to height: a positive user height wins, otherwise the result is 320.
    ''' </summary>
    Public ReadOnly Property FormHeight() As Integer
        Get
            If Me.UserGetFormHeight > 0 Then
                Return Me.UserGetFormHeight
            End If
            Return 320
        End Get
    End Property

#End Region

    Private Property vmLK() As ObservableCollection(Of ILKDisabilityViewModel)

    ''' <summary>
    ''' Casts the base LKViewModel to the disability type; a Nothing lookup gives Nothing, and a
    ''' lookup of another type makes CType throw.
    ''' </summary>
    Public ReadOnly Property LKDisabilityViewModel As LKDisabilityViewModel
        Get
            Return CType(Me.LKViewModel, LKDisabilityViewModel)
        End Get
    End Property

#Region "Constructors"
    ''' <summary>
    ''' Parameterless constructor used by the design-mode factory below.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' When no separate ViewModel is passed, the parent record card also serves as ParentViewModel.
    ''' </summary>
    Public Sub New(ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ViewModel As ICommonViewModel = Nothing)
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
        If ViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ViewModel
        End If
    End Sub

    ''' <summary>
    ''' There are no lookup values to set, so this always reports success.
    ''' </summary>
    Protected Overrides Function SetLookupValues() As Boolean
        Dim ok As Boolean = True
        Return ok
    End Function

    Protected Overrides Sub ClearDependencyLists()
        'Clear any dependant lists here
    End Sub

    Protected Overrides Sub LoadLinkedTables()
        'Load any provider models here
    End Sub

#End Region

    ''' <summary>
    ''' Routing the ID through the Disability setter keeps change tracking and notifications, so
    ''' ItemModel must already exist.
    ''' </summary>
    Public Overrides Sub SetRecordID(ID As Guid)
        [Disability] = ID
    End Sub

    ''' <summary>
    ''' Builds an instance with empty item and lookup models for design-time binding.
    ''' </summary>
    Public Shared ReadOnly Property DisabilityViewModel_DesignMode() As DisabilityViewModel
        Get
            Dim vm As New DisabilityViewModel()
            vm.ItemModel = New DisabilityModel
            vm.LKViewModel = New LKDisabilityViewModel With {.LKDisabilityModel = New LKDisabilityModel}
            Return vm
        End Get
    End Property

    'Get Item by ID
    Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Stores the requested ID first because the parameterless overload fetches by Me.ID.
        Me.ID = ID
        Return Await Me.GetItem(IncludeDependantsMask)
    End Function

    'Get Provider Model Method
    Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        'Do these things before the Provider Model get if necessary
        If Me.UpdateRequired() = False Then Return New ServerReplyContext()
        ' When UpdateRequired is False the method has already returned a blank reply without
        ' loading anything. Otherwise lookups load before BeforeGetItem and the server fetch.
        Me.LookupsLoaded = Await Me.LoadLookups()
        BeforeGetItem()

        'Get the Provider Model
        Dim DisabilityProxy As New DisabilityProxy
        Dim GetItemServerReplyContext = Await DisabilityProxy.GetDisabilityAsync(Me.ID, False)
        If GetItemServerReplyContext.Success Then
            ' A successful call that returns no model is turned into a failure carrying a
            ' not-found error naming the ID.
            If GetItemServerReplyContext.Model Is Nothing Then
                GetItemServerReplyContext.ResultInformation = ""
                GetItemServerReplyContext.Success = False
                GetItemServerReplyContext.ErrorContext = New ErrorContext($"Disability with ID {Me.ID} not found", "", "")
                Return GetItemServerReplyContext.ToServerReplyContext
            End If
            ' Once the model is set, linked tables and the AfterGetItem hook run, the empty
            ' property name refreshes every binding, and Modified is reset last so the fetched
            ' record starts unmodified.
            Me.ItemModel = GetItemServerReplyContext.Model

            'Read linked tables
            LoadLinkedTables()
            AfterGetItem()
            RaisePropertyChanged("")
            Me.Modified = False
        End If

        Return GetItemServerReplyContext.ToServerReplyContext
    End Function

    Public Overrides Async Function GetLookupItem() As Task(Of ServerReplyContext)
        ' The lookup item is fetched only once; if a lookup view model already exists a blank
        ' reply is returned.
        If Not Me.LKViewModel Is Nothing Then Return New ServerReplyContext()
        ' The Using block disposes the proxy after the lookup call.
        Using ClassProxy As New DisabilityProxy
            Dim GetResultList = Await ClassProxy.DisabilityLookupItemAsync(Me.ID, False)
            If GetResultList.Success Then
                ' On success the lookup model is wrapped and lookups are loaded; a failed reply is
                ' returned without setting LKViewModel.
                Me.LKViewModel = New LKDisabilityViewModel With {.LKDisabilityModel = GetResultList.Model}
                Await Me.LoadLookups()
            End If
            Return GetResultList
        End Using
    End Function

    Public Overrides Async Function Save() As Task(Of ServerReplyContext)
        ' OKToSave gates the whole save; when it fails its reply is returned with no screen update
        ' or server call.
        Dim ServerReplyContext As ServerReplyContext = Me.OKToSave

        If ServerReplyContext.Success = True Then
            ' StartScreenUpdate is paired with the EndScreenUpdate that runs whenever OKToSave
            ' passed, even if a later step fails.
            Me.StartScreenUpdate($"Updating {Me.DisplayName}", 0)
            'Do these things before the save
            ServerReplyContext = Await BeforeUpdateUserCode()

            If ServerReplyContext.Success Then
                Dim DisabilityProxy As New DisabilityProxy

                'Do any dependant record saves required before saving the provider model

                If Me.ItemModel.IsAddedOrModifiedOrDeleted Then
                    ' One progress stage is counted before the server update and marked done after
                    ' it. If the item is not added, modified or deleted, the successful
                    ' BeforeUpdateUserCode reply is returned without calling the server.
                    Me.UpdateStages += 1
                    ServerReplyContext = Await DisabilityProxy.UpdateDisabilityAsync(Me.ItemModel, False)
                    Me.UpdateProgress += 1

                    If ServerReplyContext.Success Then
                        Dim LKViewModelCollection As LKDisabilityViewModelCollection = Nothing
                        ' The lookup collection is used only when the console's current collection
                        ' display holds disability lookups; otherwise it stays Nothing and
                        ' UpdateLKData skips collection work.
                        If TryCast(EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection, LKDisabilityViewModelCollection) IsNot Nothing Then
                            LKViewModelCollection = CType(EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection, LKDisabilityViewModelCollection)
                        End If
                        ' AfterUpdateUserCode can still fail the save, and in that case Modified,
                        ' the lookup data and the accepted changes are all left untouched.
                        ServerReplyContext = Await AfterUpdateUserCode()
                        If ServerReplyContext.Success Then
                            Me.Modified = False
                            Await UpdateLKData(DisabilityProxy, LKViewModelCollection)
                            If LKViewModelCollection IsNot Nothing Then LKViewModelCollection.RefreshLookupList()
                            RaisePropertyChanged("LKViewModel")
                            ' AcceptAllChanges comes after UpdateLKData, which branches on the
                            ' item's WasAdded, WasModified and WasDeleted state.
                            Me.ItemModel.AcceptAllChanges()
                        End If
                    End If
                End If

            End If

            'All done. Clean up...
            EndScreenUpdate()

        End If
        Return ServerReplyContext
    End Function

    ''' <summary>
    ''' For an added or modified item this sends a sync record with the four field values. When a
    ''' collection is given, it then refetches the lookup row and appends it for a new item or swaps
    ''' it into the matching entry for an edited one. For a deleted item it removes the matching
    ''' entry and sends a sync delete.
    ''' </summary>
    Public Async Function UpdateLKData(DisabilityProxy As DisabilityProxy, LKDisabilityViewModelCollection As LKDisabilityViewModelCollection) As Task
        If Me.ItemModel.WasAddedOrModified Then
            Dim syncDisabilityModel As New syncDisabilityModel
            syncDisabilityModel.Disability = Me.Disability
            syncDisabilityModel.DisabilityDsc = Me.DisabilityDsc
            syncDisabilityModel.RequiresAdditionalNotes = Me.RequiresAdditionalNotes
            syncDisabilityModel.Archive = Me.Archive
            Await DisabilityProxy.UpdateDisabilityToSyncAsync(True, syncDisabilityModel, False)
            If LKDisabilityViewModelCollection IsNot Nothing Then
                Dim ServerLKModelReplyContext = Await DisabilityProxy.DisabilityLookupItemAsync(Me.Disability, False)
                If ServerLKModelReplyContext.Success AndAlso ServerLKModelReplyContext.Model IsNot Nothing Then
                    'There should only be one record unless there was an error in which case we will accept the first
                    Dim LKDisabilityModel As LKDisabilityModel = ServerLKModelReplyContext.Model
                    ' A new lookup entry is appended only when the collection's list is already
                    ' loaded.
                    If Me.ItemModel.WasAdded Then
                        'We can add this to the collection if the collection is loaded or if the collection loads the new item later, it will automatically use the vmLK data
                        'rather than getting it from the server
                        If LKDisabilityViewModelCollection.vmLK IsNot Nothing Then LKDisabilityViewModelCollection.vmLK.Add(New LKDisabilityViewModel With {.LKDisabilityModel = LKDisabilityModel})
                    Else
                        Dim vmLK As LKDisabilityViewModel = Nothing
                        ' Entries are matched by ID against the record's Disability value, and the
                        ' first match is used; with no match nothing is updated.
                        If LKDisabilityViewModelCollection.vmLK IsNot Nothing Then vmLK = LKDisabilityViewModelCollection.vmLK.Where(Function(lk) lk.ID = Me.Disability).FirstOrDefault
                        If vmLK IsNot Nothing Then
                            vmLK.LKDisabilityModel = LKDisabilityModel
                        End If
                    End If
                End If

            End If
        ElseIf Me.ItemModel.WasDeleted Then
            Dim vmLK As LKDisabilityViewModel = Nothing
            If LKDisabilityViewModelCollection IsNot Nothing AndAlso LKDisabilityViewModelCollection.vmLK IsNot Nothing Then
                vmLK = LKDisabilityViewModelCollection.vmLK.Where(Function(lk) lk.ID = Me.Disability).FirstOrDefault
                If vmLK IsNot Nothing Then
                    Dim LKDisabilityModel As LKDisabilityModel = vmLK.LKDisabilityModel
                    LKDisabilityViewModelCollection.vmLK.Remove(vmLK)
                End If
            End If
            ' The sync delete is sent whether or not a collection was given or a matching entry
            ' was found.
            Await DisabilityProxy.DeleteDisabilityToSyncAsync(True, Me.Disability, False)
        End If
    End Function

    ''' <summary>
    ''' Overload for callers without a lookup collection: it only sends the sync update or delete.
    ''' </summary>
    Public Async Function UpdateLKData(DisabilityProxy As DisabilityProxy) As Task
        If Me.ItemModel.WasAddedOrModified Then
            Dim syncDisabilityModel As New syncDisabilityModel
            syncDisabilityModel.Disability = Me.Disability
            syncDisabilityModel.DisabilityDsc = Me.DisabilityDsc
            syncDisabilityModel.RequiresAdditionalNotes = Me.RequiresAdditionalNotes
            syncDisabilityModel.Archive = Me.Archive
            Await DisabilityProxy.UpdateDisabilityToSyncAsync(True, syncDisabilityModel, False)
        ElseIf Me.ItemModel.WasDeleted Then
            Await DisabilityProxy.DeleteDisabilityToSyncAsync(True, Me.Disability, False)
        End If
    End Function

    ''' <summary>
    ''' Nothing is preloaded; the method marks lookups as loaded and always returns True.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        'Put code in here to preload any controls / collections / lists with lookup values

        LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function

End Class
