Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

''' <summary>
''' Represents results of procedure: sp_SLA_CreateHistoryBySLA.
''' </summary>
Public Class SLA_CreateHistoryBySLAModel
    Inherits ListBaseModel

#Region "Properties"
    ''' <summary>
    ''' Error Number. 
    ''' </summary>
    ''' <value>Error Number.</value>
    ''' <returns>Returns the Error Number.</returns>
    <DataMember()> _
    Property ErrorNumber As Integer = 0
    ''' <summary>
    ''' Error Message. 
    ''' </summary>
    ''' <value>Error Message.</value>
    ''' <returns>Returns the Error Message.</returns>
    <DataMember()> _
    Property ErrorMessage As String = ""
#End Region

End Class
