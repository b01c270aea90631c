' Serializable lookup row for one scheduled run of an event at a venue. It holds the date range,
' start and finish times, session count, prices, capacity and booked delegate count, and appears
' as a nested row in dtoEventLookup.
Imports System.Runtime.Serialization

<DataContract, Serializable>
Public Class dtoEventScheduleLookup : Inherits Manager.DataObject.DataObjectLookupRowBase

#Region " Properties "

    <DataMember>
    Public Overrides Property ID As Guid?

    <DataMember>
    Public Property VenueID As Guid
    <DataMember>
    Public Property VenueDsc As String
    <DataMember>
    Public Property StartDate As Date
    <DataMember>
    Public Property LastDate As Date
    <DataMember>
    Public Property StartTime As Date
    <DataMember>
    Public Property FinishTime As Date
    <DataMember>
    Public Property NoOfSessions As Integer
    ''' <summary>
    ''' Price is a Double here, unlike the Decimal add-on price, so sums of it use binary floating
    ''' point.
    ''' </summary>
    <DataMember>
    Public Property Price As Double
    <DataMember>
    Public Property AdditionalChildCost As Double
    <DataMember>
    Public Property MaxNumber As Integer

    <DataMember>
    Public Property DelegateCount As Integer
    
#End Region

End Class
