' Declares a read-only view of remission evidence attached to a request connection, backed by an
' LKRequestConnectionRemissionEvidenceModel.
Imports System
Imports Tortenix.Xperios.Models


Public Interface ILKRequestConnectionRemissionEvidenceViewModel
    Inherits ILKBaseViewModel

    Property LKRequestConnectionRemissionEvidenceModel As LKRequestConnectionRemissionEvidenceModel

    ''' <summary>
    ''' Required, unlike the nullable references on the similar activity-level evidence view.
    ''' </summary>
    ReadOnly Property RequestConnectionID As Guid
    ReadOnly Property RemissionEvidenceDsc As String
    ReadOnly Property MediaType As String
    ReadOnly Property FileExtension As String
    ''' <summary>
    ''' A plain string, and the interface does not check it as a URL.
    ''' </summary>
    ReadOnly Property LinkURL As String
    ReadOnly Property DateEvidenceProvided As DateTime

End Interface
