' Loads rows of Models.Contact_UpdateInvalidDiaryExportModel through the contact proxy and wraps
' each row in an item view model that exposes RecordsUpdated with label, visibility and tooltip
' helpers. GetItemsAsync calls the proxy and hands the reply to LoadListAsync, which rebuilds the
' list. An attached item joins the collection's vmList from its own constructor, so neither
' LoadListAsync nor Add adds it. Items reach their parents through ParentCollection, and an edit
' to RecordsUpdated flags the model, the item and, when attached, the collection as modified.
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Public Class Contact_UpdateInvalidDiaryExportViewModelCollection
    Inherits ListBaseViewModelCollection(Of Contact_UpdateInvalidDiaryExportViewModel)

#Region "Constructor"
    Public Sub New()
        MyBase.new()
    End Sub

    ''' <summary>
    ''' Top-level list with no updateable parent: the parent links are cleared and it is not a
    ''' dependency view model. The parents are set before InitialiseViewModel and DefineMenuToolBar
    ''' run.
    ''' </summary>
    Public Sub New(ParentContainerViewModel As IContainerViewModel)
        MyBase.New()
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        MyBase.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing)
        MyBase.New()
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' When no separate ParentViewModel is given, the updateable parent also serves as
        ' ParentViewModel.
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

#Region "List Functions"

    Public Overloads Function Add(Contact_UpdateInvalidDiaryExportModel As Models.Contact_UpdateInvalidDiaryExportModel) As Contact_UpdateInvalidDiaryExportViewModel
        ' Passing True makes the constructor add the item to vmList, so the returned item is
        ' already in the list.
        Dim vm = New Contact_UpdateInvalidDiaryExportViewModel(Me, True) With {.ItemModel = Contact_UpdateInvalidDiaryExportModel}
        Return vm
    End Function
#End Region

#Region "Server Functions"

    ''' <summary>
    ''' Returns the proxy reply after loading it, so callers can check Success.
    ''' </summary>
    Public Async Function GetItemsAsync() As Task(Of ServerModelListReplyContext(Of Models.Contact_UpdateInvalidDiaryExportModel))
        Dim ContactProxy As New DataProxy.ContactProxy(Me.UseMaster, False)
        Dim ServerModel = Await ContactProxy.UpdateInvalidDiaryExportAsync()
        Await LoadListAsync(ServerModel)
        Return ServerModel
    End Function

    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of Models.Contact_UpdateInvalidDiaryExportModel)) As Task
        ' A failed reply returns before clearing, so the existing rows and the current record stay
        ' as they were and no change is announced.
        If Not ServerReply.Success Then Return
        VmList.Clear()

        For Each Contact_UpdateInvalidDiaryExportModel As Models.Contact_UpdateInvalidDiaryExportModel In ServerReply.ModelList
            ' Each item attaches itself to vmList in its constructor, and each
            ' InitialiseDataloadAsync is awaited, so items load one after another in reply order.
            Await (New Contact_UpdateInvalidDiaryExportViewModel(Me, True) With {.ItemModel = Contact_UpdateInvalidDiaryExportModel}).InitialiseDataloadAsync
        Next
        RaisePropertyChanged("vmList")
        ' The notification and the refresh happen once, after the loop, and the first row becomes
        ' current.
        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.SetAsFirst)
    End Function

#End Region


End Class

Public Class Contact_UpdateInvalidDiaryExportViewModel
    Inherits ListItemBaseViewModel

