' Declares a read-only view of a report discipline over an LKReportDisciplineModel.
Imports System
Imports Tortenix.Xperios.Models


Public Interface ILKReportDisciplineViewModel
    Inherits ILKBaseViewModel

    Property LKReportDisciplineModel As LKReportDisciplineModel

    ReadOnly Property DisciplineDsc As String

End Interface
