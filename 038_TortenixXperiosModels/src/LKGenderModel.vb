' Row model for a gender entry holding a description, a SelfIdentify flag and a Pronoun string. ID
' returns the Gender Guid and Archive is a settable flag.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKGenderModel
    Inherits Core.BaseModel
    Implements ILKRowBaseModel
    <DataMember> Public Property Gender As Guid
    <DataMember> Public Property GenderDsc As String
    <DataMember> Public Property SelfIdentify As Boolean
    <DataMember> Public Property Pronoun As String
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return Gender
        End Get
    End Property
End Class
