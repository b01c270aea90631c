' Declares a read-only view linking a report pupil, a technique and a level, backed by an
' LKReportPupilLevelModel.
Imports System
Imports Tortenix.Xperios.Models


Public Interface ILKReportPupilLevelViewModel
    Inherits ILKBaseViewModel

    Property LKReportPupilLevelModel As LKReportPupilLevelModel

    ''' <summary>
    ''' All three identifiers are non-nullable, so every row names all three.
    ''' </summary>
    ReadOnly Property ReportPupil As Guid
    ReadOnly Property ReportTechnique As Guid
    ReadOnly Property ReportLevel As Guid

End Interface
