' Holds one teacher contract row linking a TeacherID to a TeachingContract, with a description, a
' PrimaryContract flag and a Byte ContractBasis; ID returns TeacherContract for ILKRowBaseModel.
Imports Tortenix.Xperios.Core
Imports System
Imports System.Runtime.Serialization


Public Class LKTeacherContractModel
    Inherits BaseModel
    Implements ILKRowBaseModel


    <DataMember()>
    Public Property [TeacherContract] As System.Guid

    <DataMember()>
    Public Property [TeacherContractDsc] As String

    <DataMember()>
    Public Property [TeacherID] As Guid

    <DataMember()>
    Public Property [PrimaryContract] As Boolean

    <DataMember()>
    Public Property [TeachingContract] As Guid

    ''' <summary>
    ''' A Byte, so ContractBasis can only hold values from 0 to 255.
    ''' </summary>
    <DataMember()>
    Public Property [ContractBasis] As Byte


    Public Property [Archive] As Boolean Implements [ILKRowBaseModel].[Archive]


    Public ReadOnly Property [ID] As Guid Implements [ILKRowBaseModel].[ID]
        Get
            Return [TeacherContract]
        End Get
    End Property
End Class
