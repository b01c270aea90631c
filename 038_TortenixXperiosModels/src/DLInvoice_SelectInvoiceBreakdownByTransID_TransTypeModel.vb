Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

''' <summary>
''' One row of an invoice's line breakdown. Amounts are Decimal to match the money columns; the VAT
''' rate alone is Single.
''' </summary>
Public Class DLInvoice_SelectInvoiceBreakdownByTransID_TransTypeModel
    Inherits BaseModel

    '''AUTO GENERATED model created from view definition

    <DataMember> Public Property TransID As Guid = Guid.NewGuid          'uniqueidentifier      NOT NULL
    ''' <summary>
    ''' TransID defaults to a fresh random Guid, while TransLineID starts as Guid.Empty until set.
    ''' </summary>
    <DataMember> Public Property TransType As Integer = 0                'int                   NOT NULL
    <DataMember> Public Property TransLineID As Guid = Guid.Empty        'uniqueidentifier      NOT NULL
    <DataMember> Public Property Narrative As String = ""                'varchar               NOT NULL
    <DataMember> Public Property RemissionAmt As Decimal = 0.0           'money                 NOT NULL
    <DataMember> Public Property SubsidyAmt As Decimal = 0.0             'money                 NOT NULL
    <DataMember> Public Property Discount As Decimal = 0.0               'money                 NOT NULL
    <DataMember> Public Property DiscountCodeAmt As Decimal = 0.0        'money                 NOT NULL
    <DataMember> Public Property SiblingDiscount As Decimal = 0.0        'numeric               NOT NULL
    <DataMember> Public Property MultiDiscount As Decimal = 0.0          'numeric               NOT NULL
    ''' <summary>
    ''' In VB, Decimal times Single gives Single, so convert this rate to Decimal before using it
    ''' with the amounts.
    ''' </summary>
    <DataMember> Public Property VATRate As Single = 0.0                 'real                  NOT NULL
    <DataMember> Public Property VATValue As Decimal = 0.0               'money                 NOT NULL
    <DataMember> Public Property Cost As Decimal = 0.0                   'money                 NOT NULL
    <DataMember> Public Property GoodsValue As Decimal = 0.0             'money                 NOT NULL
    <DataMember> Public Property DiscountDsc As String = ""              'varchar               NOT NULL
    ''' <summary>
    ''' These nullable columns default to Nothing, unlike the empty-string defaults above, so check
    ''' for Nothing before using them.
    ''' </summary>
    <DataMember> Public Property RemissionDsc As String = Nothing        'varchar                   NULL
    <DataMember> Public Property SubsidyDsc As String = Nothing          'varchar                   NULL
    <DataMember> Public Property VATCodeDsc As String = Nothing          'varchar                   NULL
    <DataMember> Public Property DiscountCodeDsc As String = Nothing     'varchar                   NULL
    <DataMember> Public Property PupilFirstName As String = Nothing      'varchar                   NULL
    <DataMember> Public Property PupilLastName As String = Nothing       'varchar                   NULL
    ''' <summary>
    ''' Defaults to local time at construction, not a value from the row.
    ''' </summary>
    <DataMember> Public Property TransDate As Date = Date.Now            'datetime              NOT NULL
    <DataMember> Public Property DeliveryCharge As Decimal = 0.0         'money                 NOT NULL

End Class
