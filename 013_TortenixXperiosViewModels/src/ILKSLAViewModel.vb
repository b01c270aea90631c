' Declares a read-only view of a service-level agreement over an LKSLAModel.
Imports System
Imports Tortenix.Xperios.Models

Public Interface ILKSLAViewModel
    Inherits ILKBaseViewModel

    Property LKSLAModel As LKSLAModel

    ReadOnly Property ContactID As Guid
    ReadOnly Property AcademicYear As Guid
    ReadOnly Property AgreementDate As DateTime
    ''' <summary>
    ''' Nullable beside the required AgreementDate, so an agreement can exist unsigned. SignedBy is
    ''' likewise optional.
    ''' </summary>
    ReadOnly Property AgreementSigned As DateTime?
    ReadOnly Property SignedBy As Guid?
    ReadOnly Property PONumber As String
    ReadOnly Property Status As String
    ReadOnly Property LastEmailNotification As DateTime?
    ReadOnly Property ContactName As String

End Interface
