' Holds one row linking a teacher to an activity, with an optional ToAssessment Guid; ID returns
' the TeacherActivity key for ILKRowBaseModel.
Imports Tortenix.Xperios.Core
Imports System
Imports System.Runtime.Serialization


Public Class LKTeacherActivityModel
    Inherits BaseModel
    Implements ILKRowBaseModel


    <DataMember()>
    Public Property [TeacherActivity] As System.Guid

    <DataMember()>
    Public Property [TeacherID] As System.Guid

    <DataMember()>
    Public Property [Activity] As System.Guid

    ''' <summary>
    ''' Nullable, so a row may have no ToAssessment value.
    ''' </summary>
    <DataMember()>
    Public Property [ToAssessment] As System.Nullable(Of Guid)


    Public Property [Archive] As Boolean Implements [ILKRowBaseModel].[Archive]


    Public ReadOnly Property [ID] As Guid Implements [ILKRowBaseModel].[ID]
        Get
            Return [TeacherActivity]
        End Get
    End Property
End Class
