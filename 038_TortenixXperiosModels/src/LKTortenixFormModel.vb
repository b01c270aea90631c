Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKTortenixFormModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    <DataMember> Public Property TortenixForm As Guid
    <DataMember> Public Property TortenixFormDsc As String
    <DataMember> Public Property TortenixFormType As Integer
    <DataMember> Public Property AllowTeacherToView As Boolean

    ''' <summary>
    ''' Read-only and derived from TortenixForm on each read, so setting TortenixForm is the
    ''' only way to change ID.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return TortenixForm
        End Get
    End Property

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
End Class
