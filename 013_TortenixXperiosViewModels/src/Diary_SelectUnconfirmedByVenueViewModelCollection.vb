Option Strict On
Option Explicit On
Option Infer On

Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' Represents a View Model to encapsulate the base functionality to handle create, update and
''' delete tasks to the Diary - SelectUnconfirmedByVenue collection on the server.
''' </summary>
''' <remarks></remarks>
Public Class Diary_SelectUnconfirmedByVenueViewModelCollection
    Inherits ListBaseViewModelCollection(Of Diary_SelectUnconfirmedByVenueViewModel)

#Region "Foundation Methods"
    ''' <summary>
    ''' Starts a new instance of the view model.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' Only the base constructor runs here. No parents are set, and neither
        ' InitialiseViewModel nor DefineMenuToolBar is called, unlike the other constructors.
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Creates a new instance of this class.
    ''' </summary>
    ''' <param name="ParentContainerViewModel">Contains a reference to the parent container viewmodel.</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
        MyBase.New()

        'Assume is not a dependant Module
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing

        ' Standalone use: no parent record filters or updates this list.
        Me.IsDependancyViewModel = False

        'Define the parent viewmodel(s)
        Me.ParentContainerViewModel = ParentContainerViewModel

        'Initialise the new instance
        Me.InitialiseViewModel()

        'Defines the menu tool bar
        DefineMenuToolBar()
    End Sub

    ''' <summary>
    ''' Creates a new instance of this class.
    ''' </summary>
    ''' <param name="ParentUpdateableViewModel">Contains a reference to the updateable container viewmodel that contains this viewmodel.</param>
    ''' <param name="ParentContainerViewModel">Contains a reference to the parent container viewmodel.</param>
    ''' <param name="ParentViewModel">Explicitly define which parent viewmodel is hosting this system as the parent.</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)
        MyBase.New()

        'Assume it is a dependant module
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' When no explicit parent is given, the updateable container is also used as the
        ' parent record.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If

        'Define the parent viewmodel(s)
        Me.ParentContainerViewModel = ParentContainerViewModel

        'Initialise the new instance
        Me.InitialiseViewModel()

        'Defines the menu tool bar
        DefineMenuToolBar()
    End Sub
#End Region

#Region "Methods - Object Collection Management"
    ''' <summary>
    ''' Adds the viewmodel from the model.
    ''' </summary>
    ''' <param name="Diary_SelectUnconfirmedByVenueModel"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Function Add(ByVal Diary_SelectUnconfirmedByVenueModel As Diary_SelectUnconfirmedByVenueModel) As Diary_SelectUnconfirmedByVenueViewModel
        ' ItemModel is assigned after the constructor runs, so the constructor cannot read the
        ' model.
        Return New Diary_SelectUnconfirmedByVenueViewModel(Me, True) With {.ItemModel = Diary_SelectUnconfirmedByVenueModel}
    End Function

    ''' <summary>
    ''' Refresh the details in the specified modified record.
    ''' </summary>
    ''' <param name="ID">Contains the ID of the record that has been modified.</param>
    ''' <remarks></remarks>
    Public Overrides Sub RefreshModifiedItem(ByVal ID As Guid)

    End Sub

    ''' <summary>
    ''' Gets all registered list items by the specified venue and academic year.
    ''' </summary>
    ''' <param name="VenueID">Contains the ID of the venue where the current semester is located.</param>
    ''' <param name="AcademicYear">Contains the ID of the current academic year.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Async Function GetItemsAsync(ByVal VenueID As Guid, ByVal AcademicYear As Guid) As Task(Of ServerModelListReplyContext(Of Diary_SelectUnconfirmedByVenueModel))
        Dim ServerReply As ServerModelListReplyContext(Of Diary_SelectUnconfirmedByVenueModel)

        'Requery the server and get the data
        ServerReply = Await (New DiaryProxy(Me.UseMaster, False)).SelectUnconfirmedByVenueAsync(VenueID, AcademicYear)
        ' The list is replaced only when the reply succeeded. A failed reply keeps the
        ' previous items, but the collection is still refreshed.
        Await LoadListAsync(ServerReply)

        ' The reply is returned so the caller can check Success itself, since a failure is not
        ' raised as an exception.
        Return ServerReply
    End Function

    ''' <summary>
    ''' Loads a model list.
    ''' </summary>
    ''' <param name="ServerReply">The reply from the server.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of Diary_SelectUnconfirmedByVenueModel)) As Task
        'Check the load attempt was valid
        If ServerReply.Success = True Then

            'Clear the existing list
            VmList.Clear()

            ' An empty ModelList still clears the list, leaving it empty.
            For Each Diary_SelectUnconfirmedByVenueModel As Diary_SelectUnconfirmedByVenueModel In ServerReply.ModelList

                ' Items load one at a time, in the order the server returned them. Each
                ' InitialiseDataloadAsync finishes before the next view model is created.
                ' ItemModel is set by the initialiser only after the constructor has run.
                Await (New Diary_SelectUnconfirmedByVenueViewModel(Me, True) With {.ItemModel = Diary_SelectUnconfirmedByVenueModel}).InitialiseDataloadAsync()

            Next

            'Dont forget to raise a collection refresh to the parent view
            Me.RaisePropertyChanged("vmList")

        End If

        'Finally refresh the collection
        RefreshCollectionList(SetCurrentRecordEnum.Same)

    End Function
#End Region

End Class
