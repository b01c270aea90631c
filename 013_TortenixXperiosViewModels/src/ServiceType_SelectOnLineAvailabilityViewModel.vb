' Loads the service types' online-availability list from the server and exposes each entry to a UI
' as an item view model with a category code, a description, labels, visibility and tooltips.
' GetItemsAsync asks ServiceTypeProxy for the list and hands the reply to LoadListAsync. On
' success that clears VmList, builds one attached item per model and awaits each item's data load.
' Attached items add themselves to their collection's VmList, so the collection never appends them
' directly. Item setters write into the model and flag the model, the item and, when attached, the
' collection as modified.
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels.XperiosLanguage

Imports System.ComponentModel
Imports Tortenix.Core.ViewModels

<TypeConverter(GetType(ExpandableObjectConverter))> Public Class ServiceType_SelectOnLineAvailabilityViewModelCollection
    Inherits ListBaseViewModelCollection(Of ServiceType_SelectOnLineAvailabilityViewModel)

#Region "Initialisation"

    Sub New()
    End Sub

    Sub New(ByVal ParentContainerViewModel As IContainerViewModel)

        ' A collection built from a container alone has no updateable parent and no parent view
        ' model.
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing

        IsDependancyViewModel = False

        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    'Create a new collection
    Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)

        Me.ParentUpdateableViewModel = ParentUpdateableViewModel

        ' When no separate parent view model is supplied, the updateable parent serves as both.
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

    Public Function Add(ByVal ServiceType_SelectOnLineAvailabilityModel As ServiceType_SelectOnLineAvailabilityModel) As ServiceType_SelectOnLineAvailabilityViewModel
        ' The item's constructor already appends it to VmList because Attach is True. The With
        ' initialiser runs after the constructor, so the model is still unset while
        ' InitialiseViewModel and DefineMenuToolBar run.
        Return New ServiceType_SelectOnLineAvailabilityViewModel(Me, True) With {.ItemModel = ServiceType_SelectOnLineAvailabilityModel}
    End Function

    Public Async Function GetItemsAsync() As Task(Of ServerModelListReplyContext(Of ServiceType_SelectOnLineAvailabilityModel))

        ' The reply is returned as well as loaded, so callers can check Success themselves.
        Dim ServerReply As ServerModelListReplyContext(Of ServiceType_SelectOnLineAvailabilityModel) = Await New ServiceTypeProxy(Me.UseMaster, False).SelectOnLineAvailabilityAsync
        Await Me.LoadListAsync(ServerReply)

        Return ServerReply

    End Function

    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of ServiceType_SelectOnLineAvailabilityModel)) As Task

        ' On a failed reply the existing items stay in place, but the refresh below still runs.
        If ServerReply.Success Then
            'We successfully obtained a model list from the server
            Me.VmList.Clear()

            For Each Model As ServiceType_SelectOnLineAvailabilityModel In ServerReply.ModelList

                ' No explicit VmList.Add is needed here, since attaching in the constructor does
                ' it. Each item's load is awaited before the next item is built, so items load one
                ' at a time in server order.
                Dim NewItemVM As ServiceType_SelectOnLineAvailabilityViewModel = New ServiceType_SelectOnLineAvailabilityViewModel(Me, True) With {.ItemModel = Model}
                Await NewItemVM.InitialiseDataloadAsync

            Next

            ' Raised once after the whole list is rebuilt rather than once per item.
            RaisePropertyChanged("vmList")

        End If

        ' Runs on both success and failure and keeps the current item where it was.
        RefreshCollectionList(SetCurrentRecordEnum.CurrentItemUnchanged)
    End Function

End Class

<TypeConverter(GetType(ExpandableObjectConverter))> Public Class ServiceType_SelectOnLineAvailabilityViewModel
    Inherits ListItemBaseViewModel

#Region "ParentCollection and parent View Model handlers"

    ''' <summary>
    ''' Nothing in design mode, because the constructor skips linking the collection there.
    ''' </summary>
    Public ReadOnly Property ParentCollection As ServiceType_SelectOnLineAvailabilityViewModelCollection
        Get
            Return ParentListCollection
        End Get
    End Property

    ''' <summary>
    ''' Typed view over the base's ItemModelBase, which holds the same object.
    ''' </summary>
    Public Overloads Property ItemModel As ServiceType_SelectOnLineAvailabilityModel
        Get
            Return ItemModelBase
        End Get
        Set
            ItemModelBase = Value
        End Set
    End Property

#End Region

