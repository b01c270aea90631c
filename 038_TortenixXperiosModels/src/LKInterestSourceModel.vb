' Pairs an interest source Guid with its description as a lookup row. ID returns InterestSource on
' every read, and Archive is an unattributed settable flag.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKInterestSourceModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    <DataMember()>
    Public Property InterestSource As Guid

    <DataMember()>
    Public Property InterestSourceDsc As String

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return InterestSource
        End Get
    End Property

End Class
