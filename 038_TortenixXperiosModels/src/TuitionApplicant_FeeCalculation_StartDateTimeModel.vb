' Holds a start date and time with a duration, academic year and term for a debtor, as
' serializable members.
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

Public Class TuitionApplicant_FeeCalculation_StartDateTimeModel
    Inherits BaseModel

#Region " Model Properties "

    <DataMember()>
    Public Overloads Property Debtor As Guid? = Nothing

    <DataMember()>
    Public Overloads Property StartDateTime As DateTime? = Nothing

    ''' <summary>
    ''' Duration, year and term take 0 from Nothing, so only Debtor and StartDateTime can be null.
    ''' </summary>
    <DataMember()>
    Public Overloads Property Duration As Integer = Nothing

    <DataMember()>
    Public Overloads Property AcademicYearNo As Integer = Nothing

    <DataMember()>
    Public Overloads Property TermNo As Byte = Nothing

#End Region

End Class