#Region "Parent Objects"
    ''' <summary>
    ''' CType throws if ParentListCollection holds a collection of another type.
    ''' </summary>
    Public Overloads ReadOnly Property ParentCollection As Contact_UpdateInvalidDiaryExportViewModelCollection
        Get
            Return CType(Me.ParentListCollection, Contact_UpdateInvalidDiaryExportViewModelCollection)
        End Get
    End Property
#End Region

#Region "Database Fields"

    Public Overloads Property ItemModel As Models.Contact_UpdateInvalidDiaryExportModel
        Get
            Return CType(ItemModelBase, Models.Contact_UpdateInvalidDiaryExportModel)
        End Get
        Set(ByVal value As Models.Contact_UpdateInvalidDiaryExportModel)
            ItemModelBase = value
        End Set
    End Property

    <VSEditor("", "RecordsUpdated")>
    Public Overloads Property RecordsUpdated As Integer
        Get
            ' Design mode shows 1 as sample data, and with no model set the value reads 0.
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.RecordsUpdated
            Else
                Return 0
            End If
        End Get
        Set(ByVal value As Integer)
            'Declarations
            Dim fieldValue As Integer
            'Check whether model is set
            If ItemModel IsNot Nothing Then 'Model is set
                'Get old value and set new value in the model
                fieldValue = ItemModel.RecordsUpdated
                ' fieldValue keeps the value from before the change so that PropertyModified can
                ' report it. The changed event is raised only when ChangePropertyValue returns
                ' True, but the model and the item are marked modified either way.
                If ChangePropertyValue(Of Integer)(ItemModel.RecordsUpdated, value, "RecordsUpdated") Then RaisePropertyChanged("RecordsUpdated")
                ' With no model set, the whole setter does nothing. An unattached item leaves the
                ' collection's Modified flag alone.
                ItemModel.MarkAsModified()
                'Notify Parent that a property has changed.

                'Update IsModified flag
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                'Raise Property has changed event.
                PropertyModified("RecordsUpdated", fieldValue, True)
            End If
        End Set
    End Property

#Region "RecordsUpdated Properties"

    Public ReadOnly Property RecordsUpdated_Label As String
        Get
            Dim fieldLabel As String = ""

            ' A user-defined label wins; otherwise the language string is used, with "Records
            ' Updated" as its fallback.
            If UserGetLabelDsc("RecordsUpdated", fieldLabel) Then Return fieldLabel

            Return XperiosLanguage.GetLanguageString("RecordsUpdated", "Records Updated")

        End Get
    End Property

    Public ReadOnly Property RecordsUpdated_Visible As Boolean
        Get
            'Check Code whether property has an entry
            Select Case UserCodeCheckVisibility("RecordsUpdated")
                Case TortenixCoreEnums.CheckVisibilityEnum.Not_Visible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                ' By default the field is hidden in Update view mode while its value is 0. For
                ' example, Update mode with 0 gives False, Update mode with 5 gives True, and any
                ' other view mode gives True.
                Case TortenixCoreEnums.CheckVisibilityEnum.Using_Default_Value
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Update Then
                        If RecordsUpdated = 0 Then Return False
                    End If
                    Return True
                ' An unrecognised visibility result hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property RecordsUpdated_ToolTip As String
        Get
            Dim fieldDsc = UserDefinedToolTip("RecordsUpdated")
            ' An empty user tooltip falls back to a fixed text.
            If fieldDsc = "" Then fieldDsc = "Enter RecordsUpdated"
            Return fieldDsc
        End Get
    End Property


#End Region

#End Region


#Region "Parent Objects"
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            ' Returns Nothing instead of throwing when no parent collection is set, as for an item
            ' built in design mode.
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

#Region "Constructor"

    Public Sub New(ParentCollection As Contact_UpdateInvalidDiaryExportViewModelCollection, Attach As Boolean)
        MyBase.New()
        ' In design mode the item is neither linked to the collection nor added to vmList.
        If Not Bootstrapper.IsDesignMode Then
            Me.ParentListCollection = ParentCollection
            Me.Attached = Attach
            If Attach Then
                Me.ParentCollection.vmList.Add(Me)
            End If
        End If
        ItemTypeDsc = "Contact_UpdateInvalidDiaryExports"
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

#End Region

#Region "Design Mode Instance & Initialise"
    Public Shared ReadOnly Property Contact_UpdateInvalidDiaryExportViewModel_DesignMode As Contact_UpdateInvalidDiaryExportViewModel
        Get
            ' Each read builds a new collection, item and empty model. The item is not added to
            ' that collection, because design mode skips attaching.
            Dim Contact_UpdateInvalidDiaryExportVM As New Contact_UpdateInvalidDiaryExportViewModel(New Contact_UpdateInvalidDiaryExportViewModelCollection, True)
            Dim Contact_UpdateInvalidDiaryExportModel As New Models.Contact_UpdateInvalidDiaryExportModel
            Contact_UpdateInvalidDiaryExportVM.ItemModelBase = Contact_UpdateInvalidDiaryExportModel
            Return Contact_UpdateInvalidDiaryExportVM
        End Get
    End Property
#End Region

End Class
