' Links an event extra to an application line and holds its goods and VAT amounts as Decimal,
' which avoids binary floating-point rounding.
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization
Public Class ApplicationLineEventExtraModel
    Inherits ListBaseModel
    <DataMember()>
    Public Property ApplicationLineEventExtra As Guid
    <DataMember()>
    Public Property ApplicationLine As Guid
    <DataMember()>
    Public Property EventExtra As Guid
    <DataMember()>
    Public Property GoodsValue As Decimal
    <DataMember()>
    Public Property VATValue As Decimal

    Public Sub New()
        ApplicationLineEventExtra = Guid.NewGuid()
        ' The line and extra links start as Guid.Empty, and both amounts start at zero.
        ApplicationLine = Guid.Empty
        EventExtra = Guid.Empty
        GoodsValue = 0
        VATValue = 0
    End Sub
End Class
