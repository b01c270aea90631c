' Carries one debtor row, with contact details and a balance, as serializable properties extending
' the base query model, with no behaviour of its own.
Imports System.Runtime.Serialization

Public Class BIQuery_DebtorBalancesModel : Inherits Core.BIQueryBaseModel

    <DataMember>
    Public Property Debtor As Guid = Guid.NewGuid
    <DataMember>
    Public Property AccountNo As String = ""
    <DataMember>
    Public Property DebtorStatus As String = ""
    ''' <summary>
    ''' Unlike the other text fields this starts as Nothing, so readers must allow for a null
    ''' description.
    ''' </summary>
    <DataMember>
    Public Property DebtorStatusDsc As String = Nothing
    <DataMember>
    Public Property ContactName As String = ""
    <DataMember>
    Public Property FirstName As String = ""
    <DataMember>
    Public Property AddressLine1 As String = ""
    <DataMember>
    Public Property AddressLine2 As String = ""
    <DataMember>
    Public Property Town As String = ""
    <DataMember>
    Public Property County As String = ""
    <DataMember>
    Public Property PostCode As String = ""
    <DataMember>
    Public Property LandLine1 As String = ""
    <DataMember>
    Public Property Mobile1 As String = ""
    <DataMember>
    Public Property Email As String = ""
    ''' <summary>
    ''' Nullable, so a balance that was never set stays Nothing instead of reading as zero.
    ''' </summary>
    <DataMember>
    Public Property Balance As Decimal? = Nothing

End Class
