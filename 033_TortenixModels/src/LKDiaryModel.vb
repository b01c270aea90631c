' Holds one diary row as plain properties and exposes it through ILKRowBaseModel. The interface's
' ID is read from DiaryID, and its Archive is the class's own settable flag.
Imports Tortenix.Core

Public Class LKDiaryModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    Public Property DiaryID As Guid
    Public Property Owner As Guid
    Public Property Subject As String
    Public Property Location As String
    Public Property SubLocation As String
    Public Property Description As String
    Public Property ContactCategory As Integer
    ''' <summary>
    ''' The Guid? and Date? members may be Nothing. The Integer and Boolean members default to 0 and
    ''' False when unset.
    ''' </summary>
    Public Property ActivityPlanYear As Guid?
    Public Property SessionNo As Integer
    Public Property ParentSessionNo As Integer
    Public Property Duration As Integer
    Public Property StartDateTime As Date?
    Public Property VenueRoom As Guid?
    Public Property TaskResult As Guid?
    Public Property AllDayEvent As Boolean
    Public Property Reminder As Boolean
    Public Property ReminderMinutesBeforeStart As Integer
    Public Property PayClaimProcessed As Date?
    Public Property RegisterKey As Guid?
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    ''' <summary>
    ''' This has no backing field of its own, so interface callers see DiaryID's current value and
    ''' can change it only by setting DiaryID.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return DiaryID
        End Get
    End Property
End Class
