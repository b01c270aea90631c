' Links one audition to one subject by Guid; the constructor gives each link a fresh identity and
' leaves both references empty until they are assigned.
Imports Tortenix.Core
Imports System.Runtime.Serialization

Public Class AuditionSubjectModel : Inherits ListBaseModel

#Region "Properties"
    <DataMember()> Public Property AuditionSubject As Guid
    <DataMember()> Public Property Audition As Guid
    <DataMember()> Public Property Subject As Guid
#End Region

#Region "Constructor"
    Sub New()
        AuditionSubject = Guid.NewGuid
        Audition = Guid.Empty
        Subject = Guid.Empty
    End Sub
#End Region

End Class
