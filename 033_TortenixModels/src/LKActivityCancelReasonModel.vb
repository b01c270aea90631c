''' <summary>
''' Lookup row for a cancel reason. Through ILKRowBaseModel it is seen only by its ID and
''' Archive flag.
''' </summary>
Public Class LKActivityCancelReasonModel
    Inherits Tortenix.Xperios.Core.BaseModel
    Implements ILKRowBaseModel
    Public Property ActivityCancelReason As System.Guid
    Public Property ActivityCancelReasonDsc As String
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    ''' <summary>
    ''' The Activity Cancel Reason holds a list of Reasons why a Class is cancelled
    ''' for instance, the trainer being absent etc
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Returns the ActivityCancelReason key, so ID and key always hold the same value.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return ActivityCancelReason
        End Get
    End Property

End Class
