' Describes one teacher contract, with its hours, signing flags and week counts. It also holds a
' nested list of agreement records. The list is created with each instance, so it starts empty
' rather than Nothing.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class TeacherContract_SelectTeacherContractsByTeacherModel
    Inherits ListBaseModel

#Region "Properties"

    <DataMember()> _
    Public Property TeacherContract As Guid = Guid.NewGuid

    <DataMember()> _
    Public Property TeachingContract As Guid = Guid.Empty

    <DataMember()> _
    Public Property TeacherContractDsc As String = ""

    <DataMember()> _
    Public Property ContractBasis As Byte = 0


    <DataMember()> _
    Public Property ContractSigningFrequency As String = ""

    ''' <summary>
    ''' A Byte, so when this is set it holds 0 to 255.
    ''' </summary>
    <DataMember()> _
    Public Property ContractedWeeks As Byte? = Nothing

    <DataMember()> _
    Public Property ProgrammedHours As Integer = 0

    <DataMember()> _
    Public Property UnprogrammedHours As Integer = 0

    <DataMember()> _
    Public Property ContractRequiresSigning As Boolean = False

    <DataMember()> _
    Public Property ContractDocumentUploaded As Date? = Nothing

    ''' <summary>
    ''' This is nullable but defaults to 0, so a new instance reads 0 here rather than Nothing.
    ''' </summary>
    <DataMember()> _
    Public Property NeedsSigning As Integer? = 0

    <DataMember()> _
    Public Property NoOfWeeks As Integer = 0

    <DataMember()> _
    Public Property TeacherContract_SelectTeacherContractsByTeacher_TeacherContractAgreementModelList As New List(Of TeacherContract_SelectTeacherContractsByTeacher_TeacherContractAgreementModel)

#End Region

End Class