#Region "Database linked properties"

    <VSEditor("tblServiceTypeCategory", NameOf(ServiceType_SelectOnLineAvailabilityModel.ServiceTypeCategory))>
    Public Property ServiceTypeCategory As Byte
        Get
            ' Inside a Get, assigning to the property name sets its return value, so design mode
            ' shows 1 without needing a model.
            If Bootstrapper.IsDesignMode Then
                ServiceTypeCategory = 1
            Else
                ' For a Byte, Nothing converts to 0, so an item without a model reads as category
                ' 0.
                If ItemModel Is Nothing Then Return Nothing

                Return ItemModel.ServiceTypeCategory
            End If
        End Get
        Set(value As Byte)
            If ItemModel Is Nothing Then Exit Property

            Dim Original As Byte = ItemModel.ServiceTypeCategory

            ' ChangePropertyValue decides whether a change notice is raised. The modified flags
            ' and PropertyModified below run even when the value was unchanged.
            If ChangePropertyValue(ItemModel.ServiceTypeCategory, value, NameOf(ServiceTypeCategory)) Then
                RaisePropertyChanged(NameOf(ServiceTypeCategory))
            End If

            ItemModel.MarkAsModified()
            ' Only an attached item marks its collection as modified.
            If Me.Attached Then ParentCollection.Modified = True
            Me.Modified = True

            ' Original was captured before the change so the previous value can be reported.
            PropertyModified("ServiceTypeCategory", Original, True)
        End Set
    End Property

    Public ReadOnly Property ServiceTypeCategory_Label As String
        Get
            Dim S As String = ""
            ' A user-defined label takes priority. When none is found, the language lookup is used
            ' with the English default text.
            If UserGetLabelDsc("ServiceTypeCategory", S) = False Then S = GetLanguageString(NameOf(ServiceTypeCategory), "Service Type Category")
            Return S
        End Get
    End Property

    Public ReadOnly Property ServiceTypeCategory_Visible As Boolean
        Get
            ' A user rule of Visible or NotVisible overrides the default. UseDefault shows the
            ' field in every view mode, and any other result hides it.
            Select Case Me.UserCodeCheckVisibility("ServiceTypeCategory")
                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = ViewModeEnum.Designer Then Return True
                    If Me.ViewMode = ViewModeEnum.Insert Then Return True

                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ServiceTypeCategory_ToolTip As String
        Get
            Dim S As String = Me.UserDefinedToolTip("ServiceTypeCategory")
            ' An empty user tooltip falls back to a fixed prompt.
            If S = "" Then S = "Enter ServiceTypeCategory"
            Return S
        End Get
    End Property

    <VSEditor("tblServiceTypeCategory", NameOf(ServiceType_SelectOnLineAvailabilityModel.ServiceTypeCategoryDsc), MaxLength:=50)>
    Public Property ServiceTypeCategoryDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                ServiceTypeCategoryDsc = "(ServiceTypeCategoryDsc Value)"
            Else
                If ItemModel Is Nothing Then Return Nothing

                Return ItemModel.ServiceTypeCategoryDsc
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored, but an empty string is stored.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property

            Dim Original As String = ItemModel.ServiceTypeCategoryDsc

            If ChangePropertyValue(ItemModel.ServiceTypeCategoryDsc, value, NameOf(ServiceTypeCategoryDsc)) Then
                RaisePropertyChanged(NameOf(ServiceTypeCategoryDsc))
            End If

            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Me.Modified = True

            PropertyModified("ServiceTypeCategoryDsc", Original, True)
        End Set
    End Property

    Public ReadOnly Property ServiceTypeCategoryDsc_Label As String
        Get
            Dim S As String = ""
            If UserGetLabelDsc("ServiceTypeCategoryDsc", S) = False Then S = GetLanguageString(NameOf(ServiceTypeCategoryDsc), "Service Type Category")
            Return S
        End Get
    End Property

    Public ReadOnly Property ServiceTypeCategoryDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceTypeCategoryDsc")
                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    ' Under UseDefault the description always shows outside View mode. In View
                    ' mode it is hidden when empty; for example, a description of Nothing compares
                    ' equal to "" and hides the field.
                    If Me.ViewMode <> ViewModeEnum.View Then Return True

                    If Me.ServiceTypeCategoryDsc = "" Then Return False

                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ServiceTypeCategoryDsc_ToolTip As String
        Get
            Dim S As String = Me.UserDefinedToolTip("ServiceTypeCategoryDsc")
            If S = "" Then S = "Enter ServiceTypeCategoryDsc"
            Return S
        End Get
    End Property

#End Region

    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            ' Items without a collection, such as design-mode instances, have no parent.
            If Me.ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return Me.ParentCollection.ParentUpdateableViewModel
            End If
        End Get
    End Property

    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If Me.ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return Me.ParentCollection.ParentContainerViewModel
            End If
        End Get
    End Property

#Region "Initialisation"

    Public Sub New(ParentCollection As ServiceType_SelectOnLineAvailabilityViewModelCollection, ByVal Attach As Boolean)

        ' In design mode the item is neither linked to the collection nor added to it.
        If Not Bootstrapper.IsDesignMode Then
            Me.ParentListCollection = ParentCollection
            Me.Attached = Attach	'We need to set this flag before we use the ParentCollection as it is as property that depends on the collection
            If Attach Then Me.ParentCollection.VmList.Add(Me)
        End If

        ' Set before InitialiseViewModel so that initialisation can read it.
        ItemTypeDsc = "ServiceType_SelectOnLineAvailabilitys"

        InitialiseViewModel()
        DefineMenuToolBar()

    End Sub

    Public Shared ReadOnly Property ServiceType_SelectOnLineAvailabilityViewModel_DesignMode As ServiceType_SelectOnLineAvailabilityViewModel
        Get
            ' Each read builds a fresh instance over an empty collection and an empty model. In
            ' design mode the constructor ignores the collection, and the model is set through
            ' ItemModelBase.
            Dim VM As New ServiceType_SelectOnLineAvailabilityViewModel(New ServiceType_SelectOnLineAvailabilityViewModelCollection, True)

            Dim M As New ServiceType_SelectOnLineAvailabilityModel

            VM.ItemModelBase = M

            Return VM
        End Get
    End Property

#End Region


End Class
