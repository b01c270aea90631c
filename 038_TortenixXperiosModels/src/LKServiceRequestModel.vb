' Describes one service request as a serializable model. It holds Guid links for debtor, booker,
' service type, academic year and activity rate, optional venue and resource links, quantity and
' duration, six term flags, and approval and processing dates. ServiceRequest serves as the
' Core.ILKRowBaseModel row ID.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKServiceRequestModel
    Inherits BaseModel
    Implements ILKRowBaseModel

#Region "const"

#End Region

#Region "var"

#End Region

#Region "prop"

    <DataMember>
    Public Property ServiceRequest As Guid
    <DataMember>
    Public Property ContactCategory As Integer
    <DataMember>
    Public Property VenueID As Guid?
    ''' <summary>
    ''' Debtor, Booker, ServiceType, AcademicYear and ActivityRate are non-nullable and read as
    ''' Guid.Empty if unset, whereas VenueID, ProspectusItem, ResourceGroup and ResourceID can be
    ''' Nothing.
    ''' </summary>
    <DataMember>
    Public Property Debtor As Guid
    <DataMember>
    Public Property Booker As Guid
    <DataMember>
    Public Property ServiceType As Guid
    <DataMember>
    Public Property AcademicYear As Guid
    ''' <summary>
    ''' RequestDate is a plain Date that defaults to Date.MinValue, while FromDate,
    ''' DateApprovedByTeacher and DateProcessed stay Nothing until set.
    ''' </summary>
    <DataMember>
    Public Property RequestDate As Date
    <DataMember>
    Public Property Status As String
    <DataMember>
    Public Property ProspectusItem As Guid?
    <DataMember>
    Public Property ResourceGroup As Guid?
    <DataMember>
    Public Property ResourceID As Guid?
    <DataMember>
    Public Property ActivityRate As Guid
    <DataMember>
    Public Property FromDate As Date?
    <DataMember>
    Public Property Quantity As Integer
    <DataMember>
    Public Property Duration As Integer
    ''' <summary>
    ''' The six TermRequired flags are independent, and nothing here ties them to each other.
    ''' </summary>
    <DataMember>
    Public Property TermRequired1 As Boolean
    <DataMember>
    Public Property TermRequired2 As Boolean
    <DataMember>
    Public Property TermRequired3 As Boolean
    <DataMember>
    Public Property TermRequired4 As Boolean
    <DataMember>
    Public Property TermRequired5 As Boolean
    <DataMember>
    Public Property TermRequired6 As Boolean
    <DataMember>
    Public Property DateApprovedByTeacher As Date?
    <DataMember>
    Public Property DateProcessed As Date?
    <DataMember>
    Public Property Notes As String

#End Region

#Region "ILKRowBaseModel"
    Public Property Archive As Boolean Implements Core.ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements Core.ILKRowBaseModel.ID
        Get
            Return ServiceRequest
        End Get
    End Property
#End Region

End Class
