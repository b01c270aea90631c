' One teacher diary entry with its destination, origin, distance and travel time. Sorting is by
' StartDate through IComparable. The time-string and weekday properties are derived on read and
' have no DataMember, so they are never serialized. Each is rebuilt from the serialized dates.
Imports System.Runtime.Serialization

<DataContract()> _
Public Class dtoTeacherTravel
    Implements IComparable

    <DataMember()> _
    Public Property DiaryUserID As System.Guid

    <DataMember()> _
    Public Property TeacherID As System.Guid

    <DataMember()> _
    Public Property StartDate As Date

    <DataMember()> _
    Public Property DiaryDate As Date

    <DataMember()> _
    Public Property StartTime As Date

    <DataMember()> _
    Public Property EndTime As Date

    <DataMember()> _
    Public Property TeacherDuration As Integer

    <DataMember()> _
    Public Property ToName As String

    <DataMember()> _
    Public Property ToPostCode As String

    <DataMember()> _
    Public Property ActivityPlanDsc As String

    <DataMember()> _
    Public Property TravelDistance As Decimal

    <DataMember()> _
    Public Property TravelTime As Integer

    <DataMember()> _
    Public Property FromName As String

    <DataMember()> _
    Public Property FromPostCode As String

    <DataMember()> _
    Public Property Status As String

    ''' <summary>
    ''' Only the time of day is shown, e.g. a StartTime of 09:30 on any date gives "09:30:00".
    ''' </summary>
    Public ReadOnly Property StartTimeString As String
        Get
            Return Me.StartTime.TimeOfDay.ToString
        End Get
    End Property

    Public ReadOnly Property EndTimeString As String
        Get
            Return Me.EndTime.TimeOfDay.ToString
        End Get
    End Property

    ''' <summary>
    ''' The weekday name comes from StartDate, not DiaryDate, e.g. "Monday".
    ''' </summary>
    Public ReadOnly Property DayOfWeek As String
        Get
            Return Me.StartDate.DayOfWeek.ToString
        End Get
    End Property

    ''' <summary>
    ''' Only StartDate is compared, so entries on equal StartDate values tie at 0 even when their
    ''' times differ. A non-matching type throws InvalidCastException, and Nothing throws
    ''' NullReferenceException.
    ''' </summary>
    Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
        If Me.StartDate > DirectCast(obj, dtoTeacherTravel).StartDate Then Return 1
        If Me.StartDate < DirectCast(obj, dtoTeacherTravel).StartDate Then Return -1
        Return 0
    End Function

End Class
