' Row model for one service-level agreement in the dashboard's SLA list, with venue, contact name,
' agreement date, service type, academic year and category.
#Region " Imports "

Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

#End Region

''' <summary>
''' Contact_SelectSchoolDashboardActions Model
''' </summary>
Public Class Contact_SelectSchoolDashboardActions_SLAModel
    Inherits BaseModel

    Public Sub New()
        MyBase.new()
        ContactID = Nothing
        SLA = Guid.Empty
        VenueContactID = Guid.Empty
        ContactName = ""
        ' Defaults to the local time at construction, so an agreement date left unset cannot be
        ' told apart from a real one.
        AgreementDate = Date.Now
        ServiceTypeDsc = ""
        AcademicYear = Guid.Empty
        AcademicYearNo = 0
        ServiceTypeCategory = 0
    End Sub

#Region " Parameters "

    <DataMember()> _
    Public Property ContactID() As Guid?
    <DataMember()> _
    Public Property SLA() As Guid
    <DataMember()> _
    Public Property VenueContactID() As Guid
    <DataMember()> _
    Public Property ContactName() As String
    <DataMember()> _
    Public Property AgreementDate() As Date
    <DataMember()> _
    Public Property ServiceTypeDsc() As String
    <DataMember()> _
    Public Property AcademicYear() As Guid
    <DataMember()> _
    Public Property AcademicYearNo() As Integer
    ''' <summary>
    ''' Byte limits the category to 0 through 255, and values outside that range fail on conversion.
    ''' </summary>
    <DataMember()> _
    Public Property ServiceTypeCategory() As Byte
#End Region

End Class
