Imports System.Runtime.Serialization

Namespace TortenixBing

    ''' <summary>
    ''' Reply of the Tortenix route service (Bing Maps route between two postcodes): its resource sets
    ''' hold the routes found, each with its distance in kilometres and duration in seconds.
    ''' </summary>
    <DataContract(Name:="Response", [Namespace]:="http://schemas.datacontract.org/2004/07/Tortenix.ManagerServices.BingMaps.Common.JSON"), Serializable()>
    Public Class BingResponse

        <DataMember(Name:="statusCode")>
        Public Property StatusCode As Integer

        <DataMember(Name:="statusDescription")>
        Public Property StatusDescription As String

        <DataMember(Name:="errorDetails")>
        Public Property ErrorDetails As String()

        <DataMember(Name:="resourceSets")>
        Public Property ResourceSets As ResourceSet()

    End Class

    <DataContract(Name:="ResourceSet", [Namespace]:="http://schemas.datacontract.org/2004/07/Tortenix.ManagerServices.BingMaps.Common.JSON"), Serializable()>
    Public Class ResourceSet

        <DataMember(Name:="estimatedTotal")>
        Public Property EstimatedTotal As Long

        <DataMember(Name:="resources")>
        Public Property Resources As Resource()

    End Class

    <DataContract(Name:="Resource", [Namespace]:="http://schemas.datacontract.org/2004/07/Tortenix.ManagerServices.BingMaps.Common.JSON"), Serializable(),
     KnownType(GetType(Route))>
    Public Class Resource

        <DataMember(Name:="bbox")>
        Public Property BoundingBox As Double()

    End Class

    <DataContract(Name:="Route", [Namespace]:="http://schemas.datacontract.org/2004/07/Tortenix.ManagerServices.BingMaps.Common.JSON"), Serializable()>
    Public Class Route
        Inherits Resource

        <DataMember(Name:="distanceUnit")>
        Public Property DistanceUnit As String

        <DataMember(Name:="durationUnit")>
        Public Property DurationUnit As String

        <DataMember(Name:="travelDistance")>
        Public Property TravelDistance As Double

        <DataMember(Name:="travelDuration")>
        Public Property TravelDuration As Double

    End Class

End Namespace
