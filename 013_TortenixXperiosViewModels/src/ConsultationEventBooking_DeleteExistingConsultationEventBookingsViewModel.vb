' Fetches the ConsultationEventBooking_DeleteExistingConsultationEventBookingsModel records for
' one booking Guid through the booking data proxy and shows each one as a list item that exposes
' its Deleted value. GetItemsAsync calls the proxy, passes the reply to LoadListAsync to rebuild
' VmList, and then returns the reply. Items join VmList from their own constructor when Attach is
' True, so the collection never adds them itself. Edits to an item mark its model, the item and,
' when it is attached, the parent collection as Modified.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels


Public Class ConsultationEventBooking_DeleteExistingConsultationEventBookingsViewModelCollection
    Inherits Tortenix.Core.ViewModels.ListBaseViewModelCollection(Of ConsultationEventBooking_DeleteExistingConsultationEventBookingsViewModel)

#Region "  Public Event Handlers. "
    Public Sub New()
        'Default parent becomes the Dialogue...
    End Sub

    ''' <summary>
    ''' Top-level form: it has no updateable or parent view model and is not a dependency, so only
    ''' the container link is kept before initialisation and toolbar setup run.
    ''' </summary>
    Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
        'This is a top level view Model...
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing

        IsDependancyViewModel = False

        Me.ParentContainerViewModel = ParentContainerViewModel

        InitialiseViewModel()
        DefineMenuToolBar()

    End Sub

    Public Sub New(ByVal ParentUpdateableViewModel As Tortenix.Core.ViewModels.IUpdateableViewModel,
                   ByVal ParentContainerViewModel As IContainerViewModel,
                   Optional ByVal ParentViewModel As Tortenix.Core.ViewModels.IUpdateableViewModel = Nothing)
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel

        ' When ParentViewModel is omitted it defaults to ParentUpdateableViewModel, so both links
        ' then point to the same object.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel

        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    ''' <summary>
    ''' The new item adds itself to VmList in its constructor because Attach is True. The object
    ''' initializer sets ItemModel only after that constructor, including InitialiseViewModel, has
    ''' finished. Unlike LoadListAsync, Add does not call InitialiseDataloadAsync.
    ''' </summary>
    Public Overloads Function Add(ByVal ConsultationEventBooking_DeleteExistingConsultationEventBookingsModel As ConsultationEventBooking_DeleteExistingConsultationEventBookingsModel) As ConsultationEventBooking_DeleteExistingConsultationEventBookingsViewModel
        Return New ConsultationEventBooking_DeleteExistingConsultationEventBookingsViewModel(Me, True) With {.ItemModel = ConsultationEventBooking_DeleteExistingConsultationEventBookingsModel}
    End Function

    Public Async Function GetItemsAsync(ByVal ConsultationEventBooking As System.Guid) As Task(Of ServerModelListReplyContext(Of ConsultationEventBooking_DeleteExistingConsultationEventBookingsModel))
        ' Each call builds a new proxy with the collection's UseMaster setting. The reply is
        ' returned as well as loaded, so callers can check Success or read the models.
        Dim ServerReply = Await (New Xperios.DataProxy.ConsultationEventBookingProxy(UseMaster, False)).DeleteExistingConsultationEventBookingsAsync(ConsultationEventBooking)
        Await Me.LoadListAsync(ServerReply)
        Return ServerReply
    End Function

    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of ConsultationEventBooking_DeleteExistingConsultationEventBookingsModel)) As Task

        ' A failed reply leaves VmList with its previous items. On success the list is cleared and
        ' rebuilt in ModelList order, and each item attaches itself and finishes
        ' InitialiseDataloadAsync before the next one is created.
        If ServerReply.Success Then
            Call Me.VmList.Clear()
            For Each Model As ConsultationEventBooking_DeleteExistingConsultationEventBookingsModel In ServerReply.ModelList
                Await (New ConsultationEventBooking_DeleteExistingConsultationEventBookingsViewModel(Me, True) With {.ItemModel = Model}).InitialiseDataloadAsync()
            Next
            Me.RaisePropertyChanged("vmList")
        End If
        ' This runs whether or not the load succeeded and selects the first record of whatever
        ' VmList now holds.
        Me.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.SetFirstRecord)
    End Function

#End Region '=== Public Event Handlers ===

End Class 'ConsultationEventBooking_DeleteExistingConsultationEventBookingsCollection

Public Class ConsultationEventBooking_DeleteExistingConsultationEventBookingsViewModel
    Inherits ListItemBaseViewModel

#Region " ListItemBaseViewModel Overloads "
    Public ReadOnly Property ParentCollection() As ConsultationEventBooking_DeleteExistingConsultationEventBookingsViewModelCollection
        Get
            ' Returns Nothing when the item has no parent list; a parent list of any other
            ' collection type makes the cast throw.
            Return CType(ParentListCollection, ConsultationEventBooking_DeleteExistingConsultationEventBookingsViewModelCollection)
        End Get
    End Property
#End Region 'ListItemBaseViewModel Overloads

#Region " Passthrough Database Fields "
    Public Property ItemModel As ConsultationEventBooking_DeleteExistingConsultationEventBookingsModel
        Get
            Return DirectCast(ItemModelBase, ConsultationEventBooking_DeleteExistingConsultationEventBookingsModel)
        End Get
        Set(value As ConsultationEventBooking_DeleteExistingConsultationEventBookingsModel)
            ItemModelBase = value
        End Set
    End Property

    <VSEditor("", "Deleted")>
    Public Property Deleted() As Integer
        Get
            ' The designer always sees 1; outside design mode a missing model reads as 0.
            If IsDesignMode Then Return 1

            If ItemModel Is Nothing Then Return 0
            Return ItemModel.Deleted
        End Get
        Set(value As Integer)
            ' Writes are ignored until a model is assigned.
            If ItemModel Is Nothing Then Exit Property
            With ItemModel
                ' The old value is captured first so that PropertyModified can report it after the
                ' change.
                Dim CurrentVal As Integer = .Deleted
                If ChangePropertyValue(Of Integer)(.Deleted, value, "Deleted") Then
                    RaisePropertyChanged("Deleted")
                End If

                ' These flags are set even when ChangePropertyValue reports no change, so
                ' assigning the same value still marks the model, the item and, when attached, the
                ' parent collection as modified.
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Integer) _
                                ("Deleted", CurrentVal, True)
            End With 'Me.ItemModel
        End Set
    End Property
    Public ReadOnly Property Deleted_Label As String
        Get
            Dim LabelDsc As String = ""
            ' A user-defined label wins; otherwise the text comes from the Xperios language lookup
            ' for Deleted.
            If UserGetLabelDsc("Deleted", LabelDsc) Then Return LabelDsc
            Return Xperios.ViewModels.XperiosLanguage.GetLanguageString("Deleted", "Deleted")
        End Get
    End Property
    Public ReadOnly Property Deleted_Visible As Boolean
        Get
            ' Example: under ShowOnDetailScreen in EditViewOnly mode, Deleted = 0 hides the field
            ' and Deleted = 2 shows it, and in any other view mode the field shows. AlwaysHide and
            ' AlwaysVisible ignore the value, and any other result reaches the final Return False.
            Select Case UserCodeCheckVisibility("Deleted")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowOnDetailScreen
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.EditViewOnly Then
                        If Me.Deleted = 0 Then
                            Return False
                        Else
                            Return True
                        End If 'Me.Deleted
                    Else
                        Return True
                    End If 'Me.ViewMode
            End Select 'UserCodeCheckVisibility("Deleted")
            Return False
        End Get
    End Property
    Public ReadOnly Property Deleted_ToolTip As String
        Get
            Dim ToolTipDsc As String = UserDefinedToolTip("Deleted")
            If ToolTipDsc = "" Then ToolTipDsc = "Enter Deleted"
            Return ToolTipDsc
        End Get
    End Property
#End Region 'Passthrough Database Fields

#Region " Passthrough Fields "
    '----- ConsultationEventBooking_DeleteExistingConsultationEventBookings ----
    Public ReadOnly Property ParentUpdateableViewModel As Tortenix.Core.ViewModels.IUpdateableViewModel
        Get
            ' Both passthroughs read the parent collection's links and give Nothing when the item
            ' has no collection.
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
#End Region 'Passthrough Fields

#Region " Constructors and Destructors. "

    Public Sub New(ByVal ParentCollection As ConsultationEventBooking_DeleteExistingConsultationEventBookingsViewModelCollection, ByVal Attach As Boolean)

        ' In design mode the item keeps no parent and is never attached; otherwise Attach decides
        ' whether it joins the collection's VmList at once.
        If Not IsDesignMode Then
            Me.ParentListCollection = ParentCollection
            Me.Attached = Attach
            If Attach Then Me.ParentCollection.VmList.Add(Me)
        End If
        Me.ItemTypeDsc = "ConsultationEventBooking_DeleteExistingConsultationEventBookingss"
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    Public Shared ReadOnly Property ConsultationEventBooking_DeleteExistingConsultationEventBookingsViewModel_DesignMode As ConsultationEventBooking_DeleteExistingConsultationEventBookingsViewModel
        Get
            ' Builds a spare parent collection with its parameterless constructor and an empty
            ' model, which is assigned through ItemModelBase directly rather than through the
            ' ItemModel setter.
            Dim Result As New ConsultationEventBooking_DeleteExistingConsultationEventBookingsViewModel(New ConsultationEventBooking_DeleteExistingConsultationEventBookingsViewModelCollection, True)
            Dim DesignModel As New ConsultationEventBooking_DeleteExistingConsultationEventBookingsModel
            Result.ItemModelBase = DesignModel

            Return Result
        End Get
    End Property

#End Region

End Class 'ConsultationEventBooking_DeleteExistingConsultationEventBookingsViewModel
