' Row model for a faculty, where ID returns the Faculty Guid and Archive is a settable flag
' implementing ILKRowBaseModel.Archive.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKFacultyModel
    Inherits Core.BaseModel
    Implements ILKRowBaseModel
    <DataMember> Public Property Faculty As Guid
    <DataMember> Public Property FacultyDsc As String
    ''' <summary>
    ''' Manager is Guid?, so unlike Faculty it may hold Nothing.
    ''' </summary>
    <DataMember> Public Property Manager As Guid?
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return Faculty
        End Get
    End Property
End Class
