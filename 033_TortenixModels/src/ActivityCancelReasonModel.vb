' Represents an activity cancel reason as a record-card model. It holds a Guid key and a
' description, and the base overrides report them as the record ID, the display text and the table
' name "tblActivityCancelReason".
Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' Model for "Activity Cancel Reason" data
''' </summary>
Public Class ActivityCancelReasonModel
    Inherits RecordCardBaseModel


#Region "Model"

    <DataMember()>
    Public Property ActivityCancelReason() As Guid

    <DataMember()>
    Public Property ActivityCancelReasonDsc() As String

#End Region

#Region "Record Card Base"

    Public Overrides ReadOnly Property RecordTypeDsc() As String
        Get
            Return Me.ActivityCancelReasonDsc
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable() As String
        Get
            Return "tblActivityCancelReason"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID() As Guid
        Get
            Return Me.ActivityCancelReason
        End Get
    End Property

#End Region

    Public Sub New()
        ' A new Guid is generated for every instance, and the description starts empty rather than
        ' Nothing.
        Me.ActivityCancelReason = Guid.NewGuid
        Me.ActivityCancelReasonDsc = ""
        Me.Archive = False
    End Sub

End Class
