Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

''' <summary>
''' List row model for a service-type withdrawal request task. Every field starts at "", 0,
''' Guid.Empty or Nothing, so a row that was never filled still returns a value on every getter.
''' </summary>
Public Class ServiceType_WithdrawalRequestTaskModel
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
    ''' ServiceTypeCategory starts at 0. A row whose category was never set is indistinguishable
    ''' from one explicitly set to 0.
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
    ''' ID reads Guid.Empty until assigned, and the setter accepts any Guid, including
    ''' Guid.Empty.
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
    ''' Nullable, so a task with no leave date keeps Nothing rather than Date.MinValue. This
    ''' differs from WithdrawalRequest_TaskModel.LeaveRequestDate, which is a plain Date.
    ''' </summary>
    Private _LeaveRequestDate As Date?
    <DataMember()> _
    Public Property LeaveRequestDate As Date?
        Get
            Return _LeaveRequestDate
        End Get
        Set(value As Date?)
            _LeaveRequestDate = value
        End Set
    End Property

    ''' <summary>
    ''' The "" default covers only the unassigned case. Assigning Nothing through the setter
    ''' makes the getter return Nothing.
    ''' </summary>
    Private _LeaveRequestInfo As String = ""
    <DataMember()> _
    Public Property LeaveRequestInfo As String
        Get
            Return _LeaveRequestInfo
        End Get
        Set(value As String)
            _LeaveRequestInfo = value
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
