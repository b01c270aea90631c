' Holds a customer record for serialization, extending the contact base with numbering, database
' flags, payment-provider settings, API keys and a list of product licences. The overrides let
' generic record code treat it as a tblCustomer row keyed by CustomerID. The constructor ties
' CustomerID to the underlying contact's ID. AddProductLicence creates child licences stamped with
' that same ID.
Imports System.Runtime.Serialization
Public Class CustomerModel
    Inherits ContactBaseModel

    <DataMember> Public Property CustomerID As Guid
    <DataMember> Public Property CustomerNo As Integer
    <DataMember> Public Property CustomerKey As String
    <DataMember> Public Property DatabaseMinorVersion As Integer
    <DataMember> Public Property SQLServer As Integer
    <DataMember> Public Property CustomerPrefix As String
    <DataMember> Public Property AvailableTextMsgs As Integer
    <DataMember> Public Property CustomerNoTxt As String
    <DataMember> Public Property IsTestDatabase As Boolean
    <DataMember> Public Property IsEvaluationDatabase As Boolean
    <DataMember> Public Property PaymentProvider As Integer

    <DataMember> Public Property PaymentProviderAPIUrl As String
    <DataMember> Public Property PaymentProviderPortalUrl As String
    <DataMember> Public Property PaymentProviderClientKey As String
    <DataMember> Public Property PaymentProviderServiceKey As String
    <DataMember> Public Property PaymentProviderPassword As String
    <DataMember> Public Property PaymentProviderRef As String
    <DataMember> Public Property APIKey0 As Guid
    ''' <summary>
    ''' Only the first API key is non-nullable, so APIKey0 defaults to Guid.Empty while the other
    ''' two stay Nothing until assigned.
    ''' </summary>
    <DataMember> Public Property APIKey1 As Guid?
    <DataMember> Public Property APIKey2 As Guid?
    <DataMember> Public Property Allocated As Boolean
    <DataMember> Public Property ArchivedDate As DateTime?


    <DataMember> Public Property ProductLicenceModels As List(Of ProductLicenceModel)

    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            ' Uses the number as the description, so a new record whose CustomerNo is still 0
            ' describes itself as "0".
            Return Me.CustomerNo.ToString
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblCustomer"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return Me.CustomerID
        End Get
    End Property

    Sub New()
        ' Reuses the contact's ID as the customer key. This relies on the base constructor, which
        ' runs before this body, having already populated ContactModel.
        Me.CustomerID = Me.ContactModel.ContactID
        Me.CustomerNo = Nothing
        Me.CustomerKey = ""
        Me.DatabaseMinorVersion = Nothing
        Me.SQLServer = Nothing
        ' Assigning Nothing gives value types their default (0, False, Guid.Empty), but the string
        ' CustomerPrefix stays null while the other strings start empty.
        Me.CustomerPrefix = Nothing
        Me.AvailableTextMsgs = Nothing
        Me.CustomerNoTxt = ""
        Me.IsTestDatabase = Nothing
        Me.IsEvaluationDatabase = Nothing
        Me.PaymentProvider = Nothing
        Me.PaymentProviderAPIUrl = ""
        Me.PaymentProviderPortalUrl = ""
        Me.PaymentProviderClientKey = ""
        Me.PaymentProviderServiceKey = ""
        Me.PaymentProviderPassword = ""
        Me.PaymentProviderRef = ""
        Me.APIKey0 = Nothing
        Me.APIKey1 = Nothing
        Me.APIKey2 = Nothing
        Me.Allocated = Nothing
        Me.Archive = False
        Me.ArchivedDate = Nothing
        Me.ProductLicenceModels = New List(Of ProductLicenceModel)
    End Sub

    Function AddProductLicence() As ProductLicenceModel

        Dim _ProductLicenceModel As New ProductLicenceModel

        ' The ID is copied as a value when the licence is created, so changing CustomerID later
        ' does not update licences already added.
        _ProductLicenceModel.CustomerID = Me.CustomerID

        Me.ProductLicenceModels.Add(_ProductLicenceModel)

        Return _ProductLicenceModel

    End Function

End Class
