' Declares a read-only view linking a report technique to a report level, backed by an
' LKReportTechniqueLevelModel.
Imports System
Imports Tortenix.Xperios.Models


Public Interface ILKReportTechniqueLevelViewModel
    Inherits ILKBaseViewModel

    Property LKReportTechniqueLevelModel As LKReportTechniqueLevelModel

    ''' <summary>
    ''' Both identifiers are required, since neither is nullable.
    ''' </summary>
    ReadOnly Property ReportTechnique As Guid
    ReadOnly Property ReportLevel As Guid

End Interface
