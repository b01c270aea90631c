' Teacher travel request that groups per-day summaries under one teacher with a travel base and
' postcode. It sorts by OrderbyName.
Imports System.Runtime.Serialization
Imports Newtonsoft.Json

<DataContract()> _
<KnownType(GetType(dtoTeacherTravelSummary))> _
Public Class dtoTeacherTravelRequest
    Implements IComparable
#Region " Public Properties "

    <DataMember()> _
    Public Property TeacherID As System.Guid

    <DataMember()> _
    Public Property OrderbyName As String

    <DataMember()> _
    Public Property DisplayName As String

    <DataMember()> _
    Public Property TravelBase As String

    <DataMember()> _
    Public Property PostCode As String

    <DataMember()> _
    Public Property TeacherTravelSummaryList As List(Of dtoTeacherTravelSummary)

#End Region

    ''' <summary>
    ''' This uses culture-sensitive String.CompareTo. A Nothing OrderbyName here throws, while
    ''' Nothing on the other side returns 1.
    ''' </summary>
    Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
        Return Me.OrderbyName.CompareTo(DirectCast(obj, dtoTeacherTravelRequest).OrderbyName)
    End Function

End Class
