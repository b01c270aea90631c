' Loads the availability rows of one event extra from the server and exposes each row to the UI as
' an editable item. GetItemsAsync asks EventExtraProxy for the rows, and LoadListAsync wraps each
' returned model in an item view model. Each item adds itself to the collection's VmList in its
' constructor, so the collection never calls Add on the list itself. Item setters write through to
' the shared model and flag both the item and, when attached, the collection as modified. An item
' reads its parent view models back through the collection.
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.Shared
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Imports HtmlAgilityPack.HtmlDocument

Public Class EventExtra_SelectAvailabilityViewModelCollection
    Inherits ListBaseViewModelCollection(Of EventExtra_SelectAvailabilityViewModel)

#Region "Constructors "

    ''' <summary>
    ''' Leaves every parent unset and skips InitialiseViewModel and DefineMenuToolBar; the
    ''' design-mode item at the end of this document builds its collection through this constructor.
    ''' </summary>
    Sub New()

    End Sub

    Public Sub New(ParentContainerViewModel As IContainerViewModel)
        MyBase.New()
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        Me.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing)
        MyBase.New()
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' When no separate ParentViewModel is passed, the updateable parent serves as both
        ' parents.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If

        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

#End Region

#Region "List Methods (Add / Load)"

    Public Function Add(EventExtra_SelectAvailabilityModel As EventExtra_SelectAvailabilityModel) As EventExtra_SelectAvailabilityViewModel
        ' The item constructor with Attach True already puts the item into VmList, so the returned
        ' item is in the list. ItemModel is assigned by the With block, which runs only after the
        ' constructor has finished.
        Return New EventExtra_SelectAvailabilityViewModel(Me, True) With {.ItemModel = EventExtra_SelectAvailabilityModel}
    End Function

    Public Async Function GetItemsAsync(ByVal EventExtra As Guid) As Task(Of ServerModelListReplyContext(Of EventExtra_SelectAvailabilityModel))
        Dim ServerReply As ServerModelListReplyContext(Of EventExtra_SelectAvailabilityModel) = Await New EventExtraProxy(UseMaster, False).SelectAvailabilityAsync(EventExtra)
        ' The reply is returned whether or not it succeeded, so the caller can inspect Success and
        ' any error itself.
        Await LoadListAsync(ServerReply)
        Return ServerReply
    End Function

    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of EventExtra_SelectAvailabilityModel)) As Task
        ' On a failed reply the current items are kept, but the refresh below still runs.
        If ServerReply.Success Then
            VmList.Clear()
            For Each Model In ServerReply.ModelList
                ' Creating the item with Attach True adds it to VmList, so no explicit add is
                ' needed. Each item's data load is awaited in turn before the next row is wrapped.
                Dim VM As New EventExtra_SelectAvailabilityViewModel(Me, True) With {.ItemModel = Model}
                Await VM.InitialiseDataloadAsync()
            Next
            RaisePropertyChanged("vmList")
        End If
        ' Runs on both success and failure and moves the current record to the first item.
        Me.RefreshCollectionList(SetCurrentRecordEnum.SetToFirst)
    End Function

#End Region

End Class

Public Class EventExtra_SelectAvailabilityViewModel
    Inherits ListItemBaseViewModel

#Region "Parent Collection"

    Public ReadOnly Property ParentCollection As EventExtra_SelectAvailabilityViewModelCollection
        Get
            ' Returns Nothing when ParentListCollection was never set, which happens when the item
            ' is built in design mode.
            Return CType(ParentListCollection, EventExtra_SelectAvailabilityViewModelCollection)
        End Get
    End Property

#End Region

    ''' <summary>
    ''' The model is stored in the base ItemModelBase. The getter casts it back, so a model of
    ''' another type there makes the cast throw.
    ''' </summary>
    Public Property ItemModel As EventExtra_SelectAvailabilityModel
        Set(value As EventExtra_SelectAvailabilityModel)
            Me.ItemModelBase = value
        End Set
        Get
            Return CType(Me.ItemModelBase, EventExtra_SelectAvailabilityModel)
        End Get
    End Property

