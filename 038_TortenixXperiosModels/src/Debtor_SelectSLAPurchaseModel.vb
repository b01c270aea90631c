' Holds one list row as plain auto-properties on ListBaseModel, with a field set matching the hire
' model but keyed by PurchaseID. Each DataMember property is carried through data-contract
' serialization.
Imports Tortenix.Xperios.Core.ListBaseModel
Imports System.Runtime.Serialization

Public Class Debtor_SelectSLAPurchaseModel
    Inherits Tortenix.Xperios.Core.ListBaseModel

    <DataMember()>
    Public Property PurchaseID() As Guid = Guid.NewGuid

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

    ''' <summary>
    ''' Byte? limits a term number to 0–255 and allows Nothing when no term applies.
    ''' </summary>
    <DataMember()>
    Public Property TermNo() As Byte? = Nothing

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

    <DataMember()>
    Public Property Charge() As Decimal? = Nothing

    <DataMember()>
    Public Property Cost() As Decimal = 0D

    <DataMember()>
    Public Property StartDate() As DateTime? = Nothing

    <DataMember()>
    Public Property FinishDate() As DateTime? = Nothing

End Class
