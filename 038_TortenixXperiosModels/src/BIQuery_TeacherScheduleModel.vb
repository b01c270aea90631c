' Defines the row shape for a teacher schedule query, built on BIQueryBaseModel, with every column
' exposed as a property marked DataMember. Defaults are mixed: contact and description strings
' start as "", while the venue fields, the filter strings and ActivityDsc start as Nothing. Code
' reading these rows must therefore handle both empty and null text. Numeric allowance and hour
' columns default to zero, whereas optional values such as EndTime, TotalDuration and PPA are
' nullable.
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization
Public Class BIQuery_TeacherScheduleModel
    Inherits BIQueryBaseModel

#Region "Columns"
    ''' <summary>
    ''' Defaults to a freshly generated Guid, so each new row has a distinct, non-empty id until one
    ''' is assigned. ActivityPlan, by contrast, starts as Guid.Empty.
    ''' </summary>
    <DataMember>
    Public Property TeacherId As Guid = Guid.NewGuid()

    <DataMember>
    Public Property Title As String = ""

    <DataMember>
    Public Property TeacherFirstName As String = ""

    <DataMember>
    Public Property TeacherLastName As String = ""    '' changes 3029 added teacher name field

    <DataMember>
    Public Property KnownAs As String = ""

    <DataMember>
    Public Property MobileTelNo As String = ""

    <DataMember>
    Public Property EmailAddress As String = ""

    ''' <summary>
    ''' Nullable, so a missing contract basis stays Nothing rather than reading as 0.
    ''' </summary>
    <DataMember>
    Public Property ContractBasis As Byte?

    <DataMember>
    Public Property StartDate As Date = Date.Now

    <DataMember>
    Public Property DayOfWeekNo As Integer? '' for use in webservice

    <DataMember>
    Public Property [DayOfWeek] As String = Nothing '' as string for filters

    <DataMember>
    Public Property StartDateTimeString As String = Nothing '' as string for filters


    <DataMember>
    Public Property EndDateTimeString As String = Nothing '' as string for filters

    ''' <summary>
    ''' Defaults to the creation time, while EndTime is nullable, so an open-ended slot keeps
    ''' EndTime as Nothing.
    ''' </summary>
    <DataMember>
    Public Property StartTime As Date = Date.Now

    <DataMember>
    Public Property EndTime As Date?

    ''' <summary>
    ''' Non-nullable with a default of 0, so an unset teacher duration cannot be told apart from a
    ''' real zero. TotalDuration, being nullable, can make that distinction.
    ''' </summary>
    <DataMember>
    Public Property TeacherDuration As Integer = 0

    <DataMember>
    Public Property TotalDuration As Integer?

    <DataMember>
    Public Property ContactCategory As Integer = 0

    '' As requested 2/4/2021
    <DataMember>
    Public Property ActivityPlan As Guid = Guid.Empty

    <DataMember>
    Public Property VenueName As String = Nothing

    <DataMember>
    Public Property ActivityPlandsc As String = ""    '' changes 3029 added activity plandsc

    <DataMember>
    Public Property WorkEmail As String = ""


    <DataMember>
    Public Property Mobile1 As String = ""


    <DataMember>
    Public Property Frequency As String = ""

    <DataMember>
    Public Property BreakAllowance As Integer = 0

    <DataMember>
    Public Property TravelAllowance As Integer = 0

    ''' <summary>
    ''' Held as a Single so fractional distances can be stored; FTE uses the same type for
    ''' fractional values.
    ''' </summary>
    <DataMember>
    Public Property TravelDistance As Single = 0

    <DataMember>
    Public Property FTE As Single = 0

    <DataMember>
    Public Property ContractedWeeks As Integer = 0

    <DataMember>
    Public Property ProgrammedHours As Integer = 0

    <DataMember>
    Public Property UnprogrammedHours As Integer = 0

    <DataMember>
    Public Property ActivityDsc As String = Nothing

    <DataMember>
    Public Property TeacherActivityType As Guid? = Nothing

    ''' <summary>
    ''' Nullable Single, so an absent PPA value stays Nothing instead of reading as 0.
    ''' </summary>
    <DataMember>
    Public Property PPA As Single? = Nothing

    <DataMember>
    Public Property TaskResultDsc As String = "" '' new column for our task

    <DataMember>
    Public Property TeacherPaymentType As String = "" '' new column for our task

    <DataMember>
    Public Property PayTeacher As Boolean? = Nothing '' new column for our task

    <DataMember>
    Public Property TaskResult As Guid? = Nothing '' new column for our task

    ''' <summary>
    ''' Like VenueName, the venue address lines default to Nothing rather than "".
    ''' </summary>
    <DataMember>
    Public Property VenueAddressLine1 As String = Nothing

    <DataMember>
    Public Property VenueAddressLine2 As String = Nothing

    <DataMember>
    Public Property VenueTown As String = Nothing

    <DataMember>
    Public Property VenueCounty As String = Nothing

    <DataMember>
    Public Property VenuePostCode As String = Nothing

#End Region
End Class
