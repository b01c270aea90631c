Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

''' <summary>
''' Represents results of procedure: sp_ServiceType_SelectOnLineAvailability
''' </summary>
Public Class ServiceType_SelectOnLineAvailabilityModel
    Inherits ListBaseModel

#Region "Properties"
    ''' <summary>
    ''' Service Type Category. 
    ''' </summary>
    ''' <value>Service Type Category. </value>
    ''' <returns>Returns the Service Type Category. </returns>
    <DataMember()> _
    Property ServiceTypeCategory As Byte = 0
    ''' <summary>
    '''  Service Type Category Dsc. 
    ''' </summary>
    ''' <value> Service Type Category Dsc. </value>
    ''' <returns>Returns the  Service Type Category Dsc. </returns>
    <DataMember()> _
    Property ServiceTypeCategoryDsc As String = ""
#End Region

End Class
