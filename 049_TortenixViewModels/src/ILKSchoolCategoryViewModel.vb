' Declares a school category view-model: a settable LKSchoolCategoryModel and its description
' text.
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models

Public Interface ILKSchoolCategoryViewModel
Inherits ILKBaseViewModel

Property LKSchoolCategoryModel As LKSchoolCategoryModel
    ReadOnly Property SchoolCategoryDsc As String
End Interface
