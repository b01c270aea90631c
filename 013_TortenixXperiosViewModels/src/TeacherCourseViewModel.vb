Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' One course of a teacher, held in the teacher's TeacherCourseViewModelCollection as a
''' qualification is held in its TeacherQualificationViewModelCollection.
''' </summary>
Public Class TeacherCourseViewModel
    Inherits ListModifyItemBaseViewModel

    Public ReadOnly Property ParentCollection() As TeacherCourseViewModelCollection
        Get
            Return DirectCast(ParentListCollection, TeacherCourseViewModelCollection)
        End Get
    End Property

    Public Property ItemModel() As TeacherCourseModel
        Get
            Return DirectCast(ItemModelBase, TeacherCourseModel)
        End Get
        Set(value As TeacherCourseModel)
            ItemModelBase = value
        End Set
    End Property

    Public Overrides ReadOnly Property RootViewModel() As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.RootViewModel
        End Get
    End Property

    ''' <summary>
    ''' With Attach the course joins ParentCollection's list.
    ''' </summary>
    Public Sub New(ParentCollection As TeacherCourseViewModelCollection, Attach As Boolean, ItemModel As IBaseModel)
        Me.ParentListCollection = ParentCollection
        Me.ParentViewModel = ParentCollection?.ParentViewModel
        Me.ItemModelBase = ItemModel
        Me.Attached = Attach
        Me.ComplexViewModel = False
        If Attach Then
            Me.ParentCollection.VmList.Add(Me)
        End If
        Me.ItemTypeDsc = "TeacherCourses"
        InitialiseViewModel()
    End Sub

End Class
