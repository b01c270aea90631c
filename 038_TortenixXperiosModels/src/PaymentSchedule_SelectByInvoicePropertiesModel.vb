' Describes one payment schedule with its installment option and status, plus whether a card is
' attached and that card's last four digits, type and expiry, all held as strings.
Imports System.Runtime.Serialization

Imports Tortenix.Xperios.Core


Public Class PaymentSchedule_SelectByInvoicePropertiesModel
    Inherits ListBaseModel


#Region " Base Properties "
#Region " Data Members "
    <DataMember()> Public Property PaymentSchedule As Guid = Guid.NewGuid
    <DataMember()> Public Property InstallmentOption As String = ""
    <DataMember()> Public Property [Status] As String = ""
    ''' <summary>
    ''' Card fields default to empty strings alongside CardAttached = False.
    ''' </summary>
    <DataMember()> Public Property CardAttached As Boolean = False
    <DataMember()> Public Property Last4Digits As String = ""
    <DataMember()> Public Property CardType As String = ""
    <DataMember()> Public Property Expires As String = ""
#End Region ' Data Members
#End Region ' Base Properties


End Class ' PaymentSchedule_SelectByInvoicePropertiesModel
