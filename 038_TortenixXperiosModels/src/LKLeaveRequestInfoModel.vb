Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

''' <summary>
'''Represents Reasons why staff have taken leave of abscence for the LKLeaveRequestInfo table
''' </summary>
''' <remarks>
'''LeaveRequestInfoID
'''LeaveRequestInfoDsc
'''LeaveRequestInfoFull
'''ApplyToTuition
'''ApplyToGroupMemberships
'''ApplyToHires
'''ApplyToEvents
'''ApplyToAuditions
'''ApplyToExams
'''ApplyToStudies
'''ArchiveAll IDs For this table are Guids
''' </remarks>
Public Class LKLeaveRequestInfoModel
    Inherits BaseModel
    Implements ILKRowBaseModel


    <DataMember> Public Property LeaveRequestInfoID As Guid
    <DataMember> Public Property LeaveRequestInfoDsc As String
    ''' <summary>
    ''' LeaveRequestInfoFull is held separately from LeaveRequestInfoDsc; neither is derived
    ''' from the other in this class.
    ''' </summary>
    <DataMember> Public Property LeaveRequestInfoFull As String
    ''' <summary>
    ''' Every ApplyTo flag defaults to False on a new instance.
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
    ''' ID always returns LeaveRequestInfoID, so anything keyed on ID follows a change to
    ''' LeaveRequestInfoID.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return Me.LeaveRequestInfoID
        End Get
    End Property
End Class
