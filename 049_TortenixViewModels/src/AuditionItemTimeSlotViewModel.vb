' Wraps one audition item time slot record for data binding, together with per-field label,
' visibility and tooltip text that user hooks can override. Each field getter reads from the
' loaded model and falls back to a lookup view model when no model is loaded. Each setter writes
' the model, flags the model, the item and (when attached) the owning collection as modified, and
' reports the previous value. GetItem loads the record through a proxy, and Save sends it back
' through the same proxy and then mirrors the added, changed or deleted record into a sync store.
' An item attached at construction joins its parent collection's list.
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core


''' <summary>
''' A list item view model whose parent is an AuditionItemTimeSlotViewModelCollection. The model,
''' lookup view model, modified flags and view mode are inherited members rather than fields
''' declared here.
''' </summary>
Public Class AuditionItemTimeSlotViewModel : Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Backing field for ParentCollection. Nothing marks a top-level item: GetItem then loads
    ''' lookups itself, and the parent record card and container properties return Nothing.
    ''' </summary>
    Private m_ParentCollection As AuditionItemTimeSlotViewModelCollection

    Public Property ParentCollection As AuditionItemTimeSlotViewModelCollection
        Set(value As AuditionItemTimeSlotViewModelCollection)
            ' The change is checked with an empty property name, so the notification raised below
            ' is the only one. The base ParentListCollection is updated only when the collection
            ' really changes, which keeps the two references in step.
            If ChangePropertyValue(m_ParentCollection, value, "") Then

                ' raise relevant events
                RaisePropertyChanged("ParentCollection")

                ' set base views collection
                ParentListCollection = value
            End If
        End Set
        Get
            Return m_ParentCollection
        End Get
    End Property

    ''' <summary>
    ''' Shadows the base member to expose the base ItemModelBase as the typed model. Both names read
    ''' and write the same stored object.
    ''' </summary>
    Shadows Property ItemModel As AuditionItemTimeSlotModel
        Get
            Return MyBase.ItemModelBase
        End Get
        Set(value As AuditionItemTimeSlotModel)
            MyBase.ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' Getter precedence is the design mode value, then the loaded model, then the lookup view
    ''' model, then the type's default. For this key the lookup is read through its "ID" field, not
    ''' through a field of the same name.
    ''' </summary>
    <VSEditor("tblAuditionItemTimeSlot", "AuditionItemTimeSlot")>
    Public Property AuditionItemTimeSlot As System.Guid
        Get
            ' At design time a fixed value is returned without touching the model or any lookup.
            If Bootstrapper.isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.AuditionItemTimeSlot

                Else
                    ' check if we have an LK viewmodel
                    If LKAuditionItemTimeSlotViewModel IsNot Nothing Then
                        Return LKAuditionItemTimeSlotViewModel.GetValue(Of System.Guid)("ID")

                    Else
                        Return Nothing
                    End If
                End If
            End If

        End Get
        Set(value As System.Guid)
            ' The old value is captured before the write so that PropertyModified can report it.
            ' The model must already be loaded: a Nothing ItemModel throws here.
            Dim PrevValue = ItemModel.AuditionItemTimeSlot
            ' Change notification is raised only when the value differs. The steps below run on
            ' every assignment, so assigning the same value still marks the model, the item and
            ' the collection modified and still calls PropertyModified.
            If ChangePropertyValue(ItemModel.AuditionItemTimeSlot, value, "AuditionItemTimeSlot") Then
                RaisePropertyChanged("AuditionItemTimeSlot")
            End If
            ItemModel.MarkAsModified()
            ' The collection is flagged only for attached items. An item built with Attach False
            ' keeps its ParentCollection reference but never sets that collection's Modified flag.
            If Attached Then ParentCollection.Modified = True
            Modified = True
            ' The hook receives the field name and the value from before the assignment. Every
            ' setter in this class passes True as the last argument.
            PropertyModified(Of System.Guid) _
                ("AuditionItemTimeSlot", PrevValue, True)

        End Set
    End Property
    Public ReadOnly Property AuditionItemTimeSlot_Label As String
        Get
            Dim _customLabel As String = ""
            ' When user code supplies a label, UserGetLabelDsc returns True and fills
            ' _customLabel. Otherwise the text resource keyed by the field name is used, with the
            ' English phrase as its fallback.
            If UserGetLabelDsc("AuditionItemTimeSlot", _customLabel) Then
                Return _customLabel
            Else
                Return EnsembleViewModel.GetTextString("AuditionItemTimeSlot", "Audition Item Time Slot")
            End If
        End Get
    End Property
    Public ReadOnly Property AuditionItemTimeSlot_Visible As Boolean
        Get
            ' Hide and Show force the result. ByViewMode shows this field in every view mode. Any
            ' enum value outside these three cases falls out of the Select, and the getter returns
            ' Boolean's default, False.
            Dim _visibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("AuditionItemTimeSlot")
            Select Case _visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ByViewMode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.NewItem
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
    Public ReadOnly Property AuditionItemTimeSlot_ToolTip As String
        Get
            ' A blank user tooltip is replaced by a generic prompt that names the field.
            Dim _customToolTip As String = UserDefinedToolTip("AuditionItemTimeSlot")
            If _customToolTip = "" Then
                _customToolTip = "Enter AuditionItemTimeSlot"
            End If

            Return _customToolTip
        End Get
    End Property


    ''' <summary>
    ''' Uses the same precedence as the key getter; from the lookup view model the "AuditionItem"
    ''' field is read.
    ''' </summary>
    <VSEditor("tblAuditionItemTimeSlot", "AuditionItem")>
    Public Property AuditionItem As System.Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.AuditionItem

                Else
                    ' check if we have an LK viewmodel
                    If LKAuditionItemTimeSlotViewModel IsNot Nothing Then
                        Return LKAuditionItemTimeSlotViewModel.GetValue(Of System.Guid)("AuditionItem")

                    Else
                        Return Nothing
                    End If
                End If
            End If

        End Get
        Set(value As System.Guid)
            ' Follows the same write sequence as the key setter: old value captured, notification
            ' only on a real change, modified flags set on every call.
            Dim PrevValue = ItemModel.AuditionItem
            If ChangePropertyValue(ItemModel.AuditionItem, value, "AuditionItem") Then
                RaisePropertyChanged("AuditionItem")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of System.Guid) _
                ("AuditionItem", PrevValue, True)

        End Set
    End Property
    Public ReadOnly Property AuditionItem_Label As String
        Get
            Dim _customLabel As String = ""
            If UserGetLabelDsc("AuditionItem", _customLabel) Then
                Return _customLabel
            Else
                Return EnsembleViewModel.GetTextString("AuditionItem", "Audition Item")
            End If
        End Get
    End Property
    ''' <summary>
    ''' Visible in every view mode unless user code returns Hide or a value outside the three
    ''' handled cases.
    ''' </summary>
    Public ReadOnly Property AuditionItem_Visible As Boolean
        Get
            Dim _visibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("AuditionItem")
            Select Case _visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ByViewMode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.NewItem
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
    Public ReadOnly Property AuditionItem_ToolTip As String
        Get
            Dim _customToolTip As String = UserDefinedToolTip("AuditionItem")
            If _customToolTip = "" Then
                _customToolTip = "Enter AuditionItem"
            End If

            Return _customToolTip
        End Get
    End Property

    ''' <summary>
    ''' User hook text wins when provided. Otherwise the result is the day, the abbreviated month
    ''' name and a two-digit year, with the month name taken from the current UI culture and the
    ''' time of day dropped.
    ''' </summary>
    ReadOnly Property SlotTime_Formatted As String
        Get
            Dim _customFormat As String = ""
            If UserGetFormattedValue("SlotTime", _customFormat) Then
                Return _customFormat
            Else
                Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", SlotTime)
            End If

        End Get
    End Property
    <VSEditor("tblAuditionItemTimeSlot", "SlotTime")>
    Public Property SlotTime As Date
        Get
            ' Design mode previews the current date. The final fallback, Nothing, gives Date's
            ' default value (midnight of the minimum date).
            If Bootstrapper.isDesignMode Then
                Return Today
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.SlotTime

                Else
                    ' check if we have an LK viewmodel
                    If LKAuditionItemTimeSlotViewModel IsNot Nothing Then
                        Return LKAuditionItemTimeSlotViewModel.GetValue(Of Date)("SlotTime")

                    Else
                        Return Nothing
                    End If
                End If
            End If

        End Get
        Set(value As Date)
            Dim PrevValue = ItemModel.SlotTime
            If ChangePropertyValue(ItemModel.SlotTime, value, "SlotTime") Then
                RaisePropertyChanged("SlotTime")
                ' The formatted text depends on SlotTime, so both notifications are raised to keep
                ' the two bindings in step.
                RaisePropertyChanged("SlotTime_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Date) _
                ("SlotTime", PrevValue, True)

        End Set
    End Property
    Public ReadOnly Property SlotTime_Label As String
        Get
            Dim _customLabel As String = ""
            If UserGetLabelDsc("SlotTime", _customLabel) Then
                Return _customLabel
            Else
                Return EnsembleViewModel.GetTextString("SlotTime", "Slot Time")
            End If
        End Get
    End Property
    Public ReadOnly Property SlotTime_Visible As Boolean
        Get
            Dim _visibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("SlotTime")
            Select Case _visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ByViewMode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.NewItem
                            ' For a new item the slot time stays hidden while it still equals
                            ' Date's default, which is what Nothing compares to. A new item with
                            ' neither a model nor a lookup gets that default and is hidden until
                            ' another value is set.
                            If SlotTime = Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
    Public ReadOnly Property SlotTime_ToolTip As String
        Get
            Dim _customToolTip As String = UserDefinedToolTip("SlotTime")
            If _customToolTip = "" Then
                _customToolTip = "Enter SlotTime"
            End If

            Return _customToolTip
        End Get
    End Property

    ''' <summary>
    ''' A Byte, so the value ranges from 0 to 255. Design mode shows 1, and the Nothing fallback
    ''' yields 0.
    ''' </summary>
    <VSEditor("tblAuditionItemTimeSlot", "AvailableSpaces")>
    Public Property AvailableSpaces As System.Byte
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.AvailableSpaces

                Else
                    ' check if we have an LK viewmodel
                    If LKAuditionItemTimeSlotViewModel IsNot Nothing Then
                        Return LKAuditionItemTimeSlotViewModel.GetValue(Of System.Byte)("AvailableSpaces")

                    Else
                        Return Nothing
                    End If
                End If
            End If

        End Get
        Set(value As System.Byte)
            ' Same write sequence as the other setters; callers must convert to Byte first, so
            ' values above 255 cannot reach the model through here.
            Dim PrevValue = ItemModel.AvailableSpaces
            If ChangePropertyValue(ItemModel.AvailableSpaces, value, "AvailableSpaces") Then
                RaisePropertyChanged("AvailableSpaces")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of System.Byte) _
                ("AvailableSpaces", PrevValue, True)

        End Set
    End Property
    Public ReadOnly Property AvailableSpaces_Label As String
        Get
            Dim _customLabel As String = ""
            If UserGetLabelDsc("AvailableSpaces", _customLabel) Then
                Return _customLabel
            Else
                Return EnsembleViewModel.GetTextString("AvailableSpaces", "Available Spaces")
            End If
        End Get
    End Property
    Public ReadOnly Property AvailableSpaces_Visible As Boolean
        Get
            Dim _visibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("AvailableSpaces")
            Select Case _visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ByViewMode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.NewItem
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
    Public ReadOnly Property AvailableSpaces_ToolTip As String
        Get
            Dim _customToolTip As String = UserDefinedToolTip("AvailableSpaces")
            If _customToolTip = "" Then
                _customToolTip = "Enter AvailableSpaces"
            End If

            Return _customToolTip
        End Get
    End Property

    ''' <summary>
    ''' Same shape as AvailableSpaces. This setter does not compare the allocated count with
    ''' AvailableSpaces.
    ''' </summary>
    <VSEditor("tblAuditionItemTimeSlot", "AllocatedSpaces")>
    Public Property AllocatedSpaces As System.Byte
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.AllocatedSpaces

                Else
                    ' check if we have an LK viewmodel
                    If LKAuditionItemTimeSlotViewModel IsNot Nothing Then
                        Return LKAuditionItemTimeSlotViewModel.GetValue(Of System.Byte)("AllocatedSpaces")

                    Else
                        Return Nothing
                    End If
                End If
            End If

        End Get
        Set(value As System.Byte)
            ' The old value is captured before ChangePropertyValue writes the model, so
            ' PropertyModified gets the value from before this assignment.
            Dim PrevValue = ItemModel.AllocatedSpaces
            If ChangePropertyValue(ItemModel.AllocatedSpaces, value, "AllocatedSpaces") Then
                RaisePropertyChanged("AllocatedSpaces")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of System.Byte) _
                ("AllocatedSpaces", PrevValue, True)

        End Set
    End Property
    Public ReadOnly Property AllocatedSpaces_Label As String
        Get
            Dim _customLabel As String = ""
            If UserGetLabelDsc("AllocatedSpaces", _customLabel) Then
                Return _customLabel
            Else
                Return EnsembleViewModel.GetTextString("AllocatedSpaces", "Allocated Spaces")
            End If
        End Get
    End Property
    Public ReadOnly Property AllocatedSpaces_Visible As Boolean
        Get
            Dim _visibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("AllocatedSpaces")
            Select Case _visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ByViewMode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.NewItem
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
    Public ReadOnly Property AllocatedSpaces_ToolTip As String
        Get
            Dim _customToolTip As String = UserDefinedToolTip("AllocatedSpaces")
            If _customToolTip = "" Then
                _customToolTip = "Enter AllocatedSpaces"
            End If

            Return _customToolTip
        End Get
    End Property

    ''' <summary>
    ''' An Int32 whose fallbacks are 1 in design mode and 0 otherwise.
    ''' </summary>
    <VSEditor("tblAuditionItemTimeSlot", "Duration")>
    Public Property Duration As System.Int32
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Duration

                Else
                    ' check if we have an LK viewmodel
                    If LKAuditionItemTimeSlotViewModel IsNot Nothing Then
                        Return LKAuditionItemTimeSlotViewModel.GetValue(Of System.Int32)("Duration")

                    Else
                        Return Nothing
                    End If
                End If
            End If

        End Get
        Set(value As System.Int32)
            ' Same write sequence as the other setters; the model must be loaded before
            ' assignment.
            Dim PrevValue = ItemModel.Duration
            If ChangePropertyValue(ItemModel.Duration, value, "Duration") Then
                RaisePropertyChanged("Duration")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of System.Int32) _
                ("Duration", PrevValue, True)

        End Set
    End Property
    Public ReadOnly Property Duration_Label As String
        Get
            Dim _customLabel As String = ""
            If UserGetLabelDsc("Duration", _customLabel) Then
                Return _customLabel
            Else
                Return EnsembleViewModel.GetTextString("Duration", "Duration")
            End If
        End Get
    End Property
    Public ReadOnly Property Duration_Visible As Boolean
        Get
            Dim _visibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Duration")
            Select Case _visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ByViewMode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.NewItem
                            ' For a new item the duration stays hidden while it is zero: a
                            ' Duration of 0 gives False, and 15 gives True.
                            If Duration = Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
    Public ReadOnly Property Duration_ToolTip As String
        Get
            Dim _customToolTip As String = UserDefinedToolTip("Duration")
            If _customToolTip = "" Then
                _customToolTip = "Enter Duration"
            End If

            Return _customToolTip
        End Get
    End Property


    ''' <summary>
    ''' UserGetFormWidth is called twice. A positive value is used as the width; zero or a negative
    ''' value falls back to 800, so -1 gives 800.
    ''' </summary>
    ReadOnly Property FormWidth As Integer
        Get
            If UserGetFormWidth() > 0 Then Return UserGetFormWidth()

            Return 800
        End Get
    End Property

    ''' <summary>
    ''' Same rule as FormWidth, with 380 as the fallback height.
    ''' </summary>
    ReadOnly Property FormHeight As Integer
        Get
            If UserGetFormHeight() > 0 Then Return UserGetFormHeight()
            Return 380
        End Get
    End Property


    Private Property vmLK As ObjectModel.ObservableCollection(Of ILKAuditionItemTimeSlotViewModel)

    ''' <summary>
    ''' Casts the base LKViewModel that InitLookupViewModel set. Nothing passes through as Nothing,
    ''' which the field getters check before use; a value of another type makes DirectCast throw.
    ''' </summary>
    Public ReadOnly Property LKAuditionItemTimeSlotViewModel As LKAuditionItemTimeSlotViewModel
        Get
            Return DirectCast(LKViewModel, LKAuditionItemTimeSlotViewModel)
        End Get
    End Property

    ''' <summary>
    ''' Delegates to the parent collection; a top-level item gets Nothing.
    ''' </summary>
    ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.ParentRecordCardViewModel
            End If
        End Get
    End Property

    ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.ParentContainerViewModel
            End If
        End Get
    End Property


    ''' <summary>
    ''' ParentCollection must be assigned first because the attach branch reads its vmList, so
    ''' Attach True with a Nothing collection throws. Attached is set before the item is added, and
    ''' the setters later read it to decide whether to flag the collection.
    ''' </summary>
    Sub New(ByVal ParentCollection As AuditionItemTimeSlotViewModelCollection, ByVal Attach As Boolean)
        Me.ParentCollection = ParentCollection
        Me.Attached = Attach
        If Attach Then Me.ParentCollection.vmList.Add(Me)

        ' perform initialisation
        ViewModelInitialisation()
    End Sub


    ''' <summary>
    ''' Selects the first tab, sets the item type description, and builds the menu tool bar only
    ''' outside design mode.
    ''' </summary>
    Private Sub ViewModelInitialisation()
        ' Define generated Form views 
        SelectedTabIndex = 0


        ItemTypeDsc = "AuditionItemTimeSlots"


        ' define Menu Tool Bar from menus database table
        ' Not in Design Mode - Menu Bar must be nothing in Design Mode
        If Not Bootstrapper.isDesignMode() Then
            DefineMenuToolBar()
        End If

    End Sub

    ''' <summary>
    ''' Defines no linked tables. GetItem calls this after each successful load, so child loads
    ''' added here run after ItemModel is set and before AfterGetItem.
    ''' </summary>
    Protected Overrides Sub LoadLinkedTables()

    End Sub

    ' Initialise  Lookup Table view models
    Protected Overrides Sub InitLookupViewModel()

        ' A new local variable: the private vmLK property is left untouched. The lookup view model
        ' gets its own empty lookup model and is stored in the base LKViewModel, which the field
        ' getters reach through the typed property.
        Dim vmLK = New LKAuditionItemTimeSlotViewModel

        vmLK.LKAuditionItemTimeSlotModel = New LKAuditionItemTimeSlotModel

        LKViewModel = vmLK
    End Sub

    ''' <summary>
    ''' Builds a designer instance attached to a fresh empty collection, with a blank model assigned
    ''' directly to ItemModelBase so that bindings have an object to resolve against.
    ''' </summary>
    Public Shared ReadOnly Property AuditionItemTimeSlotViewModel_DesignMode As AuditionItemTimeSlotViewModel
        Get
            Dim vm As New AuditionItemTimeSlotViewModel(New AuditionItemTimeSlotViewModelCollection, True)
            Dim MD As New AuditionItemTimeSlotModel

            vm.ItemModelBase = MD

            Return vm
        End Get
    End Property

    ''' <summary>
    ''' The ID is stored on the item first because the parameterless overload fetches by the ID
    ''' property.
    ''' </summary>
    Public Overloads Overrides Async Function GetItem(ByVal ID As System.Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.ID = ID
        Return Await GetItem(IncludeDependantsMask)
    End Function
    Public Overloads Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Dim SRC As ServerModelReplyContext(Of Tortenix.Models.AuditionItemTimeSlotModel)
        ' call before get code
        Dim AuditionItemTimeSlotProxy As AuditionItemTimeSlotProxy


        ' The mask is stored before the update check, so it is kept even when no fetch happens.
        Me.IncludeDependantsMask = IncludeDependantsMask

        ' Check if an Update is required
        If Not UpdateRequired() Then

            ' When no update is needed, a fresh reply is returned without fetching, loading
            ' lookups or running any hook, and the current model is kept.
            Return New ServerReplyContext
        End If

        ' LookupsLoaded False by default
        ' so that they are only loaded when needed
        ' and  only after vm.LoadLookups() is called
        ' should we check for Lookups loaded ourselves 
        ' only if we are the Parent and not a CV child
        If ParentCollection Is Nothing Then If Not LookupsLoaded Then Await LoadLookups()


        ' start of BeforeGetItem
        BeforeGetItem()


        ' Lookups, when loaded above, and BeforeGetItem both run before the fetch. A new proxy is
        ' created for each call.
        AuditionItemTimeSlotProxy = New AuditionItemTimeSlotProxy
        SRC = Await AuditionItemTimeSlotProxy.GetAuditionItemTimeSlotAsync(ID, False)

        If SRC.Success Then
            ' A successful reply with no model is turned into a failure carrying a not-found error
            ' that names the ID. It is returned before ItemModel is touched, so any previously
            ' loaded model remains.
            If SRC.Model Is Nothing Then
                SRC.ResultInformation = ""
                SRC.Success = False
                SRC.ErrorContext = New ErrorContext(
                    $"AuditionItemTimeSlot with ID {ID} not found",
                    "", "")

                Return SRC.ToServerReplyContext
            End If

            ' The model is assigned first so that LoadLinkedTables and AfterGetItem see the new
            ' record. The empty-name notification then refreshes every binding, and Modified is
            ' cleared last so the freshly loaded item reads as unchanged.
            ItemModel = SRC.Model

            LoadLinkedTables()

            AfterGetItem()

            RaisePropertyChanged("")
            Modified = False
        End If

        ' A failed reply is returned unchanged, and the item keeps its previous model and modified
        ' state.
        Return SRC.ToServerReplyContext


    End Function

    ''' <summary>
    ''' Each stage runs only when the previous one succeeded. The reply returned comes from the
    ''' first failing stage or, on success, from AfterUpdateUserCode. Modified is cleared and the
    ''' sync store updated only when every stage succeeds.
    ''' </summary>
    Public Overrides Async Function Save() As Task(Of ServerReplyContext)

        Dim SRC As ServerReplyContext
        Dim AuditionItemTimeSlotProxy As AuditionItemTimeSlotProxy

        SRC = OKToSave()
        If SRC.Success Then SRC = Await BeforeUpdateUserCode()
        If SRC.Success Then

            AuditionItemTimeSlotProxy = New AuditionItemTimeSlotProxy
            SRC = Await AuditionItemTimeSlotProxy.UpdateAuditionItemTimeSlotAsync(ItemModel, False)

            If SRC.Success Then SRC = Await AfterUpdateUserCode()
            If SRC.Success Then
                Modified = False

                ' The update proxy is reused to mirror the saved record into the sync store.
                Await UpdateLKData(AuditionItemTimeSlotProxy)
            End If
        End If

        Return SRC


    End Function

    ''' <summary>
    ''' When the model reports added or modified, the six values are copied through this view
    ''' model's getters, and so from ItemModel, into a new sync model and sent. Otherwise a deleted
    ''' model sends only its key for deletion, and a model in neither state sends nothing. ItemModel
    ''' must not be Nothing.
    ''' </summary>
    Public Async Function UpdateLKData(ByVal AuditionItemTimeSlotProxy As AuditionItemTimeSlotProxy) As Task

        ' if we have a collection model object for this item
        ' add it to object
        If ItemModel.WasAddedOrModified() Then
            Dim syncAuditionItemTimeSlotModel = New syncAuditionItemTimeSlotModel

            syncAuditionItemTimeSlotModel.AuditionItemTimeSlot = AuditionItemTimeSlot
            syncAuditionItemTimeSlotModel.AuditionItem = AuditionItem
            syncAuditionItemTimeSlotModel.SlotTime = SlotTime
            syncAuditionItemTimeSlotModel.AvailableSpaces = AvailableSpaces
            syncAuditionItemTimeSlotModel.AllocatedSpaces = AllocatedSpaces
            syncAuditionItemTimeSlotModel.Duration = Duration

            Await AuditionItemTimeSlotProxy.UpdateAuditionItemTimeSlotToSyncAsync(True, syncAuditionItemTimeSlotModel, False)
        Else
            If ItemModel.WasDeleted Then
                Await AuditionItemTimeSlotProxy.DeleteAuditionItemTimeSlotToSyncAsync(True, AuditionItemTimeSlot, False)
            End If
        End If

        Return

    End Function

    ''' <summary>
    ''' There are no lookups to fetch: the flag is set and an already completed True is returned, so
    ''' GetItem's lookup check loads nothing on later calls.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function

End Class
