Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

''' <summary>
''' Represents results of procedure: sp_ServiceType_SelectWithdrawalRequestTasks
''' </summary>
Public Class ServiceType_SelectWithdrawalRequestTasksModel
    Inherits ListBaseModel

#Region "Properties"
    ''' <summary>
    ''' Service Type Category. 
    ''' </summary>
    ''' <value>Service Type Category. </value>
    ''' <returns>Returns the Service Type Category. </returns>
    <DataMember()> _
    Property ServiceTypeCategory As Integer = 0
    ''' <summary>
    ''' Service Type. 
    ''' </summary>
    ''' <value>Service Type. </value>
    ''' <returns>Returns the Service Type. </returns>
    <DataMember()> _
    Property ServiceType As Guid = Guid.Empty
    ''' <summary>
    '''  ID. 
    ''' </summary>
    ''' <value> ID. </value>
    ''' <returns>Returns the  ID. </returns>
    <DataMember()> _
    Property ID As Guid = Guid.Empty
    ''' <summary>
    '''  Activity Description. 
    ''' </summary>
    ''' <value> Activity Description. </value>
    ''' <returns>Returns the  Activity Description. </returns>
    <DataMember()> _
    Property ActivityDsc As String = ""
    ''' <summary>
    '''  Leave Request Date. 
    ''' </summary>
    ''' <value> Leave Request Date. </value>
    ''' <returns>Returns the  Leave Request Date. </returns>
    <DataMember()> _
    Property LeaveRequestDate As Nullable(Of DateTime) = Nothing
    ''' <summary>
    '''  LeaveRequestInfo. 
    ''' </summary>
    ''' <value> LeaveRequestInfo. </value>
    ''' <returns>Returns the  LeaveRequestInfo. </returns>
    <DataMember()> _
    Property LeaveRequestInfo As String = ""
    ''' <summary>
    '''  FirstName. 
    ''' </summary>
    ''' <value> FirstName. </value>
    ''' <returns>Returns the  FirstName. </returns>
    <DataMember()> _
    Property FirstName As String = ""
    ''' <summary>
    '''  LastName. 
    ''' </summary>
    ''' <value> LastName. </value>
    ''' <returns>Returns the  LastName. </returns>
    <DataMember()> _
    Property LastName As String = ""
#End Region

End Class
