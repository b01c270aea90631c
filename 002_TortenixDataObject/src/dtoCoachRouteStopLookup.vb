' Describes one stop on a coach route as a lookup row, linked to its route by key and ordered by
' stop number.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject

<Serializable()>
<DataContract()>
Public Class dtoCoachRouteStopLookup
    Inherits DataObjectLookupRowBase

#Region "Constructor"

    Public Sub New()
    End Sub

#End Region

#Region "Properties"

    <DataMember()>
    Overrides Property [ID] As Guid?

    <DataMember()>
    <DisplayName("Coach Route Stop Description")>
    Property [CoachRouteStopDsc] As String

    ''' <summary>
    ''' Non-nullable, unlike ID, so a stop always carries a route value.
    ''' </summary>
    <DataMember()>
    Property [CoachRoute] As Guid

    <DataMember()>
    Property [StopNo] As Integer

#End Region

End Class
