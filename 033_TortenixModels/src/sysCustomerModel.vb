' A customer database record in two shapes with the same fields. syncCustomerModel marks each
' property as a data member for serialized transfer. LKCustomerModel holds the same values as a
' lookup row under ILKRowBaseModel. Only the lookup class implements that interface: it exposes
' CustomerID as the row ID and its own Archive property as the interface's archive flag. Neither
' class adds behaviour beyond storing values; any copying between the two shapes happens outside
' this file.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class syncCustomerModel
    Inherits BaseModel

    <DataMember> Public Property CustomerID() As Guid
    <DataMember> Public Property CustomerNo() As Integer
    <DataMember> Public Property CustomerKey() As String
    <DataMember> Public Property DatabaseMinorVersion() As Integer
    <DataMember> Public Property SQLServer() As Integer
    <DataMember> Public Property CustomerPrefix() As String
    <DataMember> Public Property AvailableTextMsgs() As Integer
    <DataMember> Public Property CustomerNoTxt() As String
    <DataMember> Public Property IsTestDatabase() As Boolean
    <DataMember> Public Property IsEvaluationDatabase() As Boolean
    <DataMember> Public Property PaymentProvider() As Integer
    <DataMember> Public Property PaymentProviderAPIUrl() As String
    <DataMember> Public Property PaymentProviderPortalUrl() As String
    <DataMember> Public Property PaymentProviderClientKey() As String
    <DataMember> Public Property PaymentProviderServiceKey() As String
    <DataMember> Public Property PaymentProviderPassword() As String
    <DataMember> Public Property PaymentProviderRef() As String
    ''' <summary>
    ''' APIKey0 is a non-nullable Guid, so it always holds a value, which is Guid.Empty when unset.
    ''' APIKey1 and APIKey2 are nullable and can be Nothing.
    ''' </summary>
    <DataMember> Public Property APIKey0() As Guid
    <DataMember> Public Property APIKey1() As Guid?
    <DataMember> Public Property APIKey2() As Guid?
    <DataMember> Public Property Allocated() As Boolean
    <DataMember> Public Property Archive() As Boolean
    ''' <summary>
    ''' Because this is nullable, a customer can have no archive date. Nothing in this class keeps
    ''' it in step with the separate Archive flag.
    ''' </summary>
    <DataMember> Public Property ArchivedDate() As Date?
End Class

Public Class LKCustomerModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    Public Property CustomerID() As Guid
    Public Property CustomerNo() As Integer
    Public Property CustomerKey() As String
    Public Property DatabaseMinorVersion() As Integer
    Public Property SQLServer() As Integer
    Public Property CustomerPrefix() As String
    Public Property AvailableTextMsgs() As Integer
    Public Property CustomerNoTxt() As String
    Public Property IsTestDatabase() As Boolean
    Public Property IsEvaluationDatabase() As Boolean
    Public Property PaymentProvider() As Integer
    Public Property PaymentProviderAPIUrl() As String
    Public Property PaymentProviderPortalUrl() As String
    Public Property PaymentProviderClientKey() As String
    Public Property PaymentProviderServiceKey() As String
    Public Property PaymentProviderPassword() As String
    Public Property PaymentProviderRef() As String
    Public Property APIKey0() As Guid
    Public Property APIKey1() As Guid?
    Public Property APIKey2() As Guid?
    Public Property Allocated() As Boolean
    Public Property ArchivedDate() As Date?
    Public Property Archive() As Boolean Implements ILKRowBaseModel.Archive

    ''' <summary>
    ''' This is the read-only ILKRowBaseModel key. It cannot be assigned directly, and it always
    ''' returns the current CustomerID.
    ''' </summary>
    Public Overloads ReadOnly Property ID() As Guid Implements ILKRowBaseModel.ID
        Get
            Return Me.CustomerID
        End Get
    End Property

End Class
