' Carries one contact's first and last name, email, Guid identifier, postal address (two address
' lines, town, county, postcode) and an integer category. Every property is a plain pass-through
' to its private backing field, with no validation or conversion, so setters accept Nothing, blank
' text or any integer. Each field's initializer sets its starting value: strings start empty, the
' identifier starts as Guid.Empty and the category as 0.
Imports System.Runtime.Serialization


Public Class Contact_SelectByFirstLastNameModel
    Inherits Xperios.Core.ListBaseModel

    ''' <summary>
    ''' Does no work of its own, but the field initializers below still run on each New, so a fresh
    ''' instance reads empty strings, Guid.Empty and 0 rather than Nothing.
    ''' </summary>
    Public Sub New()


    End Sub

#Region "Public Properties"
    Private _FirstName As String = ""
    <DataMember>
    Public Property FirstName() As String
        Get
            Return _FirstName
        End Get
        Set(ByVal value As String)
            _FirstName = value
        End Set
    End Property


    Private _LastName As String = ""
    <DataMember>
    Public Property LastName() As String
        Get
            Return _LastName
        End Get
        Set(ByVal value As String)
            _LastName = value
        End Set
    End Property


    Private _Email As String = ""
    <DataMember>
    Public Property Email() As String
        Get
            Return _Email
        End Get
        Set(ByVal value As String)
            _Email = value
        End Set
    End Property


    ''' <summary>
    ''' Assigning Nothing to a Guid stores Guid.Empty, so this property is never null and an unset
    ''' identifier reads as Guid.Empty.
    ''' </summary>
    Private _ContactID As Guid = Nothing
    <DataMember>
    Public Property ContactID() As Guid
        Get
            Return _ContactID
        End Get
        Set(ByVal value As Guid)
            _ContactID = value
        End Set
    End Property


    Private _AddressLine1 As String = ""
    <DataMember>
    Public Property AddressLine1() As String
        Get
            Return _AddressLine1
        End Get
        Set(ByVal value As String)
            _AddressLine1 = value
        End Set
    End Property


    Private _AddressLine2 As String = ""
    <DataMember>
    Public Property AddressLine2() As String
        Get
            Return _AddressLine2
        End Get
        Set(ByVal value As String)
            _AddressLine2 = value
        End Set
    End Property


    Private _Town As String = ""
    <DataMember>
    Public Property Town() As String
        Get
            Return _Town
        End Get
        Set(ByVal value As String)
            _Town = value
        End Set
    End Property


    Private _County As String = ""
    <DataMember>
    Public Property County() As String
        Get
            Return _County
        End Get
        Set(ByVal value As String)
            _County = value
        End Set
    End Property


    Private _PostCode As String = ""
    <DataMember>
    Public Property PostCode() As String
        Get
            Return _PostCode
        End Get
        Set(ByVal value As String)
            _PostCode = value
        End Set
    End Property


    ''' <summary>
    ''' Nothing on an Integer means 0, so an unset category reads as 0 and cannot be told apart from
    ''' an explicit 0.
    ''' </summary>
    Private _ContactCategory As Integer = Nothing
    <DataMember>
    Public Property ContactCategory() As Integer
        Get
            Return _ContactCategory
        End Get
        Set(ByVal value As Integer)
            _ContactCategory = value
        End Set
    End Property


#End Region


End Class
