Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' Holds the fields of LKVATCodeModel that the data proxy's local table stores, marked with
''' DataMember for transfer during sync.
''' </summary>
Public Class syncVATCodeModel
    Inherits BaseModel

    <DataMember()>
    Public Property VATCode As Guid

    <DataMember()>
    Public Property VATCodeDsc As String

    <DataMember()>
    Public Property VATRate As Decimal

    <DataMember()>
    Public Property Archive As Boolean


End Class
