' Supplies a design-time instance of the collection for designers to bind to in place of live
' data. The getter returns a freshly built, empty collection.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Imports System.ComponentModel
Imports Tortenix.Xperios.ClientServices


''' <summary>
''' A Diary_SelectInForceDiaryForActivityAcademicYearStartDate ViewModel Collection
''' </summary>
Partial Public Class Diary_SelectInForceDiaryForActivityAcademicYearStartDateViewModelCollection

  Shared ReadOnly Property Diary_SelectInForceDiaryForActivityAcademicYearStartDateViewModelCollection_DesignMode As Diary_SelectInForceDiaryForActivityAcademicYearStartDateViewModelCollection
    Get
      'Sets the DesignMode Data for the View Model 
      Dim R As New Diary_SelectInForceDiaryForActivityAcademicYearStartDateViewModelCollection
      ' The sample item comes from the item class's own design-mode property and is not added to R
      ' here.
      Dim DesignItem As Diary_SelectInForceDiaryForActivityAcademicYearStartDateViewModel = Diary_SelectInForceDiaryForActivityAcademicYearStartDateViewModel.Diary_SelectInForceDiaryForActivityAcademicYearStartDateViewModel_DesignMode
      Return R
    End Get
  End Property

End Class
