Imports System.Runtime.Serialization
Imports Tortenix.Core
''' <summary>
''' Sync record for one diary session; the trailing comments give each field's database column type
''' and nullability.
''' </summary>
Public Class syncDiaryModel
    Inherits BaseModel
    <DataMember>
    Public Property DiaryID As Guid '  UNIQUEIDENTIFIER NOT NULL,
    <DataMember>
    Public Property Owner As Guid ' UNIQUEIDENTIFIER NULL,
    <DataMember>
    Public Property Subject As String ' VARCHAR(100) NOT NULL,
    <DataMember>
    Public Property Location As String ' VARCHAR(100) NULL,
    <DataMember>
    Public Property SubLocation As String ' VARCHAR(255) NULL,
    <DataMember>
    Public Property Description As String ' VARCHAR(MAX) NULL,
    <DataMember>
    Public Property ContactCategory As Integer '  INTEGER NOT NULL,
    <DataMember>
    Public Property ActivityPlanYear As Guid? ' UNIQUEIDENTIFIER NULL,
    ''' <summary>
    ''' Integer fields match NOT NULL columns, so an unset value holds 0 rather than NULL.
    ''' </summary>
    <DataMember>
    Public Property SessionNo As Integer ' INTEGER NOT NULL,
    <DataMember>
    Public Property ParentSessionNo As Integer ' INTEGER NOT NULL,
    <DataMember>
    Public Property Duration As Integer ' INTEGER NOT NULL,
    ''' <summary>
    ''' Nullable so a session can have no start time, matching the NULL column.
    ''' </summary>
    <DataMember>
    Public Property StartDateTime As Date? ' DATETIME NULL,
    <DataMember>
    Public Property VenueRoom As Guid? ' UNIQUEIDENTIFIER NULL,
    <DataMember>
    Public Property TaskResult As Guid? ' UNIQUEIDENTIFIER NULL,
    <DataMember>
    Public Property AllDayEvent As Boolean ' BIT NOT NULL,
    <DataMember>
    Public Property Reminder As Boolean ' BIT NOT NULL,
    <DataMember>
    Public Property ReminderMinutesBeforeStart As Integer ' INTEGER NOT NULL,
    <DataMember>
    Public Property PayClaimProcessed As Date? ' DATETIME NULL,
    <DataMember>
    Public Property RegisterKey As Guid? 'UNIQUEIDENTIFIER NULL
End Class
