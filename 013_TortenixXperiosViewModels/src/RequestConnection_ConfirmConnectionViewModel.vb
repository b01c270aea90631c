' Wraps the models returned by a request-connection confirm call in a list view model and per-item
' view models, exposing each item's error message and error number with labels, tooltips and
' visibility for binding. GetItemsAsync calls the proxy and then LoadListAsync, which rebuilds
' VmList only when the reply succeeded. Items add themselves to the collection's VmList in their
' constructor when Attach is true. Property setters write into the shared ItemModel and flag the
' model, the item and, when attached, the collection as modified.
Option Explicit On
Option Infer On
Option Strict On


Imports System.ComponentModel
Imports HtmlAgilityPack

Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class RequestConnection_ConfirmConnectionViewModelCollection
    Inherits ListBaseViewModelCollection(Of RequestConnection_ConfirmConnectionViewModel)

#Region "Constructors"
    ''' <summary>
    ''' Only runs the base constructor; unlike the other constructors it does not call
    ''' InitialiseViewModel or DefineMenuToolBar, and the design-mode property relies on it to get a
    ''' bare collection.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Container-only form: the parent updateable and parent view model are cleared and the
    ''' collection is marked as not a dependency before initialisation.
    ''' </summary>
    Public Sub New(ParentContainerViewModel As IContainerViewModel)
        MyBase.ParentUpdateableViewModel = Nothing
        MyBase.ParentViewModel = Nothing
        MyBase.IsDependancyViewModel = False
        MyBase.ParentContainerViewModel = ParentContainerViewModel
        Call InitialiseViewModel()
        Call DefineMenuToolBar()
    End Sub

    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing)
        MyBase.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' When no separate ParentViewModel is passed, the updateable parent doubles as the parent
        ' view model.
        If ParentViewModel Is Nothing Then
            MyBase.ParentViewModel = ParentUpdateableViewModel
        Else
            MyBase.ParentViewModel = ParentViewModel
        End If
        MyBase.ParentContainerViewModel = ParentContainerViewModel
        Call InitialiseViewModel()
        Call DefineMenuToolBar()
    End Sub

#End Region
    ''' <summary>
    ''' The item constructor with Attach set to True already appends the item to VmList, so only the
    ''' model needs assigning here; unlike the load path, InitialiseDataloadAsync is not awaited.
    ''' </summary>
    Public Function Add(RequestConnection_ConfirmConnectionModel As RequestConnection_ConfirmConnectionModel) As RequestConnection_ConfirmConnectionViewModel
        Dim NewRequestConnection_ConfirmConnectionViewModel As New RequestConnection_ConfirmConnectionViewModel(Me, True) With {
            .ItemModel = RequestConnection_ConfirmConnectionModel
        }

        Return NewRequestConnection_ConfirmConnectionViewModel
    End Function


    Public Async Function GetItemsAsync(RequestConnectionID As Guid,
                                        TuitionApplicant As Guid) As Task(Of ServerModelListReplyContext(Of RequestConnection_ConfirmConnectionModel))
        ' A new proxy is created per call; the reply is returned to the caller whether or not it
        ' succeeded, so the caller can check Success itself.
        Dim ServerReply = Await New RequestConnectionProxy(UseMaster, False).ConfirmConnectionAsync(RequestConnectionID, TuitionApplicant)

        Await LoadListAsync(ServerReply)

        Return ServerReply
    End Function


    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of RequestConnection_ConfirmConnectionModel)) As Task
        If ServerReply.Success Then

            ' Clearing happens only on success, so a failed reply leaves the previously loaded
            ' items in place.
            VmList.Clear()

            For Each RequestConnection_ConfirmConnectionModel As RequestConnection_ConfirmConnectionModel In ServerReply.ModelList
                ' Attach is True, so constructing the item is what adds it to VmList; no explicit
                ' Add is needed.
                Dim NewRequestConnection_ConfirmConnectionViewModel As New RequestConnection_ConfirmConnectionViewModel(Me, True) With {
                    .ItemModel = RequestConnection_ConfirmConnectionModel
                }
                ' Each item's data load is awaited in turn, so items initialise one after another
                ' rather than concurrently.
                Await NewRequestConnection_ConfirmConnectionViewModel.InitialiseDataloadAsync
            Next

            RaisePropertyChanged(NameOf(vmList))

        End If

        ' Runs even when the reply failed, so the view is refreshed in both cases.
        Call RefreshCollectionList(SetCurrentRecordEnum.DatabaseRefetch)
    End Function

