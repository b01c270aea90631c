' Links an event extra to an application line, storing its goods and VAT amounts.
Imports System.Runtime.Serialization

#Region "Application Line Event Extra"
Public Class ApplicationLineEventExtraModel
    Inherits Tortenix.Xperios.Core.ListBaseModel

    <DataMember> _
    Public Property [ApplicationLineEventExtra] As Guid = Guid.NewGuid()

    <DataMember> _
    Public Property [ApplicationLine] As Guid = Guid.Empty

    <DataMember> _
    Public Property [EventExtra] As Guid = Guid.Empty

    ''' <summary>
    ''' Both amounts start at zero and are kept separately, with no total computed here.
    ''' </summary>
    <DataMember> _
    Public Property [GoodsValue] As Decimal = 0D

    <DataMember> _
    Public Property [VATValue] As Decimal = 0D

End Class
#End Region
