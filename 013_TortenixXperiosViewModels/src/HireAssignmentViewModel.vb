Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' One resource assigned to a hire. Values come from the HireAssignmentModel when one is held,
''' else from the lookup row.
''' </summary>
Public Class HireAssignmentViewModel
    Inherits ListModifyItemBaseViewModel

    Public Sub New(ByVal ParentCollection As HireAssignmentViewModelCollection, Attach As Boolean, ByVal ItemModel As Core.IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)
        MyBase.New()
        Me.ParentListCollection = ParentCollection
        Me.ParentViewModel = ParentCollection?.ParentViewModel
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        If (Attach) Then
            Me.ParentCollection.VmList.Add(Me)
        End If
        Me.ItemTypeDsc = "HireAssignments"

        Me.InitialiseViewModel()

    End Sub

    ''' <summary>
    ''' An empty lookup row is made only when the constructor was given none.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        If LKViewModel Is Nothing Then
            LKViewModel = New LKHireAssignmentViewModel With {.LKHireAssignmentModel = New LKHireAssignmentModel}
        End If
    End Sub

    Public Shadows ReadOnly Property ParentCollection As HireAssignmentViewModelCollection
        Get
            Return CType(ParentListCollection, HireAssignmentViewModelCollection)
        End Get
    End Property

    Public Shadows Property ItemModel As HireAssignmentModel
        Get
            Return CType(ItemModelBase, HireAssignmentModel)
        End Get
        Set(value As HireAssignmentModel)
            ItemModelBase = value
        End Set
    End Property

    Public ReadOnly Property LKHireAssignmentViewModel As LKHireAssignmentViewModel
        Get
            Return DirectCast(LKViewModel, LKHireAssignmentViewModel)
        End Get
    End Property

    Public ReadOnly Property DateProvided As Date?
        Get
            If ItemModel IsNot Nothing Then Return ItemModel.DateProvided
            Return LKHireAssignmentViewModel?.DateProvided
        End Get
    End Property

    Public ReadOnly Property DateReturned As Date?
        Get
            If ItemModel IsNot Nothing Then Return ItemModel.DateReturned
            Return LKHireAssignmentViewModel?.DateReturned
        End Get
    End Property

    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.RootViewModel
            End If
        End Get
    End Property

End Class
