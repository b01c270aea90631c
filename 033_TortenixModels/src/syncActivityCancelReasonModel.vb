''' <summary>
''' Serialised cancel reason. Its DataMember fields are the key, description and archive flag,
''' matching the lookup row.
''' </summary>
Public Class syncActivityCancelReasonModel
    Inherits Tortenix.Xperios.Core.BaseModel
    <System.Runtime.Serialization.DataMember()>
    Public Property ActivityCancelReason As System.Guid
    <System.Runtime.Serialization.DataMember()>
    Public Property ActivityCancelReasonDsc As String
    ''' <summary>
    ''' Archive is part of the sync data, so the flag travels with each reason.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()>
    Public Property Archive As Boolean

    ''' <summary>
    ''' The Activity Cancel Reason holds a list of Reasons why a Class is cancelled
    ''' for instance, the trainer being absent etc
    ''' </summary>
    Public Sub New()
    End Sub


End Class
