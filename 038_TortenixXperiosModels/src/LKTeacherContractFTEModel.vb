' Holds one dated FTE value for a teacher contract, keyed by TeacherContractFTE, which ID returns
' for ILKRowBaseModel.
Imports Tortenix.Xperios.Core
Imports System
Imports System.Runtime.Serialization


Public Class LKTeacherContractFTEModel
    Inherits BaseModel
    Implements ILKRowBaseModel


    <DataMember()>
    Public Property [TeacherContractFTE] As System.Guid

    <DataMember()>
    Public Property [TeacherContract] As System.Guid

    <DataMember()>
    Public Property [FTEDate] As Date

    ''' <summary>
    ''' A Single, so decimal fractions are held only approximately.
    ''' </summary>
    <DataMember()>
    Public Property [FTE] As Single


    Public Property [Archive] As Boolean Implements [ILKRowBaseModel].[Archive]


    Public ReadOnly Property [ID] As Guid Implements [ILKRowBaseModel].[ID]
        Get
            Return [TeacherContractFTE]
        End Get
    End Property
End Class
