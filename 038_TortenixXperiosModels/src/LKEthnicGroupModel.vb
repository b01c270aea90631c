' Describes one ethnic group entry as a serializable row keyed by EthnicGroup, with a description,
' an integer Position, central codes text and a self-identify flag.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKEthnicGroupModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    <DataMember>
    Public Property EthnicGroup As Guid

    <DataMember>
    Public Property EthnicGroupDsc As String

    <DataMember>
    Public Property Position As Integer

    <DataMember>
    Public Property CentralCodes As String

    <DataMember>
    Public Property SelfIdentify As Boolean

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    ''' <summary>
    ''' Returning EthnicGroup lets generic row code find this entry through ID.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return EthnicGroup
        End Get
    End Property
End Class
