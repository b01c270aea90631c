' Describes one billing-type lookup row that crosses service boundaries through its DataMember
' properties, with DisplayName giving the captions bound grids show.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject

<Serializable()>
<DataContract()>
Public Class dtoBillingTypeLookup
    Inherits DataObjectLookupRowBase

#Region "Constructor"

    Public Sub New()
    End Sub

#End Region

#Region "Properties"

    <DataMember()>
    Overrides Property [ID] As Guid?

    <DataMember()>
    <DisplayName("Billing Type Description")>
    Property [BillingTypeDsc] As String

    <DataMember()>
    <DisplayName("Period Type")>
    Property [PeriodType] As String

    ''' <summary>
    ''' Nullable, so a row can be sent with no provision type set.
    ''' </summary>
    <DataMember()>
    Property [ProvisionType] As Guid?

    <DataMember()>
    Property [Archive] As Boolean

#End Region

End Class
