' Read-only view of one academic year term lookup, backed by a settable LKAcademicYearTermModel.
' It exposes the term's description, year Guid, term number and date range, up to three optional
' break ranges, a default first session and session count, and four optional invoicing open dates.
Imports Tortenix.Xperios.Models

Public Interface ILKAcademicYearTermViewModel
    Inherits ILKBaseViewModel

    Property LKAcademicYearTermModel As LKAcademicYearTermModel
    ReadOnly Property AcademicYearTermDsc As String
    ReadOnly Property AcademicYear As Guid
    ReadOnly Property TermNo As Byte
    ReadOnly Property FromDate As Date
    ReadOnly Property ToDate As Date
    ReadOnly Property BreakFromDate As Date?
    ReadOnly Property BreakToDate As Date?
    ReadOnly Property DefaultFirstSession As Date
    ReadOnly Property DefaultSessions As Byte
    ReadOnly Property BreakFromDate1 As Date?
    ReadOnly Property BreakToDate1 As Date?
    ReadOnly Property BreakFromDate2 As Date?
    ReadOnly Property BreakToDate2 As Date?
    ReadOnly Property OpenOrganisationInvoicing As Date?
    ReadOnly Property OpenIndividualInvoicing As Date?
    ReadOnly Property OpenOrganisationApplicationInvoicing As Date?
    ReadOnly Property OpenIndividualApplicationInvoicing As Date?

End Interface
