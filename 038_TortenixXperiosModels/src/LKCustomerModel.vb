' Carries one customer row as a serializable model: identity and numbering, database placement,
' mail domain, licence counts, payment-provider settings and up to three API keys. Each DataMember
' property is a plain auto-property with no validation, so values pass through exactly as set. The
' row also fits the shared ILKRowBaseModel shape. It exposes an archive flag and an ID that is
' derived from CustomerID rather than stored separately.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKCustomerModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    <DataMember>
    Public Property CustomerID As Guid
    <DataMember>
    Public Property CustomerNo As Integer
    <DataMember>
    Public Property CustomerKey As String
    <DataMember>
    Public Property DatabaseMinorVersion As Integer
    <DataMember>
    Public Property SQLServer As Integer
    <DataMember>
    Public Property DatabasePool As Integer
    <DataMember>
    Public Property DatabasePassword As String
    <DataMember>
    Public Property CustomerPrefix As String
    <DataMember>
    Public Property CustomerSuffix As String
    <DataMember>
    Public Property AvailableTextMsgs As Integer
    <DataMember>
    Public Property CustomerNoTxt As String
    <DataMember>
    Public Property MailDomain As String
    <DataMember>
    Public Property Status As Integer
    <DataMember>
    Public Property PaymentProvider As Integer
    <DataMember>
    Public Property PaymentProviderAPIUrl As String
    <DataMember>
    Public Property PaymentProviderPortalUrl As String
    <DataMember>
    Public Property PaymentProviderClientKey As String
    <DataMember>
    Public Property PaymentProviderServiceKey As String
    <DataMember>
    Public Property PaymentProviderPassword As String
    <DataMember>
    Public Property PaymentProviderRef As String
    ''' <summary>
    ''' APIKey0 is a non-nullable Guid, so it always holds a value (Guid.Empty by default), while
    ''' APIKey1 and APIKey2 are nullable and may be Nothing.
    ''' </summary>
    <DataMember>
    Public Property APIKey0 As Guid
    <DataMember>
    Public Property APIKey1 As Guid?
    <DataMember>
    Public Property APIKey2 As Guid?
    <DataMember>
    Public Property Federated As Integer
    <DataMember>
    Public Property CustomerType As Integer
    <DataMember>
    Public Property CurrentUserLicences As Integer
    <DataMember>
    Public Property CurrentSupportLicences As Integer
    <DataMember>
    Public Property PaymentFundCode As String
    <DataMember>
    Public Property PaymentBudgetCode As String
    <DataMember>
    Public Property PaymentVATCode As String
    <DataMember>
    Public Property PaymentProviderAPIClientKey As String
    <DataMember>
    Public Property PaymentProviderAPIPassword As String
    ''' <summary>
    ''' Archive and ID have no DataMember attribute, unlike the columns above.
    ''' </summary>
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    ''' <summary>
    ''' ID has no backing field and reads CustomerID on each call, so assigning CustomerID changes
    ''' ID too.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return Me.CustomerID
        End Get
    End Property
End Class
