' Read-only view of one academic year lookup, backed by a settable LKAcademicYearModel. It exposes
' the description, year number, default first session and session count, schedule and progression
' flags, and four optional invoicing open dates.
Imports Tortenix.Xperios.Models

Public Interface ILKAcademicYearViewModel
    Inherits ILKBaseViewModel

    Property LKAcademicYearModel As LKAcademicYearModel
    ReadOnly Property AcademicYearDsc As String
    ReadOnly Property AcademicYearNo As Integer
    ReadOnly Property DefaultFirstSession As Date
    ReadOnly Property DefaultSessions As Byte
    ReadOnly Property OpenSchedule As Boolean
    ReadOnly Property OpenProgression As Boolean
    ReadOnly Property OpenOrganisationInvoicing As Date?
    ReadOnly Property OpenIndividualInvoicing As Date?
    ReadOnly Property OpenOrganisationApplicationInvoicing As Date?
    ReadOnly Property OpenIndividualApplicationInvoicing As Date?

End Interface
