Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

''' <summary>
''' Represents results of procedure: sp_SLAHistory_SelectBySLA.
''' </summary>
Public Class SLAHistory_SelectBySLAModel
    Inherits ListBaseModel

#Region "Properties"
    ''' <summary>
    ''' The primary key of the record. 
    ''' </summary>
    ''' <value>SLA History ID of the SLA History.</value>
    ''' <returns>Returns the SLA History ID.</returns>
    <DataMember()> _
    Property SLAHistory As Guid = Guid.NewGuid

    ''' <summary>
    ''' SLA ID. 
    ''' </summary>
    ''' <value>SLA ID. </value>
    ''' <returns>Returns the SLA ID. </returns>
    <DataMember()> _
    Property SLA As Guid = Guid.Empty
    ''' <summary>
    ''' Academic Year 
    ''' </summary>
    ''' <value>Academic Year </value>
    ''' <returns>Returns the  Academic Year </returns>
    <DataMember()> _
    Property AcademicYear As Nullable(Of Guid) = Nothing
    ''' <summary>
    ''' Academic Year Term. 
    ''' </summary>
    ''' <value>Academic Year Term. </value>
    ''' <returns>Returns the  Academic Year Term. </returns>
    <DataMember()> _
    Property AcademicYearTerm As Guid = Guid.Empty
    ''' <summary>
    ''' Cost. 
    ''' </summary>
    ''' <value>Cost. </value>
    ''' <returns>Returns the Cost. </returns>
    <DataMember()> _
    Property Cost As Nullable(Of Decimal) = Nothing
    ''' <summary>
    ''' TeacherNames.
    ''' </summary>
    ''' <value>TeacherNames.</value>
    ''' <returns>Returns the  TeacherNames.</returns>
    <DataMember()> _
    Property TeacherNames As String = Nothing
    ''' <summary>
    ''' Duration.
    ''' </summary>
    ''' <value>Duration.</value>
    ''' <returns>Returns the Duration.</returns>
    <DataMember()> _
    Property Duration As Integer = 0
    ''' <summary>
    ''' Session No.
    ''' </summary>
    ''' <value>Session No.</value>
    ''' <returns>Returns the Session No.</returns>
    <DataMember()> _
    Property SessionNo As Integer = 0
    ''' <summary>
    ''' Quantity.
    ''' </summary>
    ''' <value>Quantity.</value>
    ''' <returns>Returns the Quantity.</returns>
    <DataMember()> _
    Property Quantity As Integer = 0
    ''' <summary>
    ''' Start Date Time.
    ''' </summary>
    ''' <value>Start Date Time.</value>
    ''' <returns>Returns the Start Date Time.</returns>
    <DataMember()> _
    Property StartDateTime As Nullable(Of DateTime) = Nothing
    ''' <summary>
    ''' No Of Sessions.
    ''' </summary>
    ''' <value>No Of Sessions.</value>
    ''' <returns>Returns the No Of Sessions.</returns>
    <DataMember()> _
    Property NoOfSessions As Integer = 0
    ''' <summary>
    ''' Hire ID.
    ''' </summary>
    ''' <value>Hire ID.</value>
    ''' <returns>Returns the Hire ID.</returns>
    <DataMember()> _
    Property HireID As Nullable(Of Guid) = Nothing
    ''' <summary>
    ''' Purchase ID.
    ''' </summary>
    ''' <value>Purchase ID.</value>
    ''' <returns>Returns the Purchase ID.</returns>
    <DataMember()> _
    Property PurchaseID As Nullable(Of Guid) = Nothing
    ''' <summary>
    ''' SLA Line Dsc.
    ''' </summary>
    ''' <value>SLA Line Dsc.</value>
    ''' <returns>Returns the SLA Line Dsc.</returns>
    <DataMember()> _
    Property SLALineDsc As String = ""
    ''' <summary>
    ''' Activity Plan.
    ''' </summary>
    ''' <value>Activity Plan.</value>
    ''' <returns>Returns the Activity Plan.</returns>
    <DataMember()> _
    Property ActivityPlan As Nullable(Of Guid) = Nothing
    ''' <summary>
    ''' Finish Date.
    ''' </summary>
    ''' <value>Finish Date.</value>
    ''' <returns>Returns the Finish Date.</returns>
    <DataMember()> _
    Property FinishDate As Nullable(Of DateTime) = Nothing
    ''' <summary>
    ''' Academic Year No.
    ''' </summary>
    ''' <value>Academic Year No.</value>
    ''' <returns>Returns the Academic Year No.</returns>
    <DataMember()> _
    Property AcademicYearNo As Integer = 0
    ''' <summary>
    ''' Start Date.
    ''' </summary>
    ''' <value>Start Date.</value>
    ''' <returns>Returns the Start Date.</returns>
    <DataMember()> _
    Property FromDate As Nullable(Of DateTime) = Nothing
    ''' <summary>
    ''' Finish Date.
    ''' </summary>
    ''' <value>Finish Date.</value>
    ''' <returns>Returns the Finish Date.</returns>
    <DataMember()> _
    Property ToDate As Nullable(Of DateTime) = Nothing
    ''' <summary>
    ''' Academic Year Term Dsc.
    ''' </summary>
    ''' <value>Academic Year Term Dsc.</value>
    ''' <returns>Returns the Academic Year Term Dsc.</returns>
    <DataMember()> _
    Property AcademicYearTermDsc As String = ""
    ''' <summary>
    ''' HireResourceGroupID.
    ''' </summary>
    ''' <value>HireResourceGroupID.</value>
    ''' <returns>Returns the HireResourceGroupID.</returns>
    <DataMember()> _
    Property HireResourceGroupID As Nullable(Of Guid) = Nothing
    ''' <summary>
    ''' PurchaseResourceGroupID.
    ''' </summary>
    ''' <value>PurchaseResourceGroupID.</value>
    ''' <returns>Returns the PurchaseResourceGroupID.</returns>
    <DataMember()> _
    Property PurchaseResourceGroupID As Nullable(Of Guid) = Nothing
#End Region

End Class
