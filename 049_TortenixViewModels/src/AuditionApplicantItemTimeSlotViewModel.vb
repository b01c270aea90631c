' Wraps one record that links an applicant item to an audition time slot through three Guid keys,
' for data binding. Each key has label, visibility and tooltip properties that ask user-code hooks
' first and fall back to defaults. Key values come from ItemModel when one is loaded, otherwise
' from the row lookup view model. Setters write into the model and pass modified flags up to the
' owning collection when the item is attached. The referenced time slot's details are read through
' a cached lookup that reloads in the background whenever the key no longer matches. GetItem and
' Save go through proxies, and Save ends by pushing a sync record.
Imports System.Collections.ObjectModel
Imports Zendevio.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.Models
Imports Zendevio.Models

Public Class AuditionApplicantItemTimeSlotViewModel
    Inherits Tortenix.Core.ViewModels.ListModifyItemBaseViewModel

    ''' <summary>
    ''' Owning collection. Assigning it through ParentCollection also sets the base
    ''' ParentListCollection. It is used to reach the parent record card and container, and to flag
    ''' the collection as modified while the item is attached.
    ''' </summary>
    Dim m_ParentCollection As AuditionApplicantItemTimeSlotViewModelCollection
    ''' <summary>
    ''' Cached lookup for the referenced time slot. Its ID is compared with AuditionItemTimeSlot to
    ''' decide whether a reload is needed. It is written by the lookup setter and by
    ''' EnsureAuditionItemTimeSlot_AuditionItemTimeSlotLKLoaded.
    ''' </summary>
    Private m_AuditionItemTimeSlot_AuditionItemTimeSlotLK As LKAuditionItemTimeSlotViewModel

    Public Property ParentCollection As AuditionApplicantItemTimeSlotViewModelCollection
        Get
            Return m_ParentCollection
        End Get
        Set(value As AuditionApplicantItemTimeSlotViewModelCollection)
            ' Notification and the ParentListCollection update happen only when
            ' ChangePropertyValue returns True, so assigning the same collection again has no
            ' effect.
            If ChangePropertyValue(Of AuditionApplicantItemTimeSlotViewModelCollection)(Me.m_ParentCollection, value) Then
                Me.RaisePropertyChanged("ParentCollection")
                Me.ParentListCollection = value
            End If
        End Set
    End Property

    Public Property ItemModel As AuditionApplicantItemTimeSlotModel
        Get
            ' Typed view over the base ItemModelBase. When the base holds Nothing, the cast yields
            ' Nothing, and every getter below checks for that.
            Return CType(Me.ItemModelBase, AuditionApplicantItemTimeSlotModel)
        End Get
        Set(value As AuditionApplicantItemTimeSlotModel)
            Me.ItemModelBase = value
        End Set
    End Property

