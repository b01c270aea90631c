' Describes one line of an invoice for DataContract serialization, linked to a ledger code and a
' pupil.
Imports System.Runtime.Serialization
Namespace ExternalSync
<DataContract()>
Public Class dtoInvoiceLine

    <DataMember()>
    Public Property TransId As Guid

    <DataMember()>
    Public Property TransLineNo As Integer


    <DataMember()>
    Public Property SourceType As Byte

    <DataMember()>
    Public Property SourceId As Guid

    <DataMember()>
    Public Property Narrative As String

    ''' <summary>
    ''' Has no DataMember, so it is not serialized and is recomputed from its parts on each read;
    ''' goods 100 and VAT 20 give 120.
    ''' </summary>
    Public ReadOnly Property LineValue As Decimal
        Get
            Return GoodsValue + VATValue   'Vat Value will be zero if no vat 
        End Get
    End Property

    <DataMember()>
    Public Property GoodsValue As Decimal

    <DataMember()>
    Public Property VATValue As Decimal

    <DataMember()>
    Public Property LedgerCodeID As Guid

    <DataMember()>
    Public Property dtoPupil As dtoPupil

End Class
End Namespace
