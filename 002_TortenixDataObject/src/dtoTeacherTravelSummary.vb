' Per-day travel total for one teacher, holding distance, duration, summary text and the day's
' travel entries.
Imports System.Runtime.Serialization
Imports Newtonsoft.Json

<DataContract()> _
<KnownType(GetType(dtoTeacherTravel))> _
Public Class dtoTeacherTravelSummary

    <DataMember()> _
    Public Property DiaryDate As Date

    <DataMember()> _
    Public Property TeacherID As System.Guid

    <DataMember()> _
    Public Property Distance As Integer

    <DataMember()> _
    Public Property Duration As Integer

    <DataMember()> _
    Public Property Summary As String

    ''' <summary>
    ''' Derived from DiaryDate on read, e.g. "Friday". It has no DataMember, so it is not
    ''' serialized.
    ''' </summary>
    Public ReadOnly Property DiaryDay As String
        Get
            Return DiaryDate.DayOfWeek.ToString
        End Get
    End Property

    <DataMember()> _
    Public Property TeacherTravelList As List(Of dtoTeacherTravel)

End Class
