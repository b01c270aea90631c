' Pairs a teaching group Guid with its description as an ILKRowBaseModel row.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKTeachingGroupModel
    Inherits BaseModel
    Implements ILKRowBaseModel

#Region "Properties"
    <DataMember>
    Public Property TeachingGroup As Guid
    <DataMember>
    Public Property TeachingGroupDsc As String
    ''' <summary>
    ''' Unlike the two properties above, Archive carries no DataMember attribute.
    ''' </summary>
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return Me.TeachingGroup
        End Get
    End Property

#End Region

#Region "Methods"

#End Region

End Class
