Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

''' <summary>
''' Represents results of procedure: sp_SLA_SelectLatestReleaseBySchool.
''' </summary>
Public Class SLA_SelectLatestReleaseBySchoolModel
    Inherits ListBaseModel

#Region "Properties"
    ''' <summary>
    ''' The primary key of the record. 
    ''' </summary>
    ''' <value>SLA ID of the SLA.</value>
    ''' <returns>Returns the SLA ID.</returns>
    <DataMember()> _
    Property SLA As Guid = Guid.NewGuid

    ''' <summary>
    ''' Status. 
    ''' </summary>
    ''' <value>Status. </value>
    ''' <returns>Returns the Status. </returns>
    <DataMember()> _
    Property Status As String = ""
    ''' <summary>
    ''' PO Number. 
    ''' </summary>
    ''' <value>PO Number. </value>
    ''' <returns>Returns the PO Number. </returns>
    <DataMember()> _
    Property PONumber As String = ""
    ''' <summary>
    ''' Service Type. 
    ''' </summary>
    ''' <value>Service Type. </value>
    ''' <returns>Returns the Service Type. </returns>
    <DataMember()> _
    Property ServiceType As Guid = Guid.Empty
    ''' <summary>
    ''' Academic Year. 
    ''' </summary>
    ''' <value>Academic Year. </value>
    ''' <returns>Returns the Academic Year. </returns>
    <DataMember()> _
    Property AcademicYear As Guid = Guid.Empty
    ''' <summary>
    ''' Agreement Date. 
    ''' </summary>
    ''' <value>Agreement Date. </value>
    ''' <returns>Returns the Agreement Date. </returns>
    <DataMember()> _
    Property AgreementDate As DateTime = Date.Now
    ''' <summary>
    ''' Agreement Signed. 
    ''' </summary>
    ''' <value>Agreement Signed.</value>
    ''' <returns>Returns the Agreement Signed.</returns>
    <DataMember()> _
    Property AgreementSigned As Nullable(Of DateTime) = Nothing
    ''' <summary>
    ''' Service Type Dsc. 
    ''' </summary>
    ''' <value>Service Type Dsc. </value>
    ''' <returns>Returns the Service Type Dsc. </returns>
    <DataMember()> _
    Property ServiceTypeDsc As String = ""
    ''' <summary>
    ''' Service Type Category. 
    ''' </summary>
    ''' <value>Service Type Category. </value>
    ''' <returns>Returns the Service Type Category. </returns>
    <DataMember()> _
    Property ServiceTypeCategory As Byte = 0
#End Region

End Class
