' Declares a read-only view of remission evidence over an LKRemissionEvidenceModel, covering the
' file or link details and the date the evidence was provided.
Imports System
Imports Tortenix.Xperios.Models


Public Interface ILKRemissionEvidenceViewModel
    Inherits ILKBaseViewModel

    Property LKRemissionEvidenceModel As LKRemissionEvidenceModel

    ReadOnly Property ActivityID As Guid
    ReadOnly Property RemissionEvidenceDsc As String
    ReadOnly Property MediaType As String
    ReadOnly Property FileExtension As String
    ReadOnly Property LinkURL As String
    ReadOnly Property DateEvidenceProvided As DateTime
    ReadOnly Property ServiceTypeCategory As Byte
    ''' <summary>
    ''' TuitionApplicant, GroupMemberID and HireID are all nullable, so a record need not reference
    ''' any of them, whereas ActivityID above must always have a value.
    ''' </summary>
    ReadOnly Property TuitionApplicant As Guid?
    ReadOnly Property GroupMemberID As Guid?
    ReadOnly Property HireID As Guid?

End Interface
