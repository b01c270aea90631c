Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

''' <summary>
'''Represents A Leave of Abscence Request for the LKLeaveRequest table
''' </summary>
''' <remarks>
'''LeaveRequest
'''NonWorkingTime
'''RequestDate
'''Approved
'''ResponseDate
'''ResponseBy
'''ArchiveAll IDs For this table are Guids
''' </remarks>
Public Class LKLeaveRequestModel
    Inherits BaseModel
    Implements ILKRowBaseModel


    <DataMember> Public Property LeaveRequest As Guid
    <DataMember> Public Property NonWorkingTime As Guid
    <DataMember> Public Property RequestDate As Date
    ''' <summary>
    ''' Approved alone cannot tell an unanswered request from a refused one, as both read False.
    ''' </summary>
    <DataMember> Public Property Approved As Boolean
    ''' <summary>
    ''' Nullable, unlike RequestDate, which reads as Date.MinValue if never set.
    ''' </summary>
    <DataMember> Public Property ResponseDate As Date?
    <DataMember> Public Property ResponseBy As Date?
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return Me.LeaveRequest
        End Get
    End Property
End Class
