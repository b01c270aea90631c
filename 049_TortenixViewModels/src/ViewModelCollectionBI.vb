' Wraps business type and contact records, fetched asynchronously through BIProxy, in view models
' that a list screen can bind to. GetItems awaits the proxy call and hands the reply to LoadList.
' LoadList rebuilds vmList by constructing one item view model per model, and each attached item
' adds itself to its parent collection inside its own constructor. The item view model exposes
' each model field together with label, visibility and tooltip companions, which check
' user-defined overrides before falling back to defaults. Edits flow back to the model, to the
' item and, for attached items, to the parent collection's Modified flag.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Data.SqlClient

Imports Zendevio.ViewModels
Imports Zendevio.Models

Imports Tortenix.DataProxy

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Imports Tortenix.Models
Imports System.Threading.Tasks

''' <summary>
''' Holds BI_BusinessTypeViewModel items for one list; each item reads the parent links set here
''' through its ParentCollection.
''' </summary>
Public Class BI_BusinessTypeViewModelCollection
    Inherits ListBaseViewModelCollection(Of BI_BusinessTypeViewModel)

    ''' <summary>
    ''' Leaves every parent link at its default; the design-mode item factory uses it as a throwaway
    ''' owner.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Top-level list owned only by a container: no record card, no parent view model, and not a
    ''' dependency.
    ''' </summary>
    Public Sub New(ParentContainerViewModel As IContainerViewModel)
        Me.ParentRecordCardViewModel = Nothing
        Me.ParentViewModel = Nothing
        Me.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        'this is the parent collection or parent viewmodel of the dependency collection
    End Sub

    ''' <summary>
    ''' Dependency list under a record card; when no ParentViewModel is given, the record card
    ''' doubles as the parent view model. IsDependancyViewModel is left as it is.
    ''' </summary>
    Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As ICommonViewModel = Nothing)
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel
        'this is the parent collection or parent viewmodel of the dependency collection
    End Sub

    ''' <summary>
    ''' Replaces the contents only on a successful reply, so a failed reply keeps the existing
    ''' items. The selection step runs either way: whatever is still listed is reselected, and an
    ''' empty list gets no selection.
    ''' </summary>
    Private Sub LoadList(ServerReply As ServerModelListReplyContext(Of BI_BusinessTypeModel))
        If ServerReply.Success Then
            'clear the collection 
            vmList.Clear()
            For Each l In ServerReply.ModelList
                ' Constructing with Attach = True adds the item to vmList inside its constructor,
                ' so vm needs no further use; outside design mode, a reply with three models
                ' yields three entries.
                Dim vm As New BI_BusinessTypeViewModel(Me, True) With {.ItemModel = l}
            Next
            ' Both the raw and the filtered list are announced, so bindings to either one refresh.
            RaisePropertyChanged("vmList")
            RaisePropertyChanged("vmFilteredList")
        End If

        If vmList.Count > 0 Then
            'As default select the first entry 
            SetSelected(-1, True)
        End If
    End Sub

    ''' <summary>
    ''' Wraps one model in an item that is already in vmList through its constructor, outside design
    ''' mode; unlike LoadList, no property change is raised.
    ''' </summary>
    Public Function Add(BI_BusinessTypeModel As BI_BusinessTypeModel) As BI_BusinessTypeViewModel
        Dim vm As New BI_BusinessTypeViewModel(Me, True) With {.ItemModel = BI_BusinessTypeModel}
        Return vm
    End Function

    ''' <summary>
    ''' Left empty, so a modified item is not reloaded by ID.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ID As System.Guid)
    End Sub

    ''' <summary>
    ''' Sample for the designer; when isDesignMode is set the item constructor skips attaching, so
    ''' the sample item is added to vmList directly.
    ''' </summary>
    Public Shared ReadOnly Property BI_BusinessTypeViewModelCollection_DesignMode As BI_BusinessTypeViewModelCollection
        Get
            Dim vm As New BI_BusinessTypeViewModelCollection(Nothing)
            vm.vmList.Add(BI_BusinessTypeViewModel.BI_BusinessTypeViewModel_DesignMode)
            Return vm
        End Get
    End Property

    ''' <summary>
    ''' Awaits the proxy, loads the result into this collection, and returns the reply so the caller
    ''' can check Success or read the models itself.
    ''' </summary>
    Public Async Function GetItems() As Task(Of ServerModelListReplyContext(Of BI_BusinessTypeModel))
        Dim dataProxy As New BIProxy
        Dim serverReply As ServerModelListReplyContext(Of BI_BusinessTypeModel) = Await dataProxy.BusinessTypeAsync(False)
        LoadList(serverReply)
        Return serverReply
    End Function

    ''' <summary>
    ''' No lookup data is needed, so this completes at once with True.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        Return Await Task.FromResult(True)
    End Function

End Class