#Region "AuditionApplicantItemTimeSlot"
    <VSEditor("tblAuditionApplicantItemTimeSlot", "AuditionApplicantItemTimeSlot")>
    Public Property AuditionApplicantItemTimeSlot As Guid
        Get
            ' Fallback order: design mode returns a fixed parsed Guid, then the loaded model is
            ' used, then the row lookup's "ID" column. If none of these exists, Nothing is
            ' returned, which for a Guid is Guid.Empty.
            Dim rv As Guid
            If Bootstrapper.isDesignMode Then
                rv = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    rv = ItemModel.AuditionApplicantItemTimeSlot
                Else
                    If Me.LKAuditionApplicantItemTimeSlotViewModel IsNot Nothing Then
                        rv = Me.LKAuditionApplicantItemTimeSlotViewModel.GetValue(Of Guid)("ID")
                    Else
                        rv = Nothing
                    End If
                End If
            End If
            Return rv
        End Get
        Set(value As Guid)
            ' ItemModel must be set before assigning, because it is read first. The old value is
            ' captured before the change so that PropertyModified receives it. Only
            ' PropertyChanged depends on ChangePropertyValue. MarkAsModified, the Modified flags
            ' and PropertyModified run on every assignment, even when the value is unchanged.
            Dim OldValue As Guid = ItemModel.AuditionApplicantItemTimeSlot
            If Me.ChangePropertyValue(Of Guid)(ItemModel.AuditionApplicantItemTimeSlot, value, "AuditionApplicantItemTimeSlot") Then
                Me.RaisePropertyChanged("AuditionApplicantItemTimeSlot")
            End If
            ItemModel.MarkAsModified()
            ' The parent collection is flagged only while attached, which requires a non-Nothing
            ' ParentCollection. A detached item records the change only in its own Modified flag.
            If Me.Attached Then ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified(Of Guid)("AuditionApplicantItemTimeSlot", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property AuditionApplicantItemTimeSlot_Label As String
        Get
            Dim rv As String = ""
            ' When UserGetLabelDsc returns True, rv as that call left it is returned. Otherwise
            ' the text comes from EnsembleViewModel.GetTextString using the key, with the English
            ' text as fallback.
            If Not Me.UserGetLabelDsc("AuditionApplicantItemTimeSlot", rv) Then rv = EnsembleViewModel.GetTextString("AuditionApplicantItemTimeSlot", "Audition Applicant Item Time Slot")
            Return rv
        End Get
    End Property

    Public ReadOnly Property AuditionApplicantItemTimeSlot_Visible As Boolean
        Get
            ' An explicit Hidden or Visible from user code wins. Default shows this field in every
            ' view mode, and any other enum value hides it.
            Select Case Me.UserCodeCheckVisibility("AuditionApplicantItemTimeSlot")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AuditionApplicantItemTimeSlot_ToolTip As String
        Get
            Dim rv As String = Me.UserDefinedToolTip("AuditionApplicantItemTimeSlot")
            ' An empty user tooltip gets the "Enter ..." fallback. In VB, Nothing compares equal
            ' to "", so a Nothing result gets the fallback too.
            If rv = "" Then rv = "Enter AuditionApplicantItemTimeSlot"
            Return rv
        End Get
    End Property
#End Region

#Region "AuditionItemTimeSlot"
    <VSEditor("tblAuditionApplicantItemTimeSlot", "AuditionItemTimeSlot")>
    Public Property AuditionItemTimeSlot As Guid
        Get
            ' Same fallback chain as AuditionApplicantItemTimeSlot, but it reads the
            ' "AuditionItemTimeSlot" column. This key drives the time-slot lookup region below.
            Dim rv As Guid
            If Bootstrapper.isDesignMode Then
                rv = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    rv = ItemModel.AuditionItemTimeSlot
                Else
                    If Me.LKAuditionApplicantItemTimeSlotViewModel IsNot Nothing Then
                        rv = Me.LKAuditionApplicantItemTimeSlotViewModel.GetValue(Of Guid)("AuditionItemTimeSlot")
                    Else
                        rv = Nothing
                    End If
                End If
            End If
            Return rv
        End Get
        Set(value As Guid)
            ' Setting this key does not refresh the cached lookup. The next read of
            ' AuditionItemTimeSlot_AuditionItemTimeSlotLK sees the ID mismatch and starts a
            ' reload.
            Dim OldValue As Guid = ItemModel.AuditionItemTimeSlot
            If Me.ChangePropertyValue(Of Guid)(ItemModel.AuditionItemTimeSlot, value, "AuditionItemTimeSlot") Then
                Me.RaisePropertyChanged("AuditionItemTimeSlot")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified(Of Guid)("AuditionItemTimeSlot", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property AuditionItemTimeSlot_Label As String
        Get
            Dim rv As String = ""
            If Not Me.UserGetLabelDsc("AuditionItemTimeSlot", rv) Then rv = EnsembleViewModel.GetTextString("AuditionItemTimeSlot", "Audition Item Time Slot")
            Return rv
        End Get
    End Property

    Public ReadOnly Property AuditionItemTimeSlot_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionItemTimeSlot")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AuditionItemTimeSlot_ToolTip As String
        Get
            Dim rv As String = Me.UserDefinedToolTip("AuditionItemTimeSlot")
            If rv = "" Then rv = "Enter AuditionItemTimeSlot"
            Return rv
        End Get
    End Property
#End Region

#Region "AuditionApplicantItem"
    <VSEditor("tblAuditionApplicantItemTimeSlot", "AuditionApplicantItem")>
    Public Property AuditionApplicantItem As Guid
        Get
            ' Parent applicant item key, read through the same chain from the
            ' "AuditionApplicantItem" column.
            Dim rv As Guid
            If Bootstrapper.isDesignMode Then
                rv = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    rv = ItemModel.AuditionApplicantItem
                Else
                    If Me.LKAuditionApplicantItemTimeSlotViewModel IsNot Nothing Then
                        rv = Me.LKAuditionApplicantItemTimeSlotViewModel.GetValue(Of Guid)("AuditionApplicantItem")
                    Else
                        rv = Nothing
                    End If
                End If
            End If
            Return rv
        End Get
        Set(value As Guid)
            ' Same set sequence as the other keys. UpdateLKData later copies this value into the
            ' sync model.
            Dim OldValue As Guid = ItemModel.AuditionApplicantItem
            If Me.ChangePropertyValue(Of Guid)(ItemModel.AuditionApplicantItem, value, "AuditionApplicantItem") Then
                Me.RaisePropertyChanged("AuditionApplicantItem")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified(Of Guid)("AuditionApplicantItem", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property AuditionApplicantItem_Label As String
        Get
            Dim rv As String = ""
            If Not Me.UserGetLabelDsc("AuditionApplicantItem", rv) Then rv = EnsembleViewModel.GetTextString("AuditionApplicantItem", "Audition Applicant Item")
            Return rv
        End Get
    End Property

    Public ReadOnly Property AuditionApplicantItem_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionApplicantItem")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AuditionApplicantItem_ToolTip As String
        Get
            Dim rv As String = Me.UserDefinedToolTip("AuditionApplicantItem")
            If rv = "" Then rv = "Enter AuditionApplicantItem"
            Return rv
        End Get
    End Property
#End Region

    Public ReadOnly Property FormWidth As Integer
        Get
            ' UserGetFormWidth is called twice, and any value of zero or less falls back to the
            ' default. For example, 0 or -1 gives 800, while 1024 is returned unchanged.
            If Me.UserGetFormWidth() > 0 Then
                Return Me.UserGetFormWidth()
            Else
                Return 800
            End If
        End Get
    End Property

    Public ReadOnly Property FormHeight As Integer
        Get
            ' Same rule as FormWidth, with 300 as the fallback height.
            If Me.UserGetFormHeight() > 0 Then
                Return Me.UserGetFormHeight()
            Else
                Return 300
            End If
        End Get
    End Property

    Private Property vmLK As ObservableCollection(Of ILKAuditionApplicantItemTimeSlotViewModel)

    Public ReadOnly Property LKAuditionApplicantItemTimeSlotViewModel As LKAuditionApplicantItemTimeSlotViewModel
        Get
            ' Reads the base LKViewModel that InitLookupViewModel assigns, so this is Nothing
            ' until that runs. The key getters use it only when ItemModel is Nothing.
            Return CType(LKViewModel, LKAuditionApplicantItemTimeSlotViewModel)
        End Get
    End Property

    Public ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
        Get
            ' The parent record card and container are reached only through the collection, so an
            ' item without a collection gets Nothing.
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.ParentRecordCardViewModel
            End If
        End Get
    End Property

    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.ParentContainerViewModel
            End If
        End Get
    End Property

#Region "Constructors"
    Public Sub New(ByVal ParentCollection As AuditionApplicantItemTimeSlotViewModelCollection, Attach As Boolean)
        ' Assigning through the property also sets ParentListCollection. When Attach is True, the
        ' instance adds itself to the collection's vmList, so ParentCollection must not be Nothing
        ' in that case. Initialisation runs after attaching.
        Me.ParentCollection = ParentCollection
        Me.Attached = Attach
        If Attach Then
            Me.ParentCollection.vmList.Add(Me)
        End If
        ViewModelInitialisation()
    End Sub
    Private Sub ViewModelInitialisation()
        ' Starts on the first tab. The menu toolbar is built only outside design mode.
        Me.SelectedTabIndex = 0
        Me.ItemTypeDsc = "AuditionApplicantItemTimeSlots"
        If Not Bootstrapper.isDesignMode Then
            DefineMenuToolBar()
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Nothing to load here. GetItem calls this after assigning the fetched model.
    ''' </summary>
    Protected Overrides Sub LoadLinkedTables()
    End Sub

Protected Overrides Sub InitLookupViewModel()
    ' Creates the row lookup view model with an empty lookup model and stores it in the base
    ' LKViewModel, where LKAuditionApplicantItemTimeSlotViewModel reads it.
    Dim x As New LKAuditionApplicantItemTimeSlotViewModel
    x.LKAuditionApplicantItemTimeSlotModel = New LKAuditionApplicantItemTimeSlotModel
    Me.LKViewModel = x
End Sub

#Region "AuditionItemTimeSlot Lookup"
    Public Property AuditionItemTimeSlot_AuditionItemTimeSlotLK As LKAuditionItemTimeSlotViewModel
        Get
            ' Returns the cached lookup immediately. When the key is set and the cache is missing
            ' or holds another ID, a load starts on the thread pool without being awaited. The
            ' first read therefore returns Nothing or the previous slot. When the load finishes it
            ' raises PropertyChanged so bindings read again. An empty key never starts a load.
            If AuditionItemTimeSlot <> Guid.Empty Then
                If m_AuditionItemTimeSlot_AuditionItemTimeSlotLK Is Nothing OrElse m_AuditionItemTimeSlot_AuditionItemTimeSlotLK.ID <> AuditionItemTimeSlot Then
                    Task.Run(Async Function()
                                 Await EnsureAuditionItemTimeSlot_AuditionItemTimeSlotLKLoaded()
                             End Function)
                End If
            End If
            Return m_AuditionItemTimeSlot_AuditionItemTimeSlotLK
        End Get
        Set(value As LKAuditionItemTimeSlotViewModel)
            m_AuditionItemTimeSlot_AuditionItemTimeSlotLK = value
            ' A lookup whose ID differs from the key writes that ID through the
            ' AuditionItemTimeSlot setter, which marks the model modified. It then flags the
            ' parent collection if attached, or the item itself otherwise. Assigning Nothing only
            ' clears the cache, and the next read reloads if the key is set.
            If m_AuditionItemTimeSlot_AuditionItemTimeSlotLK IsNot Nothing AndAlso AuditionItemTimeSlot <> m_AuditionItemTimeSlot_AuditionItemTimeSlotLK.ID Then
                AuditionItemTimeSlot = m_AuditionItemTimeSlot_AuditionItemTimeSlotLK.ID
                If Me.Attached Then
                    ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property AuditionItemTimeSlot_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            Else
                ' Reading the lookup here can start the background load, so the display name is
                ' Nothing until the lookup arrives.
                Dim lk As LKAuditionItemTimeSlotViewModel = AuditionItemTimeSlot_AuditionItemTimeSlotLK
                If lk Is Nothing Then
                    Return Nothing
                Else
                    Return lk.DisplayName
                End If
            End If
        End Get
    End Property

    <VSEditor("tblAuditionItemTimeSlot", "AuditionItem")>
    Public ReadOnly Property AuditionItemTimeSlot_AuditionItem As Guid
        Get
            ' The referenced slot's fields are read through the lookup. Until it loads, each
            ' returns its default: Nothing for Guid, Date.MinValue for dates, 0 for numbers.
            Dim rv As Guid
            If Bootstrapper.isDesignMode Then
                rv = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lk As LKAuditionItemTimeSlotViewModel = AuditionItemTimeSlot_AuditionItemTimeSlotLK
                If lk Is Nothing Then
                    rv = Nothing
                Else
                    rv = lk.AuditionItem
                End If
            End If
            Return rv
        End Get
    End Property

    Public ReadOnly Property AuditionItemTimeSlot_AuditionItem_Label As String
        Get
            Dim rv As String = ""
            ' The override key carries the "AuditionItemTimeSlot_" prefix, but the text lookup
            ' uses the bare column name, so the default text is shared with other places that show
            ' that column.
            If Not Me.UserGetLabelDsc("AuditionItemTimeSlot_AuditionItem", rv) Then rv = EnsembleViewModel.GetTextString("AuditionItem", "Audition Item")
            Return rv
        End Get
    End Property

    Public ReadOnly Property AuditionItemTimeSlot_AuditionItem_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionItemTimeSlot_AuditionItem")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblAuditionItemTimeSlot", "SlotTime")>
    Public ReadOnly Property AuditionItemTimeSlot_SlotTime As Date
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Dim lk As LKAuditionItemTimeSlotViewModel = AuditionItemTimeSlot_AuditionItemTimeSlotLK
                If lk Is Nothing Then
                    ' Date.MinValue marks "not loaded", and both the Visible check and the
                    ' formatted text depend on it.
                    Return Date.MinValue
                Else
                    Return lk.SlotTime
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property AuditionItemTimeSlot_SlotTime_Formatted As String
        Get
            Dim rv As String = ""
            ' Without a user override, the value is formatted with the current UI culture as a
            ' two-digit day, abbreviated month name and two-digit year. While the lookup is not
            ' loaded this formats Date.MinValue, which gives "01-Jan-01" in English cultures.
            If Not Me.UserGetFormattedValue("AuditionItemTimeSlot_SlotTime", rv) Then rv = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AuditionItemTimeSlot_SlotTime)
            Return rv
        End Get
    End Property

    Public ReadOnly Property AuditionItemTimeSlot_SlotTime_Label As String
        Get
            Dim rv As String = ""
            If Not Me.UserGetLabelDsc("AuditionItemTimeSlot_SlotTime", rv) Then rv = EnsembleViewModel.GetTextString("SlotTime", "Slot Time")
            Return rv
        End Get
    End Property

    Public ReadOnly Property AuditionItemTimeSlot_SlotTime_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionItemTimeSlot_SlotTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode the field is hidden while the slot time is Date.MinValue,
                        ' meaning the lookup is not loaded or the key is empty. In other modes
                        ' Default always shows it.
                        If AuditionItemTimeSlot_SlotTime = Date.MinValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblAuditionItemTimeSlot", "AvailableSpaces")>
    Public ReadOnly Property AuditionItemTimeSlot_AvailableSpaces As Byte
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                Dim lk As LKAuditionItemTimeSlotViewModel = AuditionItemTimeSlot_AuditionItemTimeSlotLK
                If lk Is Nothing Then
                    ' Byte range is 0 to 255. An unloaded lookup returns 0, which cannot be told
                    ' apart from a real zero.
                    Return 0
                Else
                    Return lk.AvailableSpaces
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property AuditionItemTimeSlot_AvailableSpaces_Label As String
        Get
            Dim rv As String = ""
            If Not Me.UserGetLabelDsc("AuditionItemTimeSlot_AvailableSpaces", rv) Then rv = EnsembleViewModel.GetTextString("AvailableSpaces", "Available Spaces")
            Return rv
        End Get
    End Property

    Public ReadOnly Property AuditionItemTimeSlot_AvailableSpaces_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionItemTimeSlot_AvailableSpaces")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblAuditionItemTimeSlot", "AllocatedSpaces")>
    Public ReadOnly Property AuditionItemTimeSlot_AllocatedSpaces As Byte
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                Dim lk As LKAuditionItemTimeSlotViewModel = AuditionItemTimeSlot_AuditionItemTimeSlotLK
                If lk Is Nothing Then
                    ' Same default of 0 when the lookup has not arrived.
                    Return 0
                Else
                    Return lk.AllocatedSpaces
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property AuditionItemTimeSlot_AllocatedSpaces_Label As String
        Get
            Dim rv As String = ""
            If Not Me.UserGetLabelDsc("AuditionItemTimeSlot_AllocatedSpaces", rv) Then rv = EnsembleViewModel.GetTextString("AllocatedSpaces", "Allocated Spaces")
            Return rv
        End Get
    End Property

    Public ReadOnly Property AuditionItemTimeSlot_AllocatedSpaces_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionItemTimeSlot_AllocatedSpaces")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblAuditionItemTimeSlot", "Duration")>
    Public ReadOnly Property AuditionItemTimeSlot_Duration As Integer
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                Dim lk As LKAuditionItemTimeSlotViewModel = AuditionItemTimeSlot_AuditionItemTimeSlotLK
                If lk Is Nothing Then
                    ' Returns 0 until the lookup loads.
                    Return 0
                Else
                    Return lk.Duration
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property AuditionItemTimeSlot_Duration_Label As String
        Get
            Dim rv As String = ""
            If Not Me.UserGetLabelDsc("AuditionItemTimeSlot_Duration", rv) Then rv = EnsembleViewModel.GetTextString("Duration", "Duration")
            Return rv
        End Get
    End Property

    Public ReadOnly Property AuditionItemTimeSlot_Duration_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionItemTimeSlot_Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode a zero duration is hidden, which covers both an unloaded
                        ' lookup and a slot whose duration really is 0.
                        If AuditionItemTimeSlot_Duration = 0 Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

    Public Shared ReadOnly Property AuditionApplicantItemTimeSlotViewModel_DesignMode As AuditionApplicantItemTimeSlotViewModel
        Get
            ' Design-time instance: the constructor attaches it to a fresh, empty collection,
            ' adding it to that collection's vmList, and then gives it an empty model.
            Dim vm As New AuditionApplicantItemTimeSlotViewModel(New AuditionApplicantItemTimeSlotViewModelCollection(), True)
            Dim model As New AuditionApplicantItemTimeSlotModel()
            vm.ItemModelBase = model
            Return vm
        End Get
    End Property

#Region "Data Access"
    Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The ID is stored before delegating, because the parameterless overload fetches by Me.ID.
        Me.ID = ID
        Return Await Me.GetItem(IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' The mask is stored first. When UpdateRequired returns False, an empty ServerReplyContext
        ' comes back and nothing is fetched.
        If Not Me.UpdateRequired() Then
            Return New ServerReplyContext()
        End If
        ' Lookups are loaded only for a standalone item. Items held in a collection skip this
        ' step.
        If Me.ParentCollection Is Nothing Then
            Me.LookupsLoaded = Await Me.LoadLookups()
        End If
        Me.BeforeGetItem()
        Dim proxy As New AuditionApplicantItemTimeSlotProxy()
        Dim reply As ServerModelReplyContext(Of AuditionApplicantItemTimeSlotModel) = Await proxy.GetAuditionApplicantItemTimeSlotAsync(Me.ID, False)
        If reply.Success Then
            ' A successful reply with no model is turned into a failure with a not-found message
            ' naming the ID, so callers need to check only Success.
            If reply.Model Is Nothing Then
                reply.ResultInformation = ""
                reply.Success = False
                reply.ErrorContext = New ErrorContext(String.Format("AuditionApplicantItemTimeSlot with ID {0} not found", Me.ID), "", "")
                Return reply.ToServerReplyContext()
            End If
            Me.ItemModel = reply.Model
            Me.LoadLinkedTables()
            Me.AfterGetItem()
            ' The empty property name notifies every binding at once. Modified is cleared after
            ' the model and hooks are in place, so a freshly loaded item starts unmodified.
            Me.RaisePropertyChanged("")
            Me.Modified = False
        End If
        ' A failed fetch is returned as is, leaving the current model and Modified untouched.
        Return reply.ToServerReplyContext()
    End Function

    Public Overrides Async Function Save() As Task(Of ServerReplyContext)
        ' Save runs in order: OKToSave, the before-update hook, the proxy update, then the
        ' after-update hook. Any failure is returned unchanged and stops the later stages, leaving
        ' Modified set.
        Dim rc As ServerReplyContext = Me.OKToSave()
        If Not rc.Success Then
            Return rc
        End If
        rc = Await Me.BeforeUpdateUserCode()
        If Not rc.Success Then
            Return rc
        End If
        Dim proxy As New AuditionApplicantItemTimeSlotProxy()
        rc = Await proxy.UpdateAuditionApplicantItemTimeSlotAsync(Me.ItemModel, False)
        If Not rc.Success Then
            Return rc
        End If
        rc = Await Me.AfterUpdateUserCode()
        If Not rc.Success Then
            Return rc
        End If
        ' Modified is cleared only after the server update and the after hook both succeed. The
        ' sync push that follows is awaited, but its outcome does not change rc.
        Me.Modified = False
        Await Me.UpdateLKData(proxy)
        Return rc
    End Function

    Public Async Function UpdateLKData(AuditionApplicantItemTimeSlotProxy As AuditionApplicantItemTimeSlotProxy) As Task
        ' Added-or-modified is checked before deleted. The sync model takes the three keys from
        ' the view-model properties, which read ItemModel. A deleted item is pushed as a delete by
        ' its key, and an unchanged item pushes nothing.
        If Me.ItemModel.WasAddedOrModified() Then
            Dim syncModel As New syncAuditionApplicantItemTimeSlotModel With {
                .AuditionApplicantItemTimeSlot = Me.AuditionApplicantItemTimeSlot,
                .AuditionItemTimeSlot = Me.AuditionItemTimeSlot,
                .AuditionApplicantItem = Me.AuditionApplicantItem
            }
            Await AuditionApplicantItemTimeSlotProxy.UpdateAuditionApplicantItemTimeSlotToSyncAsync(True, syncModel, False)
        ElseIf Me.ItemModel.WasDeleted() Then
            Await AuditionApplicantItemTimeSlotProxy.DeleteAuditionApplicantItemTimeSlotToSyncAsync(True, Me.AuditionApplicantItemTimeSlot, False)
        End If
    End Function

    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        ' There are no lookups to fetch for this item, so loading is marked done and True is
        ' returned.
        Me.LookupsLoaded = True
        Return Await Task.FromResult(Of Boolean)(True)
    End Function

    Public Async Function EnsureAuditionItemTimeSlot_AuditionItemTimeSlotLKLoaded() As Task
        ' The getter's condition is checked again, because the load runs later than that check. If
        ' the cache already matches the key by then, no second fetch happens. The fetch uses the
        ' key's current value.
        If m_AuditionItemTimeSlot_AuditionItemTimeSlotLK Is Nothing OrElse m_AuditionItemTimeSlot_AuditionItemTimeSlotLK.ID <> Me.AuditionItemTimeSlot Then
            Dim proxy As New AuditionItemTimeSlotProxy()
            Dim reply As ServerLKModelReplyContext(Of LKAuditionItemTimeSlotModel) = Await proxy.AuditionItemTimeSlotLookupItemAsync(Me.AuditionItemTimeSlot, False)
            If Not reply.Success Then
                ' On failure an error message is shown and the cache is left as it was, so the
                ' next getter read tries again.
                BaseViewModel.DisplayErrorMessage("Lookup AuditionItemTimeSlot", reply.ErrorContext, Nothing)
            Else
                ' The field is written directly, not through the property setter, so the key is
                ' not rewritten and no modified flags are raised. The two notifications and the
                ' LookupPopulated hook then let bindings pick up the lookup and the display name.
                m_AuditionItemTimeSlot_AuditionItemTimeSlotLK = New LKAuditionItemTimeSlotViewModel With {.LKAuditionItemTimeSlotModel = reply.Model}
                Me.RaisePropertyChanged("AuditionItemTimeSlot_AuditionItemTimeSlotLK")
                Me.RaisePropertyChanged("AuditionItemTimeSlot_DisplayName")
                Me.LookupPopulated("AuditionItemTimeSlot_AuditionItemTimeSlotLK")
            End If
        End If
    End Function
#End Region
End Class
