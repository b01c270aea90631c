' Declares a read-only view linking a report discipline to a technique with an ordering position,
' backed by an LKReportDisciplineTechniqueModel.
Imports System
Imports Tortenix.Xperios.Models


Public Interface ILKReportDisciplineTechniqueViewModel
    Inherits ILKBaseViewModel

    Property LKReportDisciplineTechniqueModel As LKReportDisciplineTechniqueModel

    ReadOnly Property ReportDiscipline As Guid
    ReadOnly Property ReportTechnique As Guid
    ''' <summary>
    ''' A plain Integer, and the interface does not enforce unique positions.
    ''' </summary>
    ReadOnly Property Position As Integer

End Interface
