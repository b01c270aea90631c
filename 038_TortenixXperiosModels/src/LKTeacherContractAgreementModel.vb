' Holds one agreement row for a teacher contract in an academic year, with an optional term; ID
' returns TeacherContractAgreement so the row fits ILKRowBaseModel.
Imports Tortenix.Xperios.Core
Imports System
Imports System.Runtime.Serialization


Public Class LKTeacherContractAgreementModel
    Inherits BaseModel
    Implements ILKRowBaseModel


    <DataMember()>
    Public Property [TeacherContractAgreement] As System.Guid

    <DataMember()>
    Public Property [TeacherContract] As System.Guid

    <DataMember()>
    Public Property [AcademicYear] As System.Guid

    ''' <summary>
    ''' Nullable, unlike AcademicYear, so an agreement can carry a year without a term.
    ''' </summary>
    <DataMember()>
    Public Property [AcademicYearTerm] As System.Nullable(Of Guid)

    <DataMember()>
    Public Property [AgreementDate] As Date


    Public Property [Archive] As Boolean Implements [ILKRowBaseModel].[Archive]


    Public ReadOnly Property [ID] As Guid Implements [ILKRowBaseModel].[ID]
        Get
            Return [TeacherContractAgreement]
        End Get
    End Property
End Class
