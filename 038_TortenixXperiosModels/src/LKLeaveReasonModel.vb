Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

''' <summary>
'''Represents Reasons why staff have taken leave of abscence for the LKLeaveReason table
''' </summary>
''' <remarks>
'''LeaveReason
'''LeaveReasonDsc
'''ApplyToTuition
'''ApplyToGroupMemberships
'''ApplyToHires
'''ApplyToEvents
'''ApplyToAuditions
'''ApplyToExams
'''ApplyToStudies
'''ArchiveAll IDs For this table are Guids
''' </remarks>
Public Class LKLeaveReasonModel
    Inherits BaseModel
    Implements ILKRowBaseModel


    <DataMember> Public Property LeaveReason As Guid
    <DataMember> Public Property LeaveReasonDsc As String
    ''' <summary>
    ''' Each ApplyTo flag is a plain Boolean defaulting to False, so a new reason covers none of
    ''' these areas until set.
    ''' </summary>
    <DataMember> Public Property ApplyToTuition As Boolean
    <DataMember> Public Property ApplyToGroupMemberships As Boolean
    <DataMember> Public Property ApplyToHires As Boolean
    <DataMember> Public Property ApplyToEvents As Boolean
    <DataMember> Public Property ApplyToAuditions As Boolean
    <DataMember> Public Property ApplyToExams As Boolean
    <DataMember> Public Property ApplyToStudies As Boolean
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    ''' <summary>
    ''' ID has no storage of its own and always returns LeaveReason, so the two cannot differ
    ''' and ID changes only when LeaveReason is set.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return Me.LeaveReason
        End Get
    End Property
End Class
