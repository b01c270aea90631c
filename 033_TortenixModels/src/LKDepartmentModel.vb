' Defines two shapes of a department row with the same three fields. syncDepartmentModel marks
' them with DataMember for serialization, while LKDepartmentModel exposes them through
' ILKRowBaseModel.
Imports System.Runtime.Serialization
Imports Tortenix.Core
#Region "Lookup Tables"
Public Class syncDepartmentModel
    Inherits BaseModel
    <DataMember>
    Public Property Department As Guid
    <DataMember>
    Public Property DepartmentDsc As String
    <DataMember>
    Public Property Archive As Boolean
End Class
Public Class LKDepartmentModel
    Inherits BaseModel

    Implements ILKRowBaseModel
    Public Property Department As Guid
    Public Property DepartmentDsc As String
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    ''' <summary>
    ''' Returns Department directly, so changing Department changes the lookup key.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return Department
        End Get
    End Property
End Class
#End Region
