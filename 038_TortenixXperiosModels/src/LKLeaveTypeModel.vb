Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

''' <summary>
'''Represents a Type of leave for the LKLeaveType table
''' </summary>
''' <remarks>
'''LeaveType
'''LeaveTypeDsc
'''ColourHex
'''Icon
'''TakeFromAllowance
'''NeedsApprovalAll IDs For this table are Guids
''' </remarks>
Public Class LKLeaveTypeModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    <DataMember> Public Property LeaveType As Guid
    <DataMember> Public Property LeaveTypeDsc As String
    ''' <summary>
    ''' Stored exactly as given; nothing in this class checks that it holds a valid hex colour.
    ''' </summary>
    <DataMember> Public Property ColourHex As String
    <DataMember> Public Property Icon As String
    ''' <summary>
    ''' Both flags default to False, so a new type has each switched off until set.
    ''' </summary>
    <DataMember> Public Property TakeFromAllowance As Boolean
    <DataMember> Public Property NeedsApproval As Boolean
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return Me.LeaveType
        End Get
    End Property
End Class
