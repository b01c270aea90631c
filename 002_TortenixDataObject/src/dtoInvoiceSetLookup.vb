' Carries one invoice set row for lookup lists, with short and full descriptions, a position and
' an archive flag. ISortableLookup exposes ID, RecordDsc and Position, so sorting code can treat
' it like other sortable lookups.
Imports Tortenix.Manager.DataObject
Imports System.ComponentModel
Imports System.Runtime.Serialization

<Serializable, DataContract> Public Class dtoInvoiceSetLookup
    Inherits DataObjectLookupRowBase
    Implements ISortableLookup

    ''' <summary>
    ''' Backing field for RecordDsc, holding the full description apart from InvoiceSetShortDsc.
    ''' </summary>
    Private _InvoiceSetDsc As String

    <DataMember()> Public Overrides Property ID As Guid? Implements ISortableLookup.RecordID

    <DataMember(), DisplayName("Invoice Set Short Description")> Public Property InvoiceSetShortDsc As String

    <DataMember(), DisplayName("Invoice Set Description")> Public Property RecordDsc As String Implements ISortableLookup.RecordDsc
        Get
            Return _InvoiceSetDsc
        End Get
        Set(value As String)
            _InvoiceSetDsc = value
        End Set
    End Property

    <DataMember()> Public Property Position As Short Implements ISortableLookup.Position

    <DataMember()> Public Property Archive As Boolean

End Class
