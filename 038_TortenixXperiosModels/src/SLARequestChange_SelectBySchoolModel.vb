Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

''' <summary>
''' Represents results of procedure: sp_SLARequestChange_SelectBySchool.
''' </summary>
Public Class SLARequestChange_SelectBySchoolModel
    Inherits ListBaseModel

#Region "Properties"
    ''' <summary>
    ''' The primary key of the record. 
    ''' </summary>
    ''' <value>Request Change ID of the Request Change.</value>
    ''' <returns>Returns the Request Change ID.</returns>
    <DataMember()> _
    Property SLARequestChange As Guid = Guid.NewGuid

    ''' <summary>
    ''' Contact ID. 
    ''' </summary>
    ''' <value>Contact ID. </value>
    ''' <returns>Returns the Contact ID. </returns>
    <DataMember()> _
    Property ContactID As Guid = Guid.Empty
    ''' <summary>
    ''' Activity. 
    ''' </summary>
    ''' <value>Activity. </value>
    ''' <returns>Returns the Activity. </returns>
    <DataMember()> _
    Property Activity As Nullable(Of Guid) = Nothing
    ''' <summary>
    ''' Activity Plan. 
    ''' </summary>
    ''' <value>Activity Plan. </value>
    ''' <returns>Returns the Activity Plan. </returns>
    <DataMember()> _
    Property ActivityPlan As Nullable(Of Guid) = Nothing
    ''' <summary>
    ''' Request Date. 
    ''' </summary>
    ''' <value>Request Date. </value>
    ''' <returns>Returns the Request Date. </returns>
    <DataMember()> _
    Property RequestDate As Nullable(Of DateTime) = Nothing
    ''' <summary>
    ''' Required Week Start. 
    ''' </summary>
    ''' <value>Required Week Start. </value>
    ''' <returns>Returns the Required Week Start. </returns>
    <DataMember()> _
    Property RequiredWeekStart As DateTime = Date.Now
    ''' <summary>
    ''' Required Day No. 
    ''' </summary>
    ''' <value>Required Day No. </value>
    ''' <returns>Returns the Required Day No. </returns>
    <DataMember()> _
    Property RequiredDayNo As Byte = 0
    ''' <summary>
    ''' Required Duration. 
    ''' </summary>
    ''' <value>Required Duration. </value>
    ''' <returns>Returns the Required Duration. </returns>
    <DataMember()> _
    Property RequiredDuration As Integer = 0
    ''' <summary>
    ''' Required Time. 
    ''' </summary>
    ''' <value>Required Time. </value>
    ''' <returns>Returns the Required Time. </returns>
    <DataMember()> _
    Property RequiredTime As Nullable(Of DateTime) = Nothing
    ''' <summary>
    ''' Notes. 
    ''' </summary>
    ''' <value>Notes. </value>
    ''' <returns>Returns the Notes. </returns>
    <DataMember()> _
    Property Notes As String = ""
    ''' <summary>
    ''' First Name. 
    ''' </summary>
    ''' <value>First Name. </value>
    ''' <returns>Returns the First Name. </returns>
    <DataMember()> _
    Property FirstName As String = ""
    ''' <summary>
    ''' Last Name. 
    ''' </summary>
    ''' <value>Last Name. </value>
    ''' <returns>Returns the Last Name. </returns>
    <DataMember()> _
    Property LastName As String = ""
    ''' <summary>
    ''' Activity Dsc. 
    ''' </summary>
    ''' <value>Activity Dsc. </value>
    ''' <returns>Returns the Activity Dsc. </returns>
    <DataMember()> _
    Property ActivityDsc As String
    ''' <summary>
    ''' Activity Plan Dsc. 
    ''' </summary>
    ''' <value>Activity Plan Dsc. </value>
    ''' <returns>Returns the Activity Plan Dsc. </returns>
    <DataMember()> _
    Property ActivityPlanDsc As String
#End Region

End Class
