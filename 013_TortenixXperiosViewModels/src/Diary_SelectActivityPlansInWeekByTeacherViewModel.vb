Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports TortenixCoreEnums = Tortenix.Core.ViewModels.TortenixCoreEnums
#If DEBUG Then
Imports System.Diagnostics
#End If
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

'ViewModel to display Select Activity Plans In Week By Teacher data and operations to the UI.
''' <summary>
''' List item for one activity plan in a teacher's week. It exposes no fields of its own, so plan
''' data is reached through ItemModel.
''' </summary>
Public Class Diary_SelectActivityPlansInWeekByTeacherViewModel
    Inherits ListItemBaseViewModel
#Region "Properties"

    ''' <summary>List Collection containing this viewmodel</summary>
    Public ReadOnly Property ParentCollection As Diary_SelectActivityPlansInWeekByTeacherViewModelCollection
        Get
            ' Nothing passes through DirectCast unchanged, which is the design-mode case. A
            ' collection of another type throws.
            Return DirectCast(ParentListCollection, Diary_SelectActivityPlansInWeekByTeacherViewModelCollection)
        End Get
    End Property

    ''' <summary>Item Model for this viewmodel</summary>
    Public Property ItemModel As Diary_SelectActivityPlansInWeekByTeacherModel
        Set
            ItemModelBase = Value
        End Set
        Get
            Return CType(ItemModelBase, Diary_SelectActivityPlansInWeekByTeacherModel)
        End Get
    End Property


#End Region
#Region "State Properties"

    ''' <summary>Immediate parent viewmodel, which may which contains this viewmodel. May be different from the Dependency parent. ie Questions have an answer as a dependancy parent, and an invigilator as immediate parent.</summary>
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            ' Returns Nothing in design mode, where the constructor leaves the collection unset.
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property

    ''' <summary>Containing viewmodel, used for property modified events.</summary>
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

#End Region
#Region "Constructor"

    ''' <summary>ViewModel Constructor</summary>
    ''' <param name="ParentCollection">Owner viewmodel which contains this viewmodel.</param>
    ''' <param name="Attach">Attach this viewmodel to the collection viewmodel? If yes the collection viewmodel is notified. Otherwise it is not aware of the viewmodel.</param>
    Public Sub New(ByVal ParentCollection As Diary_SelectActivityPlansInWeekByTeacherViewModelCollection, ByVal Attach As Boolean)
        ' Design mode skips attaching, so the item is created without a parent collection.
        If Bootstrapper.IsDesignMode = False Then
            MyBase.ParentListCollection = ParentCollection
            MyClass.Attached = Attach
            If Attach = True Then Me.ParentCollection.VmList.Add(Me)
        End If
        ' Assigned in both modes, before InitialiseViewModel runs.
        ItemTypeDsc = "Diary_SelectActivityPlansInWeekByTeachers"

        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    ''' <summary>Viewmodel Constructor</summary>
    ''' <remarks>For design mode - DO NOT USE!</remarks>
    Public Shared ReadOnly Property Diary_SelectActivityPlansInWeekByTeacherViewModel_DesignMode As Diary_SelectActivityPlansInWeekByTeacherViewModel
        Get
            ' The constructor does not attach to this collection in design mode. A default model
            ' is set directly on ItemModelBase.
            Dim VM As Diary_SelectActivityPlansInWeekByTeacherViewModel = New Diary_SelectActivityPlansInWeekByTeacherViewModel(New Diary_SelectActivityPlansInWeekByTeacherViewModelCollection(), True)
            Dim M As Diary_SelectActivityPlansInWeekByTeacherModel = New Diary_SelectActivityPlansInWeekByTeacherModel
            VM.ItemModelBase = M
            Return VM
        End Get
    End Property

#End Region
End Class
