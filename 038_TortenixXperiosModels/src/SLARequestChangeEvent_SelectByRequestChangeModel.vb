Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

''' <summary>
''' Represents results of procedure: sp_SLARequestChangeEvent_SelectByRequestChange.
''' </summary>
Public Class SLARequestChangeEvent_SelectByRequestChangeModel
    Inherits ListBaseModel

#Region "Properties"
    ''' <summary>
    ''' The primary key of the record. 
    ''' </summary>
    ''' <value>Request Change Event ID of the Request Change Event.</value>
    ''' <returns>Returns the Request Change Event ID.</returns>
    <DataMember()> _
    Property SLARequestEvent As Guid = Guid.NewGuid

    ''' <summary>
    ''' Request Change ID. 
    ''' </summary>
    ''' <value>Request Change ID. </value>
    ''' <returns>Returns the Request Change ID. </returns>
    <DataMember()> _
    Property SLARequestChange As Guid = Guid.Empty
    ''' <summary>
    ''' Contact ID. 
    ''' </summary>
    ''' <value>Contact ID. </value>
    ''' <returns>Returns the Contact ID. </returns>
    <DataMember()> _
    Property ContactID As Guid = Guid.Empty
    ''' <summary>
    ''' Event Type. 
    ''' </summary>
    ''' <value>Event Type. </value>
    ''' <returns>Returns the Event Type. </returns>
    <DataMember()> _
    Property EventType As String = ""
    ''' <summary>
    ''' Event Date Time. 
    ''' </summary>
    ''' <value>Event Date Time. </value>
    ''' <returns>Returns the Event Date Time. </returns>
    <DataMember()> _
    Property EventDateTime As DateTime = Date.Now
    ''' <summary>
    '''  Event Detail.
    ''' </summary>
    ''' <value> Event Detail.</value>
    ''' <returns>Returns the  Event Detail.</returns>
    <DataMember()> _
    Property EventDetail As String = ""
    ''' <summary>
    '''  FirstName.
    ''' </summary>
    ''' <value> FirstName.</value>
    ''' <returns>Returns the  FirstName.</returns>
    <DataMember()> _
    Property FirstName As String = ""
    ''' <summary>
    '''  LastName.
    ''' </summary>
    ''' <value> LastName.</value>
    ''' <returns>Returns the  LastName.</returns>
    <DataMember()> _
    Property LastName As String = ""
#End Region

End Class