End Class

Public Class RequestConnection_ConfirmConnectionViewModel
    Inherits ListItemBaseViewModel

    Public ReadOnly Property ParentCollection As RequestConnection_ConfirmConnectionViewModelCollection
        Get
            ' DirectCast fails at run time if the base collection is of another type, and yields
            ' Nothing when no collection is set.
            ParentCollection = DirectCast(MyBase.ParentListCollection, RequestConnection_ConfirmConnectionViewModelCollection)
        End Get
    End Property

    Public Property ItemModel As RequestConnection_ConfirmConnectionModel
        Get
            Return DirectCast(MyBase.ItemModelBase, RequestConnection_ConfirmConnectionModel)
        End Get
        Set
            MyBase.ItemModelBase = Value
        End Set
    End Property


#Region "Properties"
    <VSEditor("", "ErrorMessage", MaxLength:=4000)>
    Public Property ErrorMessage() As String
        Get
            ' In design mode a placeholder string is shown; otherwise Nothing is returned when no
            ' model is loaded.
            Return If(Bootstrapper.IsDesignMode, "(ErrorMessage Value)",
            If(ItemModel IsNot Nothing, ItemModel.ErrorMessage, Nothing))
        End Get
        Set(value As String)
            ' A Nothing value makes the setter do nothing, so this path never stores Nothing.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.ErrorMessage
                If ChangePropertyValue(ItemModel.ErrorMessage, value, NameOf(ErrorMessage)) Then
                    RaisePropertyChanged(NameOf(ErrorMessage))
                    RaisePropertyChanged(NameOf(ErrorMessage_Visible))
                End If

                ' The modification flags and PropertyModified are applied even when
                ' ChangePropertyValue reports no change.
                ItemModel.MarkAsModified()
                ' The parent collection is flagged only for attached items.
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(ErrorMessage), OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ErrorMessage_Label As String
        Get
            Dim LabelDsc = ""
            ' A user-defined label takes precedence; otherwise the language lookup is used with
            ' the English text as its fallback.
            If Not UserGetLabelDsc(NameOf(ErrorMessage), LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString(NameOf(ErrorMessage), "Error Message")

            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property ErrorMessage_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ErrorMessage))
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.UserDefined
                    If ViewMode = ViewModeEnum.Edit Then
                        ' In edit mode an empty message hides the field; in VB a Nothing string
                        ' compares equal to "", so a missing message is hidden too.
                        If ErrorMessage = "" Then Return False
                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property
    Public ReadOnly Property ErrorMessage_ToolTip As String
        Get
            Dim ToolTip = UserDefinedToolTip(NameOf(ErrorMessage))
            If ToolTip = "" Then ToolTip = "Enter ErrorMessage"

            Return ToolTip
        End Get
    End Property

    <VSEditor("", "ErrorNumber")>
    Public Property ErrorNumber() As Integer?
        Get
            ' Design mode shows 1; otherwise the model's nullable number passes through, or
            ' Nothing when there is no model.
            Return If(Bootstrapper.IsDesignMode, 1, If(ItemModel IsNot Nothing, If(ItemModel.ErrorNumber.HasValue, ItemModel.ErrorNumber, Nothing), Nothing))
        End Get
        Set(value As Integer?)
            ' Unlike ErrorMessage, a Nothing value is accepted here, which is how
            ' ErrorNumber_IsChecked clears the number.
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.ErrorNumber
                If ChangePropertyValue(ItemModel.ErrorNumber, value, NameOf(ErrorNumber)) Then
                    RaisePropertyChanged(NameOf(ErrorNumber))
                    RaisePropertyChanged(NameOf(ErrorNumber_Visible))
                End If

                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(ErrorNumber), OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ErrorNumber_Label As String
        Get
            Dim LabelDsc = ""
            If Not UserGetLabelDsc(NameOf(ErrorNumber), LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString(NameOf(ErrorNumber), "Error Number")

            Return LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Mirrors whether ErrorNumber has a value: setting False clears the number, while setting True
    ''' leaves it unchanged and only raises notifications.
    ''' </summary>
    Public Property ErrorNumber_IsChecked As Boolean
        Get
            Return ErrorNumber IsNot Nothing
        End Get
        Set
            Dim OldValue = ErrorNumber IsNot Nothing
            If Not Value Then
                ErrorNumber = Nothing
            End If
            RaisePropertyChanged(NameOf(ErrorNumber_IsChecked))
            RaisePropertyChanged(NameOf(ErrorNumber_Visible))
            PropertyModified(NameOf(ErrorNumber_IsChecked), OldValue, True)
        End Set
    End Property
    Public ReadOnly Property ErrorNumber_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ErrorNumber))
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.UserDefined
                    If ViewMode = ViewModeEnum.Edit Then
                        ' With a nullable, Nothing = 0 gives Nothing, which If treats as False; so
                        ' in edit mode 0 hides the field but a missing number keeps it visible.
                        If ErrorNumber = 0 Then Return False
                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property
    Public ReadOnly Property ErrorNumber_ToolTip As String
        Get
            Dim ToolTip = UserDefinedToolTip(NameOf(ErrorNumber))
            ' Falls back to a fixed English prompt when no user-defined tooltip exists.
            If ToolTip = "" Then ToolTip = "Enter ErrorNumber"

            Return ToolTip
        End Get
    End Property

    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            ' Both parent references come from the owning collection and are Nothing for an item
            ' with no collection.
            Return If(ParentCollection Is Nothing, Nothing, ParentCollection.ParentUpdateableViewModel)
        End Get
    End Property

    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            Return If(ParentCollection Is Nothing, Nothing, ParentCollection.ParentContainerViewModel)
        End Get
    End Property

