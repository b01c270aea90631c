' Declares a read-only view of a service request over an LKServiceRequestModel. It covers who
' books and pays, the service, resource and rate chosen, the quantity and duration, and the terms
' required.
Imports System
Imports Tortenix.Xperios.Models

Public Interface ILKServiceRequestViewModel
    Inherits ILKBaseViewModel

    Property LKServiceRequestModel As LKServiceRequestModel

    ReadOnly Property ContactCategory As Integer
    ReadOnly Property VenueID As Guid?
    ''' <summary>
    ''' Debtor, Booker, ServiceType, AcademicYear and ActivityRate are required, while VenueID and
    ''' the prospectus and resource identifiers are nullable.
    ''' </summary>
    ReadOnly Property Debtor As Guid
    ReadOnly Property Booker As Guid
    ReadOnly Property ServiceType As Guid
    ReadOnly Property AcademicYear As Guid
    ReadOnly Property RequestDate As DateTime
    ReadOnly Property Status As String
    ReadOnly Property ProspectusItem As Guid?
    ReadOnly Property ResourceGroup As Guid?
    ReadOnly Property ResourceID As Guid?
    ReadOnly Property ActivityRate As Guid
    ReadOnly Property FromDate As DateTime?
    ReadOnly Property Quantity As Integer
    ReadOnly Property Duration As Integer
    ''' <summary>
    ''' TermRequired1 to TermRequired6 are six fixed Boolean slots that cannot be Nothing. Adding a
    ''' term means changing the interface and every implementer.
    ''' </summary>
    ReadOnly Property TermRequired1 As Boolean
    ReadOnly Property TermRequired2 As Boolean
    ReadOnly Property TermRequired3 As Boolean
    ReadOnly Property TermRequired4 As Boolean
    ReadOnly Property TermRequired5 As Boolean
    ReadOnly Property TermRequired6 As Boolean
    ''' <summary>
    ''' Both processing dates are nullable, so Nothing means that step has no date recorded.
    ''' </summary>
    ReadOnly Property DateApprovedByTeacher As DateTime?
    ReadOnly Property DateProcessed As DateTime?
    ReadOnly Property Notes As String

End Interface
