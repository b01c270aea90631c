' Shows the rows returned by the consultation event proxy's UpdateLastNotifiedOnEventSessionsAsync
' call, each carrying a LinesUpdated count, as a list of bindable view models. The collection's
' GetItemsAsync calls the proxy and passes the reply to LoadListAsync. LoadListAsync clears VmList
' and builds one attached item per returned model. Each item's constructor adds itself to its
' parent's VmList, so nothing else has to insert it. Each item reads and writes through to its
' model, and edits flag both the item and its parent collection as modified.
Imports Tortenix.Core
Imports Tortenix.Core.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.OpenAI
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Core.ViewModels
Imports HtmlAgilityPack

''' <summary>
''' Wraps one returned model, which is kept in the base ItemModelBase. ItemModel only casts that
''' base value to and from the concrete type.
''' </summary>
Public Class ConsultationEvent_UpdateLastNotifiedOnEventSessionsViewModel
    Inherits ListItemBaseViewModel

#Region " Component Properties "
    Public ReadOnly Property ParentCollection() As ConsultationEvent_UpdateLastNotifiedOnEventSessionsViewModelCollection
        Get
            ' This is Nothing for an item built in design mode, because the constructor skips
            ' assigning ParentListCollection there.
            Return CType(MyBase.ParentListCollection, ConsultationEvent_UpdateLastNotifiedOnEventSessionsViewModelCollection)
        End Get
    End Property

    Public Property ItemModel() As ConsultationEvent_UpdateLastNotifiedOnEventSessionsModel
        Get
            Return CType(Me.ItemModelBase, ConsultationEvent_UpdateLastNotifiedOnEventSessionsModel)
        End Get
        Set(value As ConsultationEvent_UpdateLastNotifiedOnEventSessionsModel)
            Me.ItemModelBase = value
        End Set
    End Property

#End Region
#Region " Model Pass Through Functions "

