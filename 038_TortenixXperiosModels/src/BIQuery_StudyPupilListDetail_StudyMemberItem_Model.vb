' Holds one charged item for a study member: ledger code text, item description, narrative, the
' cost, two bursary amounts, a named other discount, and the VAT and goods values.
Imports System.Runtime.Serialization

Public Class BIQuery_StudyPupilListDetail_StudyMemberItem_Model
    Inherits Tortenix.Xperios.Core.BIQueryBaseModel

    <DataMember()>
    Public Property StudyMember As Guid = Guid.NewGuid()

    <DataMember()>
    Public Property StudyMemberItem As Guid = Guid.Empty

    <DataMember()>
    Public Property LedgerCodeDsc As String = ""

    <DataMember()>
    Public Property LedgerCodeRef As String = ""

    <DataMember()>
    Public Property StudyItemDsc As String = ""

    <DataMember()>
    Public Property Narrative As String = ""

    <DataMember()>
    Public Property Cost As Decimal = 0

    <DataMember()>
    Public Property Bursary1Amt As Decimal = 0

    <DataMember()>
    Public Property Bursary2Amt As Decimal = 0

    <DataMember()>
    Public Property OtherDiscountDsc As String = ""

    <DataMember()>
    Public Property OtherDiscount As Decimal = 0

    <DataMember()>
    Public Property VATValue As Decimal = 0

    <DataMember()>
    Public Property GoodsValue As Decimal = 0


End Class
