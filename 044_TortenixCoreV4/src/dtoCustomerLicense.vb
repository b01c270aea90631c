' Carries one licence row: customer number, product ID, number of licences, start date, optional
' end date and product name. Like dtoCustomer, it opts in to Json.NET and marks new instances
' Added. Every DataMember shares Order 1, so DataContract serialization falls back to ordering
' these members alphabetically by name.
Imports System.Runtime.Serialization
Imports Newtonsoft.Json
Imports Tortenix.DataObject.Models


<JsonObject(MemberSerialization.OptIn)>
Public Class dtoCustomerLicense
    Inherits dtoBase

#Region "Classes"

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

    <DataMember(Order:=1)>
    <JsonProperty()>
    Public Property ProductID As Integer
        Get
            Return dbM_ProductID
        End Get
        Set(value As Integer)
            dbM_ProductID = value
        End Set
    End Property
    Private dbM_ProductID As Integer

    <DataMember(Order:=1)>
    <JsonProperty()>
    Public Property NoOfLicenses As Integer
        Get
            Return dbM_NoOfLicenses
        End Get
        Set(value As Integer)
            dbM_NoOfLicenses = value
        End Set
    End Property
    Private dbM_NoOfLicenses As Integer

    <DataMember(Order:=1)>
    <JsonProperty()>
    Public Property FromDate As Date
        Get
            Return dbM_FromDate
        End Get
        Set(value As Date)
            dbM_FromDate = value
        End Set
    End Property
    Private dbM_FromDate As Date

    ''' <summary>
    ''' The only nullable member; the constructor leaves it Nothing.
    ''' </summary>
    <DataMember(Order:=1)>
    <JsonProperty()>
    Public Property ToDate As Date?
        Get
            Return dbM_ToDate
        End Get
        Set(value As Date?)
            dbM_ToDate = value
        End Set
    End Property
    Private dbM_ToDate As Date?

    <DataMember(Order:=1)>
    <JsonProperty()>
    Public Property ProductName As String
        Get
            Return dbM_ProductName
        End Get
        Set(value As String)
            dbM_ProductName = value
        End Set
    End Property
    Private dbM_ProductName As String


#End Region 'Classes

#Region "Constructors"

    ''' <summary>
    ''' A new licence starts today with no end date, zero licences, product 0 and an empty product
    ''' name.
    ''' </summary>
    Public Sub New()
        CustomerNo = 0
        ProductID = 0
        NoOfLicenses = 0
        ' Today's local date with the time cut off, so the time part is always midnight.
        FromDate = Date.Now.Date
        ToDate = Nothing
        ProductName = ""
        ObjectState = ObjectState.Added
    End Sub

#End Region 'Constructors

End Class
