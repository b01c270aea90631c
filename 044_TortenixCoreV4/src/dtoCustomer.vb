' Carries one customer's number, connection key, key, name, database minor version, licences and
' archive flag between layers. The class opts in to Json.NET serialization, so only members marked
' JsonProperty are written. Each public property just reads and writes its own private field. The
' constructor fills every field with a default and marks the object Added, so a fresh instance
' counts as a new record until ObjectState is changed.
Imports System.Runtime.Serialization
Imports Newtonsoft.Json
Imports Tortenix.DataObject.Models


<JsonObject(MemberSerialization.OptIn)>
Public Class dtoCustomer
    Inherits dtoBase

#Region "Classes"

    ''' <summary>
    ''' The DataMember orders run 1, 3, 8, 6, 9, 10, 11 in declaration order. Serialized order
    ''' follows the numbers, so CustomerName (6) comes before CustomerKey (8).
    ''' </summary>
    <DataMember(Order:=1)>
    <JsonProperty()>
    Public Property CustomerNo As Integer
        Get
            Return dbM_CustomerNo
        End Get
        Set(value As Integer)
            dbM_CustomerNo = value
        End Set
    End Property
    Private dbM_CustomerNo As Integer

    <DataMember(Order:=3)>
    <JsonProperty()>
    Public Property ConnectionKey As Guid
        Get
            Return dbM_ConnectionKey
        End Get
        Set(value As Guid)
            dbM_ConnectionKey = value
        End Set
    End Property
    Private dbM_ConnectionKey As Guid

    <DataMember(Order:=8)>
    <JsonProperty()>
    Public Property CustomerKey As String
        Get
            Return dbM_CustomerKey
        End Get
        Set(value As String)
            dbM_CustomerKey = value
        End Set
    End Property
    Private dbM_CustomerKey As String

    <DataMember(Order:=6)>
    <JsonProperty()>
    Public Property CustomerName As String
        Get
            Return dbM_CustomerName
        End Get
        Set(value As String)
            dbM_CustomerName = value
        End Set
    End Property
    Private dbM_CustomerName As String

    <DataMember(Order:=9)>
    <JsonProperty()>
    Public Property DatabaseMinorVersion As Integer
        Get
            Return dbM_DatabaseMinorVersion
        End Get
        Set(value As Integer)
            dbM_DatabaseMinorVersion = value
        End Set
    End Property
    Private dbM_DatabaseMinorVersion As Integer

    ''' <summary>
    ''' The constructor starts this as an empty list, so licences can be added to a new customer
    ''' straight away.
    ''' </summary>
    <DataMember(Order:=10)>
    <JsonProperty()>
    Public Property dtoCustomerLicenses As List(Of dtoCustomerLicense)
        Get
            Return dbM_dtoCustomerLicenses
        End Get
        Set(value As List(Of dtoCustomerLicense))
            dbM_dtoCustomerLicenses = value
        End Set
    End Property
    Private dbM_dtoCustomerLicenses As List(Of dtoCustomerLicense)

    <DataMember(Order:=11)>
    <JsonProperty()>
    Public Property Archive As Boolean
        Get
            Return dbM_Archive
        End Get
        Set(value As Boolean)
            dbM_Archive = value
        End Set
    End Property
    Private dbM_Archive As Boolean

#End Region 'Classes

#Region "Constructors"

    ''' <summary>
    ''' Json.NET calls this constructor before filling properties, so any member missing from the
    ''' JSON keeps the default set here, including a new random ConnectionKey.
    ''' </summary>
    Public Sub New()
        CustomerNo = 0
        ConnectionKey = Guid.NewGuid()
        CustomerKey = ""
        CustomerName = ""
        DatabaseMinorVersion = 0
        dtoCustomerLicenses = New List(Of dtoCustomerLicense)
        Archive = False
        ObjectState = ObjectState.Added
    End Sub

#End Region 'Constructors

End Class