#Region " LinesUpdated "

    ''' <summary>
    ''' <para>
    ''' LinesUpdated
    ''' </para>
    ''' </summary>
    <VSEditor("", "LinesUpdated")>
    Public Property LinesUpdated() As Integer
        Get
            ' The designer gets a fixed sample value of 1 instead of reading a model.
            If Bootstrapper.IsDesignMode Then Return 1
            ' For an Integer property, Nothing yields 0, so a missing model reads as zero.
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.LinesUpdated
        End Get
        Set(value As Integer)
            ' Without a model the assignment is dropped silently, and nothing is marked modified.
            If ItemModel Is Nothing Then Exit Property

            ' The value is captured before the change so PropertyModified below can be given the
            ' prior value.
            Dim OriginalValue As Integer = ItemModel.LinesUpdated
            ' PropertyChanged is raised only when ChangePropertyValue reports True.
            If ChangePropertyValue(Me.ItemModel.LinesUpdated, value, NameOf(LinesUpdated)) Then
                RaisePropertyChanged(NameOf(LinesUpdated))
            End If

            ' The marking below runs even when ChangePropertyValue returns False, so assigning the
            ' current value still flags the model, the item and, if attached, the collection as
            ' modified.
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified("LinesUpdated", OriginalValue, True)
        End Set
    End Property
    Public ReadOnly Property LinesUpdated_Label() As String
        Get
            Dim Result As String = ""
            ' A user-defined label takes priority; otherwise the language lookup is used, with
            ' "Lines Updated" as its fallback text.
            If UserGetLabelDsc(NameOf(LinesUpdated), Result) = True Then Return Result
            Return _
                XperiosLanguage.GetLanguageString(NameOf(LinesUpdated), "Lines Updated")
        End Get
    End Property

    Public ReadOnly Property LinesUpdated_Visible() As Boolean
        Get
            ' An explicit Hidden or Visible result from user code wins. Under Default, list view
            ' hides a zero count and other views always show it; for example, LinesUpdated = 0 is
            ' hidden in List and shown elsewhere. Any other enum value hides the field.
            Select Case UserCodeCheckVisibility(NameOf(LinesUpdated))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        If LinesUpdated = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property LinesUpdated_ToolTip() As String
        Get
            Dim Result As String = UserDefinedToolTip(NameOf(LinesUpdated))
            ' An empty user tooltip falls back to "Enter LinesUpdated", built from the property
            ' name.
            If Result = "" Then Result = "Enter " & NameOf(LinesUpdated)
            Return Result
        End Get
    End Property

#End Region
#Region " Parental Properties "
    Public ReadOnly Property ParentUpdateableViewModel() As IUpdateableViewModel
        Get
            ' Both parent lookups return Nothing rather than failing when the item has no
            ' collection, as in design mode.
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property

    Public ReadOnly Property ParentContainerViewModel() As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

#End Region
#End Region
#Region " Constructors "

    Public Sub New(ByVal ParentCollection As ConsultationEvent_UpdateLastNotifiedOnEventSessionsViewModelCollection,
                   ByVal Attach As Boolean)
        MyBase.New()


        ' In design mode the item is not wired to its collection. Otherwise, passing Attach = True
        ' is what puts the item into the collection's VmList.
        If Bootstrapper.IsDesignMode = False Then
            ParentListCollection = ParentCollection
            Attached = Attach
            If Attach Then Me.ParentCollection.VmList.Add(Me)
        End If

        ' ItemTypeDsc is set before InitialiseViewModel and DefineMenuToolBar run.
        ItemTypeDsc = "ConsultationEvent_UpdateLastNotifiedOnEventSessionss"
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    Public Shared ReadOnly Property _
        ConsultationEvent_UpdateLastNotifiedOnEventSessionsViewModel_DesignMode() _
        As ConsultationEvent_UpdateLastNotifiedOnEventSessionsViewModel
        Get
            ' Builds a sample item for the designer from an empty collection and a blank model.
            ' Since IsDesignMode is True here, the item is not added to that collection.
            Dim Result As _
                New ConsultationEvent_UpdateLastNotifiedOnEventSessionsViewModel(
                    New ConsultationEvent_UpdateLastNotifiedOnEventSessionsViewModelCollection, True)
            Dim ViewModel As _
                New ConsultationEvent_UpdateLastNotifiedOnEventSessionsModel
            Result.ItemModelBase = ViewModel

            Return Result
        End Get
    End Property
#End Region

End Class

Public Class ConsultationEvent_UpdateLastNotifiedOnEventSessionsViewModelCollection
    Inherits ListBaseViewModelCollection(Of ConsultationEvent_UpdateLastNotifiedOnEventSessionsViewModel)

#Region " Constructors "
#Region " New "

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' For data which has no relationship with another table. We use the parent container.
    ''' </summary>
    ''' <param name="ParentContainerViewModel"></param>
    Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
        MyBase.New()
        ' With this constructor the collection hangs only off the container and has no updateable
        ' or dependency parent.
        Me.ParentUpdateableViewModel = Nothing
        ParentViewModel = Nothing
        IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel

        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    ''' <summary>
    ''' For data which IS a dependancy item
    ''' </summary>
    ''' <param name="ParentUpdateableViewModel"></param>
    ''' <param name="ParentContainerViewModel"></param>
    ''' <param name="ParentViewModel"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel,
                   ByVal ParentContainerViewModel As IContainerViewModel,
                   Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)
        MyBase.New()
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' When no separate ParentViewModel is given, the updateable parent doubles as it.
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
#Region " ViewModel Management "

#Region " Add New Item "

    Public Overloads Function _
        Add(ByVal ConsultationEvent_UpdateLastNotifiedOnEventSessionsModel As _
            ConsultationEvent_UpdateLastNotifiedOnEventSessionsModel) _
        As ConsultationEvent_UpdateLastNotifiedOnEventSessionsViewModel

        ' The constructor runs with Attach = True, so the item is already in VmList when this
        ' returns. ItemModel is assigned afterwards by the With block, so InitialiseViewModel runs
        ' before the model is present.
        Dim ViewModel As _
            New ConsultationEvent_UpdateLastNotifiedOnEventSessionsViewModel(Me, True) _
                With {.ItemModel = ConsultationEvent_UpdateLastNotifiedOnEventSessionsModel}

        Return ViewModel
    End Function

#End Region
#Region " Update Item "

    Public Async Function _
        GetItemsAsync(ConsultationEvent As _
            Guid) As _
        Task(Of ServerModelListReplyContext(Of ConsultationEvent_UpdateLastNotifiedOnEventSessionsModel))

        ' A new proxy is built for each call, passing UseMaster. The raw reply is returned to the
        ' caller whether or not it succeeded.
        Dim UpdateLastNotifiedOnEventSessionsReply = _
                Await New ConsultationEventProxy(UseMaster, False) _
                    .UpdateLastNotifiedOnEventSessionsAsync(ConsultationEvent)

        Await LoadListAsync(UpdateLastNotifiedOnEventSessionsReply)

        Return UpdateLastNotifiedOnEventSessionsReply
    End Function
#End Region
#Region " Load Item "

    Private Overloads Async Function _
        LoadListAsync(ByVal ServerReply As _
            ServerModelListReplyContext(Of ConsultationEvent_UpdateLastNotifiedOnEventSessionsModel)) _
        As Task

        ' On a failed reply the current items are kept, but RefreshCollectionList still runs.
        If ServerReply.Success = True Then
            VmList.Clear()
            For Each Model In ServerReply.ModelList
                ' The new item is not stored in a variable because its constructor has already
                ' added it to VmList. Each InitialiseDataloadAsync is awaited before the next
                ' model is handled, so items load one at a time in reply order.
                Await New ConsultationEvent_UpdateLastNotifiedOnEventSessionsViewModel(Me, True) With {.ItemModel = Model} _
                    .InitialiseDataloadAsync()
            Next

            RaisePropertyChanged("vmList")
        End If
        ' After every load the current record is reset to the first item.
        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)
    End Function
#End Region
#End Region
#End Region

End Class
