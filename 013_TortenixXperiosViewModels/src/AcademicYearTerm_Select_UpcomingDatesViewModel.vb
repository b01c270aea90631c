' Declares the item's base class and gives typed access to the untyped parent collection and model
' it inherits. The companion partial uses these for every field read and write.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models

Partial Public Class AcademicYearTerm_Select_UpcomingDatesViewModel

    Inherits ListItemBaseViewModel

    ''' <summary>
    ''' DirectCast throws if ParentListCollection holds another collection type; Nothing passes
    ''' through unchanged.
    ''' </summary>
    Public Shadows ReadOnly Property ParentCollection As AcademicYearTerm_Select_UpcomingDatesViewModelCollection
        Get
            Return DirectCast(Me.ParentListCollection, AcademicYearTerm_Select_UpcomingDatesViewModelCollection)
        End Get
    End Property

    Public Shadows Property ItemModel As AcademicYearTerm_Select_UpcomingDatesModel
        Get
            Return DirectCast(Me.ItemModelBase, AcademicYearTerm_Select_UpcomingDatesModel)
        End Get
        Set(value As AcademicYearTerm_Select_UpcomingDatesModel)
            Me.ItemModelBase = value
        End Set
    End Property

End Class