#Region "Properties "

    <VSEditor("tblEventExtra", "Capacity")>
    Public Property Capacity As Integer
        Get
            ' In design mode the value is always 1. Without a model, Return Nothing on an Integer
            ' gives 0.
            If Bootstrapper.IsDesignMode Then Return 1 Else If ItemModel Is Nothing Then Return Nothing Else Return ItemModel.Capacity
        End Get
        Set(value As Integer)
            ' Without a model the assignment is silently dropped. The old value is captured first
            ' so that PropertyModified receives it.
            If (ItemModel IsNot Nothing) Then
                Dim CurrentValue = ItemModel.Capacity
                If ChangePropertyValue(ItemModel.Capacity, value, "Capacity") Then RaisePropertyChanged("Capacity")
                ' MarkAsModified and the Modified flags run even when ChangePropertyValue reports
                ' no change, so assigning the same value still marks the row dirty.
                ItemModel.MarkAsModified()
                ' Only an attached item marks its collection as modified.
                If Me.Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("Capacity", CurrentValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Capacity_Label As String
        Get
            Dim Label As String = ""
            ' A user-defined label takes precedence. Otherwise the label comes from
            ' XperiosLanguage under the key "Capacity".
            If UserGetLabelDsc(NameOf(Me.Capacity), Label) = False Then
                Label = XperiosLanguage.GetLanguageString("Capacity", "Capacity")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property Capacity_Visible() As Boolean
        Get
            ' User code can force Hidden or Visible. Under Ignore, read mode hides a zero
            ' capacity: Capacity 0 in read mode gives False, and in any other mode gives True. An
            ' unmatched enum value falls through to False.
            Select Case UserCodeCheckVisibility(NameOf(Me.Capacity))
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Ignore

                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Read Then
                        If Capacity = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Capacity_ToolTip As String
        Get
            ' An empty user tooltip falls back to the fixed prompt text.
            Dim Result As String = Me.UserDefinedToolTip(NameOf(Me.Capacity))
            If Result = "" Then Return "Enter Capacity"
            Return Result
        End Get
    End Property


    <VSEditor("tblEventExtra", "EventExtra")>
    Public Property EventExtra As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000") Else If ItemModel Is Nothing Then Return Nothing Else Return ItemModel.EventExtra
        End Get
        Set(value As System.Guid)
            ' Same write-through pattern as Capacity: the old value is captured, the model is
            ' marked, and the flags are set even when the value is unchanged.
            If (ItemModel IsNot Nothing) Then
                Dim CurrentValue = ItemModel.EventExtra
                If ChangePropertyValue(ItemModel.EventExtra, value, "EventExtra") Then RaisePropertyChanged("EventExtra")
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("EventExtra", CurrentValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property EventExtra_Label As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc(NameOf(Me.EventExtra), Label) = False Then
                Label = XperiosLanguage.GetLanguageString("EventExtra", "Event Extra")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property EventExtra_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Me.EventExtra))
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Ignore

                    ' Both branches return True, so under Ignore the EventExtra field is visible
                    ' in every view mode.
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Read Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property EventExtra_ToolTip As String
        Get
            Dim Result As String = Me.UserDefinedToolTip(NameOf(Me.EventExtra))
            If Result = "" Then Return "Enter EventExtra"
            Return Result
        End Get
    End Property


    <VSEditor("", "ExtraCount")>
    Public Property ExtraCount As Integer?
        Get
            ' The nullable is passed through, so a missing model and a model without a count both
            ' read as Nothing.
            If Bootstrapper.IsDesignMode Then Return 1 Else If ItemModel Is Nothing Then Return Nothing Else If ItemModel.ExtraCount.HasValue Then Return ItemModel.ExtraCount Else Return Nothing
        End Get
        Set(value As Integer?)
            If (ItemModel IsNot Nothing) Then
                Dim CurrentValue = ItemModel.ExtraCount
                ' ExtraCount_Visible depends on this value, so it is re-raised together with
                ' ExtraCount.
                If ChangePropertyValue(ItemModel.ExtraCount, value, "ExtraCount") Then
                    RaisePropertyChanged("ExtraCount")
                    RaisePropertyChanged("ExtraCount_Visible")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("ExtraCount", CurrentValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ExtraCount_Label As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc(NameOf(Me.ExtraCount), Label) = False Then
                Label = XperiosLanguage.GetLanguageString("ExtraCount", "Extra Count")
            End If
            Return Label
        End Get
    End Property

    ''' <summary>
    ''' The check state is derived, not stored: it is True exactly when ExtraCount has a value.
    ''' </summary>
    Public Property ExtraCount_IsChecked() As Boolean
        Get
            Return ExtraCount.HasValue
        End Get
        Set(value As Boolean)
            Dim CurrentValue = ExtraCount.HasValue
            ' Unchecking clears ExtraCount through its setter, which marks the model modified.
            ' Checking changes no value, so the getter keeps returning False until a count is
            ' actually assigned.
            If value = False Then
                ExtraCount = Nothing
            End If
            RaisePropertyChanged("ExtraCount_IsChecked")
            RaisePropertyChanged("ExtraCount_Visible")
            PropertyModified("ExtraCount_IsChecked", CurrentValue, True)
        End Set
    End Property

    Public ReadOnly Property ExtraCount_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Me.ExtraCount))
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Ignore

                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Read Then
                        ' With ExtraCount Nothing, the comparison yields Nothing, which If treats
                        ' as False, so the field shows. Only an actual 0 hides it in read mode.
                        If ExtraCount = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ExtraCount_ToolTip As String
        Get
            Dim Result As String = Me.UserDefinedToolTip(NameOf(Me.ExtraCount))
            If Result = "" Then Return "Enter ExtraCount"
            Return Result
        End Get
    End Property

#End Region

#Region "Parent Access Properties"

    ''' <summary>
    ''' Both parent properties are read from the owning collection and are Nothing when the item has
    ''' no collection.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property

    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

#End Region

#Region "Constructors "
    Public Sub New(ParentCollection As EventExtra_SelectAvailabilityViewModelCollection, Attach As Boolean)
        ' In design mode no collection is linked, Attached stays unset and the item is not added
        ' to any list.
        If Not Bootstrapper.IsDesignMode Then
            MyBase.ParentListCollection = ParentCollection
            Me.Attached = Attach
            ' The item joins VmList here, before ItemModel is assigned by the caller.
            If Attach Then Me.ParentCollection.VmList.Add(Me)
        End If
        ' ItemTypeDsc is set before InitialiseViewModel runs.
        ItemTypeDsc = "EventExtra_SelectAvailabilitys"
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    Public Shared ReadOnly Property EventExtra_SelectAvailabilityViewModel_DesignMode As EventExtra_SelectAvailabilityViewModel
        Get
            ' Builds a sample item on a fresh, parentless collection with an empty model assigned
            ' straight to ItemModelBase. Outside design mode, the constructor also adds the item
            ' to that collection's list.
            Dim Result As New EventExtra_SelectAvailabilityViewModel(New EventExtra_SelectAvailabilityViewModelCollection, True)
            Dim Model As New EventExtra_SelectAvailabilityModel
            Result.ItemModelBase = Model
            Return Result
        End Get
    End Property

#End Region

End Class
