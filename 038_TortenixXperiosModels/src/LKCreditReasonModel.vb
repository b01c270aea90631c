' Pairs a CreditReason Guid with its description text, exposed as a row through ILKRowBaseModel.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKCreditReasonModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    <DataMember()>
    Public Property CreditReason As Guid
    <DataMember()>
    Public Property CreditReasonDsc As String
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    ''' <summary>
    ''' ID simply returns CreditReason, so the two always match.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return CreditReason
        End Get
    End Property

End Class
