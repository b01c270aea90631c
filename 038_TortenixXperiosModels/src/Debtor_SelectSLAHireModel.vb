' Holds one list row as auto-properties with defaults and no logic, on top of ListBaseModel. Every
' property carries DataMember so it takes part in data-contract serialization.
Imports Tortenix.Xperios.Core.ListBaseModel
Imports System.Runtime.Serialization

Public Class Debtor_SelectSLAHireModel
    Inherits Tortenix.Xperios.Core.ListBaseModel

    <DataMember()>
    Public Property HireID() As Guid = Guid.NewGuid

    <DataMember()>
    Public Property ResourceGroup() As Guid? = Nothing

    <DataMember()>
    Public Property AcademicYear() As Guid? = Nothing

    <DataMember()>
    Public Property AcademicYearTerm() As Guid? = Nothing

    <DataMember()>
    Public Property ResourceGroupDsc() As String = ""

    <DataMember()>
    Public Property AcademicYearNo() As Integer = 0

    <DataMember()>
    Public Property TermNo() As Byte? = Nothing

    ''' <summary>
    ''' Defaults to Nothing, unlike ResourceGroupDsc's empty string, so readers must null-check it.
    ''' </summary>
    <DataMember()>
    Public Property AcademicYearTermDsc() As String = Nothing

    <DataMember()>
    Public Property FromDate() As DateTime? = Nothing

    <DataMember()>
    Public Property ToDate() As DateTime? = Nothing

    <DataMember()>
    Public Property Quantity() As Integer = 0

    <DataMember()>
    Public Property ChargeBasis() As String = ""

    ''' <summary>
    ''' Nullable while Cost defaults to 0D, so Nothing keeps "no charge" apart from a zero charge.
    ''' </summary>
    <DataMember()>
    Public Property Charge() As Decimal? = Nothing

    <DataMember()>
    Public Property Cost() As Decimal = 0D

    <DataMember()>
    Public Property StartDate() As DateTime? = Nothing

    <DataMember()>
    Public Property FinishDate() As DateTime? = Nothing

End Class
