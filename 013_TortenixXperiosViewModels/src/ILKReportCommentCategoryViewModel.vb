' Declares a read-only view of a report comment category over an LKReportCommentCategoryModel.
Imports System
Imports Tortenix.Xperios.Models


Public Interface ILKReportCommentCategoryViewModel
    Inherits ILKBaseViewModel

    Property LKReportCommentCategoryModel As LKReportCommentCategoryModel

    ReadOnly Property CategoryDsc As String

End Interface
