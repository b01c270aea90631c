Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

''' <summary>
''' List row model for a service-type change request task. Every field starts at "", 0,
''' Guid.Empty or Nothing, so a row that was never filled still returns a value on every getter.
''' </summary>
Public Class ServiceType_ChangeRequestTaskModel
    Inherits ListBaseModel

#Region "note"
    ''' <summary>
    ''' Poll Task View always contains the columns below obtained from vw_TaskServiceTypeChangeRequest.
    ''' The data is contained in multiple tables namely: vw_TaskServiceTypeChangeRequest, vw_ServiceTypeTask and vw_tmcContactTask.
    ''' These tables follow the rule below with ServiceTypeCategory being a value:
    ''' ServiceTypeCategory [Task.ID].[vw_TaskServiceTypeChangeRequest.ServiceTypeCategory] and vw_TaskServiceTypeChangeRequest.ServiceType=[vw_ServiceTypeTask.ID]
    ''' </summary>
    ''' <remarks></remarks>

    ''' <summary>
    ''' This column will always be sourced from vw_ServiceTypeTask, this is used to derive the source table thereafter.
    ''' If ServiceTypeCategory is greater than 0 then the source table is vw_ServiceTypeTask.
    ''' </summary>
    ''' <remarks></remarks>
    Private _ServiceTypeCategory As Integer = 0
    ''' <summary>
    ''' ServiceTypeCategory starts at 0. A row whose category was never set therefore looks the
    ''' same as one explicitly set to 0, and code that branches on this value cannot tell the
    ''' two apart.
    ''' </summary>
    <DataMember()> _
    Public Property ServiceTypeCategory As Integer
        Get
            Return _ServiceTypeCategory
        End Get
        Set(value As Integer)
            _ServiceTypeCategory = value
        End Set
    End Property

    ''' <summary>
    ''' ServiceType column will always reference the column called [Task.ID] in the vw_ServiceTypeTask table ?
    ''' </summary>
    ''' <remarks></remarks>
    Private _ServiceType As Guid = Guid.Empty
    ''' <summary>
    ''' The property is not nullable, so Guid.Empty is the only "unset" value. There is no
    ''' separate missing state.
    ''' </summary>
    <DataMember()> _
    Public Property ServiceType As Guid
        Get
            Return _ServiceType
        End Get
        Set(value As Guid)
            _ServiceType = value
        End Set
    End Property

    '''<summary>
    ''' ID column will always reference the column [Task.ID]. If ServicTypeCategory is 0 then this column is used to get the tmcVenueTask.ID.
    ''' </summary>
    ''' <remarks></remarks>
    Private _ID As Guid = Guid.Empty
    ''' <summary>
    ''' ID follows the same rule. It reads Guid.Empty until assigned, and the setter accepts any
    ''' Guid, including Guid.Empty.
    ''' </summary>
    <DataMember()> _
    Public Property ID As Guid
        Get
            Return _ID
        End Get
        Set(value As Guid)
            _ID = value
        End Set
    End Property
#End Region

    'Column Definitions
    Private _ActivityDsc As String = ""
    <DataMember()> _
    Public Property ActivityDsc As String
        Get
            Return _ActivityDsc
        End Get
        Set(value As String)
            _ActivityDsc = value
        End Set
    End Property

    ''' <summary>
    ''' Nullable, so a task with no request date keeps Nothing rather than Date.MinValue. Check
    ''' HasValue before reading Value.
    ''' </summary>
    Private _ChangeRequestDate As Date?
    <DataMember()> _
    Public Property ChangeRequestDate As Date?
        Get
            Return _ChangeRequestDate
        End Get
        Set(value As Date?)
            _ChangeRequestDate = value
        End Set
    End Property

    ''' <summary>
    ''' The "" default covers only the unassigned case. The setter stores whatever it is given,
    ''' so assigning Nothing makes the getter return Nothing.
    ''' </summary>
    Private _ChangeRequestInfo As String = ""
    <DataMember()> _
    Public Property ChangeRequestInfo As String
        Get
            Return _ChangeRequestInfo
        End Get
        Set(value As String)
            _ChangeRequestInfo = value
        End Set
    End Property

    Private _FirstName As String = ""
    <DataMember()> _
    Public Property FirstName As String
        Get
            Return _FirstName
        End Get
        Set(value As String)
            _FirstName = value
        End Set
    End Property

    Private _LastName As String = ""
    <DataMember()> _
    Public Property LastName As String
        Get
            Return _LastName
        End Get
        Set(value As String)
            _LastName = value
        End Set
    End Property

End Class