#End Region

#Region "Constructors"
    Public Sub New(ParentCollection As RequestConnection_ConfirmConnectionViewModelCollection, Attach As Boolean)
        ' In design mode the item gets no parent collection and is not added to any list, but is
        ' still initialised below.
        If Not Bootstrapper.IsDesignMode Then
            MyBase.ParentListCollection = ParentCollection
            Me.Attached = Attach
            If Attach Then Me.ParentCollection.VmList.Add(Me)
        End If
        ' Fixed type description, set for every item regardless of design mode.
        Me.ItemTypeDsc = "RequestConnection_ConfirmConnections"
        Call InitialiseViewModel()
        Call DefineMenuToolBar()
    End Sub

#End Region

#Region "Designmode Support"
    Public Shared ReadOnly Property RequestConnection_ConfirmConnectionViewModel_DesignMode As RequestConnection_ConfirmConnectionViewModel
        Get
            ' Each access builds a new unattached-to-data collection and item, so repeated reads
            ' return different instances.
            Dim NewRequestConnection_ConfirmConnection = New RequestConnection_ConfirmConnectionViewModel(New RequestConnection_ConfirmConnectionViewModelCollection(), True)
            Dim NewRequestConnection_ConfirmConnectionModel As New RequestConnection_ConfirmConnectionModel
            ' Assigned through ItemModelBase directly, bypassing the typed ItemModel setter, with
            ' an empty model so bound fields have something to read.
            NewRequestConnection_ConfirmConnection.ItemModelBase = NewRequestConnection_ConfirmConnectionModel

            Return NewRequestConnection_ConfirmConnection
        End Get
    End Property

#End Region
End Class
