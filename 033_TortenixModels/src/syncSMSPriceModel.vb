Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' Holds the fields of LKSMSPriceModel that the data proxy's local table stores, marked with
''' DataMember for transfer during sync.
''' </summary>
Public Class syncSMSPriceModel
    Inherits BaseModel

    <DataMember()>
    Public Property SMSPrice As Guid

    <DataMember()>
    Public Property SMSPriceDsc As String

    <DataMember()>
    Public Property NoOfTexts As Integer

    <DataMember()>
    Public Property Price As Decimal

    <DataMember()>
    Public Property Archive As Boolean


End Class
