' Declares a read-only view of a report technique over an LKReportTechniqueModel.
Imports System
Imports Tortenix.Xperios.Models


Public Interface ILKReportTechniqueViewModel
    Inherits ILKBaseViewModel

    Property LKReportTechniqueModel As LKReportTechniqueModel

    ReadOnly Property TechniqueDsc As String
    ReadOnly Property ReportTechniqueCategory As Guid
    ''' <summary>
    ''' A category description carried beside the required ReportTechniqueCategory identifier.
    ''' </summary>
    ReadOnly Property CategoryDsc As String

End Interface
