' Holds one set of multi-activity discount settings for a debtor and an activity number. Each
' property is a data-contract member, and the class has no logic of its own.
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

Public Class TuitionApplicant_FeeCalculation_ActivityNoModel
    Inherits BaseModel

#Region " Model Properties "

    <DataMember()>
    Public Overloads Property Debtor As Guid? = Nothing

    <DataMember()>
    Public Overloads Property ActivityNo As Long = Nothing

    <DataMember()>
    Public Overloads Property StartDate As DateTime? = Nothing

    <DataMember()>
    Public Overloads Property MultiActivityDiscountType As String = ""

    ''' <summary>
    ''' Nothing on a Single gives 0, and the same holds for the adult discount; the Integer max
    ''' count and year below also start at 0.
    ''' </summary>
    <DataMember()>
    Public Overloads Property MultiActivityDiscountValue As Single = Nothing

    <DataMember()>
    Public Overloads Property MultiActivityAdultDiscount As Single = Nothing

    <DataMember()>
    Public Overloads Property MultiActivityDiscountMaxNo As Integer = Nothing

    <DataMember()>
    Public Overloads Property AcademicYearNo As Integer = Nothing

#End Region

End Class
