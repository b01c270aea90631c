' Declares a read-only view of a school category over an LKSchoolCategoryModel.
Imports System
Imports Tortenix.Xperios.Models


Public Interface ILKSchoolCategoryViewModel
    Inherits ILKBaseViewModel

    Property LKSchoolCategoryModel As LKSchoolCategoryModel

    ReadOnly Property SchoolCategoryDsc As String

End Interface
