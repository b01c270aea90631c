' Lookup row for leave reasons: a Guid key, its description and an archive flag, reachable through
' ILKRowBaseModel.
Imports Tortenix.Core

Public Class LKLeaveReasonModel
    Inherits BaseModel
    Implements ILKRowBaseModel

#Region "Properties"
    Public Property LeaveReason As Guid
    Public Property LeaveReasonDsc As String
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
#End Region

#Region "ByPass Properties"
    ''' <summary>
    ''' Mirrors LeaveReason; ID has no storage of its own.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return LeaveReason
        End Get
    End Property
#End Region

End Class