Partial Public Class BI_BusinessTypeViewModel
    Inherits ListItemBaseViewModel

    ''' <summary>
    ''' Owning collection; the constructor sets it only outside design mode. The Parent properties
    ''' read it, and setters use it to flag the collection as modified.
    ''' </summary>
    Public Property ParentCollection As BI_BusinessTypeViewModelCollection

    ''' <summary>
    ''' Typed view over ItemModelBase from the base class; gives Nothing when no model is set.
    ''' </summary>
    Public Property ItemModel As BI_BusinessTypeModel
        Get
            Return CType(ItemModelBase, BI_BusinessTypeModel)
        End Get
        Set(value As BI_BusinessTypeModel)
            ItemModelBase = value
        End Set
    End Property

    <VSEditor("tblBusinessType", "BusinessType")> Public Property BusinessType As System.Guid
        Get
            If isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.BusinessType
                End If
            End If
        End Get
        Set(value As System.Guid)
            ' The old value is captured before the change so that PropertyModified can report it.
            ' The flags below are set even when ChangePropertyValue reports no change, so
            ' reassigning the same value still marks the item and the model as modified.
            Dim originalValue As Guid = ItemModel.BusinessType
            If ChangePropertyValue(ItemModel.BusinessType, value, "BusinessType") Then
                RaisePropertyChanged("BusinessType")
            End If
            ItemModel.MarkAsModified()
            ' Only attached items flag their parent collection; detached items mark just
            ' themselves and their model.
            If Me.Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified("BusinessType", originalValue, True)
        End Set
    End Property

    ''' <summary>
    ''' A user-defined label wins; otherwise the language entry for the key is used, with "Business
    ''' Type" as the fallback text.
    ''' </summary>
    Public ReadOnly Property BusinessType_Label As String
        Get
            Dim returnValue As String = ""
            Dim userDefined As Boolean = UserGetLabelDsc("BusinessType", returnValue)
            If Not userDefined Then
                returnValue = Language.GetLanguageString("BusinessType", "Business Type")
            End If
            Return returnValue
        End Get
    End Property

    Public ReadOnly Property BusinessType_Visible As Boolean
        Get
            ' Hidden and unrecognised settings hide the field; Visible and VisibleOnCondition show
            ' it in every view mode.
            Dim userDefined As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("BusinessType")
            Select Case userDefined
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOnCondition
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property BusinessType_ToolTip As String
        Get
            ' VB string comparison treats Nothing as equal to "", so a missing user tooltip also
            ' falls back to the default text.
            Dim ToolTip As String = UserDefinedToolTip("BusinessType")
            If ToolTip = "" Then
                ToolTip = "Enter BusinessType"
            End If
            Return ToolTip
        End Get
    End Property

    <VSEditor("tblBusinessType", "BusinessTypeDsc", MaxLength:=30)> Public Property BusinessTypeDsc As String
        Get
            If isDesignMode Then
                Return "(BusinessTypeDsc Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.BusinessTypeDsc
                End If
            End If
        End Get
        Set(value As String)
            ' A Nothing assignment is ignored outright: the model, the modified flags and the
            ' change record stay as they are.
            If value IsNot Nothing Then
                Dim originalValue As String = ItemModel.BusinessTypeDsc
                If ChangePropertyValue(ItemModel.BusinessTypeDsc, value, "BusinessTypeDsc") Then
                    RaisePropertyChanged("BusinessTypeDsc")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("BusinessTypeDsc", originalValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property BusinessTypeDsc_Label As String
        Get
            Dim returnValue As String = ""
            Dim userDefined As Boolean = UserGetLabelDsc("BusinessTypeDsc", returnValue)
            If Not userDefined Then
                ' Uses the same "Business Type" fallback text as the BusinessType label.
                returnValue = Language.GetLanguageString("BusinessTypeDsc", "Business Type")
            End If
            Return returnValue
        End Get
    End Property

    Public ReadOnly Property BusinessTypeDsc_Visible As Boolean
        Get
            Dim userDefined As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("BusinessTypeDsc")
            Select Case userDefined
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOnCondition
                    ' The condition applies only in read-only view. There an empty description
                    ' hides the field: "" gives False and "Retail" gives True. In other view modes
                    ' the field shows.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If BusinessTypeDsc = "" Then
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

    Public ReadOnly Property BusinessTypeDsc_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("BusinessTypeDsc")
            If ToolTip = "" Then
                ToolTip = "Enter BusinessTypeDsc"
            End If
            Return ToolTip
        End Get
    End Property

    Public ReadOnly Property FormWidth As Integer
        Get
            ' A positive user-defined width wins; zero or a negative value falls back to 800.
            If UserGetFormWidth() > 0 Then
                Return UserGetFormWidth()
            End If
            Return 800
        End Get
    End Property

    Public ReadOnly Property FormHeight As Integer
        Get
            ' Same rule as FormWidth, with a fallback height of 300.
            If UserGetFormHeight() > 0 Then
                Return UserGetFormHeight()
            End If
            Return 300
        End Get
    End Property

    ''' <summary>
    ''' Forwarded from the owning collection; Nothing for items without one, such as items built in
    ''' design mode.
    ''' </summary>
    Public ReadOnly Property ParentRecordCardViewModel() As IRecordCardBaseViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            End If
            Return ParentCollection.ParentRecordCardViewModel
        End Get
    End Property

    Public ReadOnly Property ParentContainerViewModel() As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            End If
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

    ''' <summary>
    ''' Outside design mode the item records its collection and attachment, and an attached item
    ''' appends itself to vmList; in design mode neither happens. Initialisation runs in both cases.
    ''' </summary>
    Public Sub New(ParentCollection As BI_BusinessTypeViewModelCollection, Attach As Boolean)
        If Not isDesignMode Then
            Me.ParentCollection = ParentCollection
            MyBase.Attached = Attach
            If Attach Then
                Me.ParentCollection.vmList.Add(Me)
            End If
        End If
        ViewModelInitialisation()
    End Sub

    ''' <summary>
    ''' Starts on the first tab and sets the item type text; the menu and toolbar are built only
    ''' outside design mode.
    ''' </summary>
    Private Sub ViewModelInitialisation()
        SelectedTabIndex = 0
        ItemTypeDsc = "BI_BusinessTypes"
        If Not isDesignMode Then
            'Define the menu list and the tool bar for the record card 
            DefineMenuToolBar()
        End If
    End Sub

    ''' <summary>
    ''' Sample item for the designer, with a fresh empty model and a throwaway collection as its
    ''' owner.
    ''' </summary>
    Public Shared ReadOnly Property BI_BusinessTypeViewModel_DesignMode As BI_BusinessTypeViewModel
        Get
            Dim vm As New BI_BusinessTypeViewModel(New BI_BusinessTypeViewModelCollection, True)
            Dim m As New BI_BusinessTypeModel
            vm.ItemModel = m
            Return vm
        End Get
    End Property

End Class

''' <summary>
''' Contact counterpart of the business type collection; it follows the same constructors, loading
''' and design-mode pattern, with ContactAsync as its source.
''' </summary>
Public Class BI_ContactViewModelCollection
    Inherits ListBaseViewModelCollection(Of BI_ContactViewModel)

    Public Sub New()

    End Sub

    Public Sub New(ParentContainerViewModel As IContainerViewModel)
        Me.ParentRecordCardViewModel = Nothing
        Me.ParentViewModel = Nothing
        Me.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        'this is the parent collection or parent viewmodel of the dependency collection
    End Sub

    Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As ICommonViewModel = Nothing)
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel
        'this is the parent collection or parent viewmodel of the dependency collection
    End Sub

    ''' <summary>
    ''' A failed reply keeps the current items, and selection runs whenever any item remains.
    ''' </summary>
    Private Sub LoadList(ServerReply As ServerModelListReplyContext(Of BI_ContactModel))
        If ServerReply.Success Then
            'clear the collection 
            vmList.Clear()
            For Each l In ServerReply.ModelList
                ' The item's constructor, called with Attach = True, adds it to vmList, so the
                ' loop only constructs.
                Dim vm As New BI_ContactViewModel(Me, True) With {.ItemModel = l}
            Next
            RaisePropertyChanged("vmList")
            RaisePropertyChanged("vmFilteredList")
        End If

        If vmList.Count > 0 Then
            'As default select the first entry 
            SetSelected(-1, True)
        End If
    End Sub

    ''' <summary>
    ''' Returns a contact item that its constructor has already attached to this collection.
    ''' </summary>
    Public Function Add(BI_ContactModel As BI_ContactModel) As BI_ContactViewModel
        Dim vm As New BI_ContactViewModel(Me, True) With {.ItemModel = BI_ContactModel}
        Return vm
    End Function

    ''' <summary>
    ''' Empty, so modified contacts are not reloaded individually.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ID As System.Guid)
    End Sub

    Public Shared ReadOnly Property BI_ContactViewModelCollection_DesignMode As BI_ContactViewModelCollection
        Get
            ' The sample item is added to vmList explicitly, since attaching is skipped in design
            ' mode.
            Dim vm As New BI_ContactViewModelCollection(Nothing)
            vm.vmList.Add(BI_ContactViewModel.BI_ContactViewModel_DesignMode)
            Return vm
        End Get
    End Property

    ''' <summary>
    ''' Awaits the contact list, loads it, and returns the reply for the caller to inspect.
    ''' </summary>
    Public Async Function GetItems() As Task(Of ServerModelListReplyContext(Of BI_ContactModel))
        Dim dataProxy As New BIProxy
        Dim serverReply As ServerModelListReplyContext(Of BI_ContactModel) = Await dataProxy.ContactAsync(False)
        LoadList(serverReply)
        Return serverReply
    End Function

    ''' <summary>
    ''' Contacts need no lookups; completes at once with True.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        Return Await Task.FromResult(True)
    End Function

End Class
