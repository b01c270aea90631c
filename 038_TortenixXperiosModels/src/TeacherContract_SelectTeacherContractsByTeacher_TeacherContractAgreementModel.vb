' A serializable record for one agreement under a teacher contract. AgreementDate defaults to the
' time the instance is created, and TeacherContractAgreement defaults to Guid.Empty.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class TeacherContract_SelectTeacherContractsByTeacher_TeacherContractAgreementModel
    Inherits BaseModel

#Region "Properties"

    <DataMember()> _
    Public Property TeacherContract As Guid = Guid.NewGuid

    <DataMember()> _
    Public Property TeacherContractAgreement As Guid = Guid.Empty

    <DataMember()> _
    Public Property AgreementDate As Date = Date.Now
#End Region
End Class
