' Wraps one selectable email item of a contact activity in a list item view model, so that a list
' view can show and edit it. The item reads and writes its data through an ItemModel held in the
' base class, and it reaches its parent updateable and container view models through its parent
' collection. When the single ContactActivityItem field is set, the change is marked on the model,
' on the item and, if the item is attached, on the parent collection. The label, visibility and
' tooltip for that field first ask user-defined hooks and only then fall back to defaults.
Imports System.Drawing
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels


Partial Public Class ContactActivity_SelectEmailItemsToProcessViewModel
    Inherits ListItemBaseViewModel

#Region "Model Generic Properties"

    Public ReadOnly Property ParentCollection() As ContactActivity_SelectEmailItemsToProcessViewModelCollection
        Get
            Return ParentListCollection
        End Get
    End Property

    ''' <summary>
    ''' Typed view of the base ItemModelBase; the item's other properties read and write their data
    ''' through this model.
    ''' </summary>
    Public Property ItemModel() As ContactActivity_SelectEmailItemsToProcessModel
        Get
            Return ItemModelBase
        End Get
        Set(ByVal value As ContactActivity_SelectEmailItemsToProcessModel)
            ItemModelBase = value
        End Set
    End Property

#End Region

#Region "Model Interface Properties"

    <VSEditor("tblContactActivityItem", "ContactActivityItem")>
    Public Property ContactActivityItem() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.ContactActivityItem
                Else
                    Return Nothing
                End If
            End If

        End Get

        Set(Value As Guid)
            Dim OldValue As Guid

            If ItemModel IsNot Nothing Then
                OldValue = ItemModel.ContactActivityItem
                ' The change event is raised only when ChangePropertyValue returns True, but the
                ' modified marking and the PropertyModified call below run either way, passing the
                ' value captured before the change.
                If ChangePropertyValue(ItemModel.ContactActivityItem, Value, "ContactActivityItem") Then
                    RaisePropertyChanged("ContactActivityItem")
                End If
                ItemModel.MarkAsModified()
                ' Only an attached item is in the collection's VmList, so only then does its edit
                ' flag the parent collection as modified.
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of Guid)("ContactActivityItem", OldValue, True)
            Else
                ' With no model there is nothing to store into, so the assignment is silently
                ' dropped.
                Exit Property
            End If
        End Set
    End Property

    Public ReadOnly Property ContactActivityItem_Label() As String
        Get

            Dim UserDefinedProperty As String = ""

            ' A user-defined label takes precedence; otherwise the language lookup is used, with
            ' "Contact Activity Item" as its fallback text.
            If UserGetLabelDsc("ContactActivityItem", UserDefinedProperty) Then
                Return UserDefinedProperty
            Else
                Return XperiosLanguage.GetLanguageString("ContactActivityItem", "Contact Activity Item")
            End If
        End Get
    End Property

    Public ReadOnly Property ContactActivityItem_Visible() As Boolean
        Get

            ' The field's visibility comes from the user code check, and any result outside the
            ' listed cases hides the field.
            Select Case UserCodeCheckVisibility("ContactActivityItem")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ViewMode
                    Return ViewMode Or True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property ContactActivityItem_ToolTip() As String
        Get
            Dim UserDefinedToolTip As String

            UserDefinedToolTip = Me.UserDefinedToolTip("ContactActivityItem")

            ' An empty user tooltip falls back to the fixed prompt text.
            If UserDefinedToolTip = "" Then
                UserDefinedToolTip = "Enter ContactActivityItem"
            End If

            Return UserDefinedToolTip
        End Get

    End Property

#End Region

#Region "View Model Generic Properties"

    ''' <summary>
    ''' The Parent Updateable View Model is the root of the database Record
    ''' Only update-able view models contain the details of a database table.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel() As IUpdateableViewModel
        Get
            ' Returns Nothing rather than failing when the item has no parent collection, for
            ' example when it was built in design mode, where the constructor does not assign one.
            If ParentCollection Is Nothing Then
                Return Nothing
            End If
            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property

    ''' <summary>
    ''' All View Models have a view container model, 
    ''' unless it's been specifcally designed with No View Container
    ''' This is the container that will display the current view model
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel() As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            End If
            Return ParentCollection.ParentContainerViewModel

        End Get
    End Property

#End Region

#Region "Constructors"

    ''' <summary>
    ''' In design mode the constructor skips linking to the parent, but it still runs the
    ''' initialisation and the toolbar setup.
    ''' </summary>
    Public Sub New(ParentCollection As ContactActivity_SelectEmailItemsToProcessViewModelCollection, Attach As Boolean)

        MyBase.New()

        If Not Bootstrapper.IsDesignMode Then

            Me.ParentListCollection = ParentCollection
            Attached = Attach

            ' Attaching registers the item in the parent's VmList, so building an attached item is
            ' enough to add it to the list.
            If Attach Then Me.ParentCollection.VmList.Add(Me)

        End If

        ItemTypeDsc = "ContactActivity_SelectEmailItemsToProcesss"

        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

#End Region

#Region "Design Mode Constructor"

    ''' <summary>
    ''' Each read builds a fresh collection, attaches a new item to it and gives that item an empty
    ''' model for the designer.
    ''' </summary>
    Public Shared ReadOnly Property ContactActivity_SelectEmailItemsToProcessViewModel_DesignMode() As ContactActivity_SelectEmailItemsToProcessViewModel

        Get
            Dim ContactActivity_SelectEmailItemsToProcess As New ContactActivity_SelectEmailItemsToProcessViewModel(New ContactActivity_SelectEmailItemsToProcessViewModelCollection, True)

            Dim ContactActivity_SelectEmailItemsToProcessModel As New ContactActivity_SelectEmailItemsToProcessModel()

            ContactActivity_SelectEmailItemsToProcess.ItemModelBase = ContactActivity_SelectEmailItemsToProcessModel

            Return ContactActivity_SelectEmailItemsToProcess

        End Get

    End Property

#End Region

End Class
