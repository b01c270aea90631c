' Links one audition to one subject as a row of its own, with AuditionSubject as the key that the
' read-only ID returns for ILKRowBaseModel.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKAuditionSubjectModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    <DataMember()>
    Public Property AuditionSubject As Guid
    <DataMember()>
    Public Property Audition As Guid
    <DataMember()>
    Public Property Subject As Guid
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return AuditionSubject
        End Get
    End Property
End Class
