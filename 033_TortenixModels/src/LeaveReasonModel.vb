' Defines a leave reason record card with a Guid key and a description.
Imports Newtonsoft.Json
Imports System.ComponentModel.DataAnnotations
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class LeaveReasonModel
    Inherits RecordCardBaseModel

#Region "Properties"
    ' Table Properties
    Public Overrides ReadOnly Property RecordTypeDsc() As String
        Get
            Return LeaveReasonDsc
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable() As String
        Get
            Return "tblLeaveReason"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return LeaveReason
        End Get
    End Property

    ' Column Properties
    <DataMember()> Public Property LeaveReason() As Guid

    <DataMember()> Public Property LeaveReasonDsc() As String
#End Region

#Region "Methods"
    Public Sub New()
        MyBase.New()

        ' Guid.NewGuid gives every instance its own key at construction, and RecordUniqueID
        ' returns this value, so it is never Guid.Empty unless a caller assigns that.
        LeaveReason = Guid.NewGuid()
        LeaveReasonDsc = ""
        ' Archive is inherited from the base class, and a new reason starts unarchived.
        Archive = False

    End Sub
#End Region

End Class
