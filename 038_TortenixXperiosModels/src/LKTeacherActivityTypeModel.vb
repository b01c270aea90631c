' Holds one teacher activity type row with a description and an integer category, keyed by
' TeacherActivityType, which ID returns for ILKRowBaseModel.
Imports Tortenix.Xperios.Core
Imports System
Imports System.Runtime.Serialization


Public Class LKTeacherActivityTypeModel
    Inherits BaseModel
    Implements ILKRowBaseModel


    <DataMember()>
    Public Property [TeacherActivityType] As System.Guid

    <DataMember()>
    Public Property [TeacherActivityTypeDsc] As String

    <DataMember()>
    Public Property [TeacherActivityCategory] As Integer


    ''' <summary>
    ''' Not marked DataMember, unlike the columns above.
    ''' </summary>
    Public Property [Archive] As Boolean Implements [ILKRowBaseModel].[Archive]


    Public ReadOnly Property [ID] As Guid Implements [ILKRowBaseModel].[ID]
        Get
            Return [TeacherActivityType]
        End Get
    End Property
End Class
