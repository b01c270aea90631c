' Minimal row model pairing a Funding Guid with its description. ID returns Funding, so the two
' always match, and Archive implements ILKRowBaseModel.Archive.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKFundingModel
    Inherits Core.BaseModel
    Implements ILKRowBaseModel
    <DataMember> Public Property Funding As Guid
    <DataMember> Public Property FundingDsc As String
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return Funding
        End Get
    End Property
End Class
