Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core

''' <summary>
''' Holds a school's contacts linked to a teacher for an academic year, loaded through the diary
''' proxy.
''' </summary>
Public Class Diary_SelectSchoolContactsByTeacherViewModelCollection
    Inherits ListBaseViewModelCollection(Of Diary_SelectSchoolContactsByTeacherViewModel)

#Region "Constructors & Initialisors"

    ''' <summary>Default constructor. This should never really be used except when serialising.</summary>
    Public Sub New()
        MyBase.New()

    End Sub
    ''' <summary>This constructor has been provided as a convenience for instantiating a Root ViewModel, or an item that has no parent,</summary>
    ''' <param name="ParentContainerViewModel">ViewModel containing the child collection</param>
    ''' <remarks>
    ''' This constructor provides a convenient way of creating an ViewModel without having to declare a parent model.
    ''' </remarks>
    Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
        ' The default constructor runs first, so the base setup is done before the parents are
        ' assigned.
        Me.New
        'Set Parent and Container ViewModels
        Me.ParentUpdateableViewModel = Nothing
        ParentViewModel = Nothing
        'Flag this as a root object, not a dependancy.
        Me.IsDependancyViewModel = False
        'Set Parent and Container ViewModels
        Me.ParentContainerViewModel = ParentContainerViewModel
        'Initialise the model
        InitialiseViewModel()
        'Setup Toolbar
        DefineMenuToolBar()
    End Sub

    ''' <summary>This constructor has been provided as a convenience for instantiating a collection from a parent ViewModel</summary>
    ''' <param name="ParentUpdateableViewModel">ViewModel containing the child collection</param>
    ''' <param name="ParentContainerViewModel">ViewModel containing the child collection</param>
    ''' <remarks>
    ''' This constructor provides a convenient way of creating an ViewModel without having to declare a parent model.
    ''' </remarks>
    Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing)
        Me.New
        'Set Parent and Container ViewModels
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' When no separate parent is given, the updateable parent also serves as ParentViewModel.
        If IsNothing(ParentViewModel) Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel
        'Initialise the model
        InitialiseViewModel()
        'Setup Toolbar
        DefineMenuToolBar()
    End Sub


#End Region


#Region "Public Functions"


    Public Function Add(ByVal Diary_SelectSchoolContactsByTeacherModel As Diary_SelectSchoolContactsByTeacherModel) As Diary_SelectSchoolContactsByTeacherViewModel

        ' This wraps a single model for display but, unlike LoadListAsync, does not call
        ' InitialiseDataloadAsync.
        Return New Diary_SelectSchoolContactsByTeacherViewModel(Me, True) With {.ItemModel = Diary_SelectSchoolContactsByTeacherModel}

    End Function

    ''' <summary>
    ''' The reply is returned after this collection has been loaded, so the caller can check Success
    ''' without reloading.
    ''' </summary>
    Public Async Function GetItemsAsync(ByVal TeacherID As Guid, ByVal AcademicYear As Guid) As Task(Of ServerModelListReplyContext(Of Diary_SelectSchoolContactsByTeacherModel))

        'Get the data from the proxy layer
        Dim ServerReply As ServerModelListReplyContext(Of Diary_SelectSchoolContactsByTeacherModel) =
            Await New DiaryProxy(Me.UseMaster, False).SelectSchoolContactsByTeacherAsync(TeacherID, AcademicYear)
        'Load the data we have received into this collection
        Await LoadListAsync(ServerReply)

        'Return the result
        Return ServerReply

    End Function


#End Region

#Region "Private Functions"

    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of Diary_SelectSchoolContactsByTeacherModel)) As Task
        If ServerReply.Success Then
            ' The list is cleared only on success, so a failed reply leaves the items already
            ' loaded in place.
            VmList.Clear()
            For Each model As Diary_SelectSchoolContactsByTeacherModel In ServerReply.ModelList
                Dim ViewModel = (New Diary_SelectSchoolContactsByTeacherViewModel(Me, True) With {.ItemModel = model})
                ' Each item's data load is awaited in turn, so every item is prepared before the
                ' first record is selected.
                Await ViewModel.InitialiseDataloadAsync()
            Next
            RaisePropertyChanged("vmList")
        End If
        ' This runs even when the reply failed, so the current record is reset to the first entry
        ' either way.
        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)
    End Function

#End Region

End Class
