' Carries a nullable contact Guid alongside several Guid identifiers (SLA, venue contact, academic
' year), a contact name, an agreement date, a service type description, an integer year number and
' a byte category. Every property is a direct pass-through to its backing field. Only ContactID
' can hold no value; the other Guids fall back to Guid.Empty and the numbers to 0.
Imports System.Runtime.Serialization


Public Class Contact_SelectDashBoardSummaryByContact_SLAModel
    Inherits Xperios.Core.BaseModel

    Public Sub New()


    End Sub

#Region "Public Properties"
    Private _ContactID As Guid? = Nothing
    <DataMember>
    Public Property ContactID() As Guid?
        Get
            Return _ContactID
        End Get
        Set(ByVal value As Guid?)
            _ContactID = value
        End Set
    End Property


    Private _SLA As Guid = Nothing
    <DataMember>
    Public Property SLA() As Guid
        Get
            Return _SLA
        End Get
        Set(ByVal value As Guid)
            _SLA = value
        End Set
    End Property


    Private _VenueContactID As Guid = Nothing
    <DataMember>
    Public Property VenueContactID() As Guid
        Get
            Return _VenueContactID
        End Get
        Set(ByVal value As Guid)
            _VenueContactID = value
        End Set
    End Property


    Private _ContactName As String = ""
    <DataMember>
    Public Property ContactName() As String
        Get
            Return _ContactName
        End Get
        Set(ByVal value As String)
            _ContactName = value
        End Set
    End Property


    ''' <summary>
    ''' Initialized from DateTime.Now when the instance is built, so an unset AgreementDate reads as
    ''' the local creation time, not a fixed default, and two instances made at different moments
    ''' differ.
    ''' </summary>
    Private _AgreementDate As DateTime = DateTime.Now
    <DataMember>
    Public Property AgreementDate() As DateTime
        Get
            Return _AgreementDate
        End Get
        Set(ByVal value As DateTime)
            _AgreementDate = value
        End Set
    End Property


    Private _ServiceTypeDsc As String = ""
    <DataMember>
    Public Property ServiceTypeDsc() As String
        Get
            Return _ServiceTypeDsc
        End Get
        Set(ByVal value As String)
            _ServiceTypeDsc = value
        End Set
    End Property


    ''' <summary>
    ''' AcademicYear is a Guid while AcademicYearNo below is an Integer; they start as Guid.Empty
    ''' and 0 respectively.
    ''' </summary>
    Private _AcademicYear As Guid = Nothing
    <DataMember>
    Public Property AcademicYear() As Guid
        Get
            Return _AcademicYear
        End Get
        Set(ByVal value As Guid)
            _AcademicYear = value
        End Set
    End Property


    Private _AcademicYearNo As Integer = Nothing
    <DataMember>
    Public Property AcademicYearNo() As Integer
        Get
            Return _AcademicYearNo
        End Get
        Set(ByVal value As Integer)
            _AcademicYearNo = value
        End Set
    End Property


    ''' <summary>
    ''' Byte limits the category to 0 through 255, and converting a larger value to Byte raises an
    ''' OverflowException.
    ''' </summary>
    Private _ServiceTypeCategory As Byte = Nothing
    <DataMember>
    Public Property ServiceTypeCategory() As Byte
        Get
            Return _ServiceTypeCategory
        End Get
        Set(ByVal value As Byte)
            _ServiceTypeCategory = value
        End Set
    End Property


#End Region


End Class
