' Declares a read-only view of a report technique category over an LKReportTechniqueCategoryModel.
Imports System
Imports Tortenix.Xperios.Models


Public Interface ILKReportTechniqueCategoryViewModel
    Inherits ILKBaseViewModel

    Property LKReportTechniqueCategoryModel As LKReportTechniqueCategoryModel

    ReadOnly Property CategoryDsc As String

End Interface
