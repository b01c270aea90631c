Imports Tortenix.Xperios.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Public Class Diary_SelectPupilAttendanceViewModel
    Inherits ListItemBaseViewModel
#Region "viewmodel control variables"
    Public ReadOnly Property ParentCollection() As Diary_SelectPupilAttendanceViewModelCollection
        Get
            Return Me.ParentListCollection
        End Get
    End Property

#End Region
#Region "Properties"
    Public Property ItemModel() As Diary_SelectPupilAttendanceModel
        Get
            Return Me.ItemModelBase
        End Get
        Set(ByVal value As Diary_SelectPupilAttendanceModel)
            Me.ItemModelBase = value
        End Set
    End Property
#End Region
    Public Sub New(ByVal ParentCollection As Diary_SelectPupilAttendanceViewModelCollection, ByVal Attach As Boolean)
        ' In design mode no parent is stored and Attached is left unset, so ParentCollection
        ' returns Nothing and the row joins no list.
        If Not Bootstrapper.IsDesignMode Then
            Me.ParentListCollection = ParentCollection
            Me.Attached = Attach
            ' Only attached rows join the parent's VmList, and property setters flag the parent
            ' Modified only when Attached is true.
            If Attach Then
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If
        Me.ItemTypeDsc = "Diary_SelectPupilAttendances"
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub
    Public Shared ReadOnly Property Diary_SelectPupilAttendanceViewModel_DesignMode() As Diary_SelectPupilAttendanceViewModel
        Get
            ' This parent is never assigned in design mode, so it only satisfies the constructor
            ' signature.
            Dim ParentCollection As New Diary_SelectPupilAttendanceViewModelCollection
            Dim res As New Diary_SelectPupilAttendanceViewModel(ParentCollection, True)
            Dim mdl As New Diary_SelectPupilAttendanceModel
            res.ItemModelBase = mdl
            Return res
        End Get
    End Property
End Class
