' Describes one line of a refund as a serializable row, tied to its parent through TransID and
' exposed to row-based code through the ILKRowBaseModel key and Archive flag.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKDLRefundLineModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    <DataMember>
    Public Property TransLineID As Guid

    <DataMember>
    Public Property TransID As Guid

    <DataMember>
    Public Property RefundType As Byte

    <DataMember>
    Public Property CardTransaction As Guid?

    <DataMember>
    Public Property ManualRef As String

    <DataMember>
    Public Property TransValue As Decimal

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    ''' <summary>
    ''' ID is computed on each read, so changing TransLineID changes ID with it.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return TransLineID
        End Get
    End Property


End Class
