' Carries one post row of a group listing as data members: content, author and group identifiers,
' counters, report and review fields, classification scores, rating tallies, latest-reply details
' and membership fields.
Imports System.Runtime.Serialization

Imports Tortenix.Core

Public Class ZendevioPost_SelectByGroupModel
    Inherits ListBaseModel

#Region " Properties "

    <DataMember()> Public Property ZendevioPost As Guid = Guid.NewGuid

    <DataMember()> Public Property ZendevioPostName As String = ""

    <DataMember()> Public Property ZendevioPostDetail As String = ""

    <DataMember()> Public Property ZendevioID As Guid = Guid.Empty

    ''' <summary>
    ''' Nullable here, unlike the non-nullable ZendevioGroup of the request and invite models.
    ''' </summary>
    <DataMember()> Public Property ZendevioGroup As Guid? = Nothing

    ''' <summary>
    ''' PostParent and LastReply are nullable Guids, so Nothing means no linked post rather than
    ''' Guid.Empty.
    ''' </summary>
    <DataMember()> Public Property PostParent As Guid? = Nothing

    <DataMember()> Public Property PostDateTime As DateTime = Date.Now

    ''' <summary>
    ''' The like, dislike and reply counters start at zero, so a new instance reads as having none
    ''' of each.
    ''' </summary>
    <DataMember()> Public Property PostLikesCnt As Integer = 0

    <DataMember()> Public Property PostDislikesCnt As Integer = 0

    <DataMember()> Public Property RepliesCnt As Integer = 0

    <DataMember()> Public Property LastReply As Guid? = Nothing

    <DataMember()> Public Property ReportedBy As Guid? = Nothing

    <DataMember()> Public Property ReportDsc As String = ""

    ''' <summary>
    ''' The report and review timestamps stay Nothing until set, while ReportDsc and
    ''' ReportReviewComments start as empty strings.
    ''' </summary>
    <DataMember()> Public Property ReportDateTime As Date? = Nothing

    <DataMember()> Public Property ReportReviewComments As String = ""

    <DataMember()> Public Property ReportReviewedDateTime As Date? = Nothing

    <DataMember()> Public Property PostStatus As Integer = 0

    ''' <summary>
    ''' Both scores are Single values starting at 0.0F, and no range is enforced here.
    ''' </summary>
    <DataMember()> Public Property AdultClassificationScore As Single = 0.0F

    <DataMember()> Public Property RacyClassificationScore As Single = 0.0F

    ''' <summary>
    ''' Five independent tallies with no total field kept beside them; each starts at zero.
    ''' </summary>
    <DataMember()> Public Property Rating1Cnt As Integer = 0

    <DataMember()> Public Property Rating2Cnt As Integer = 0

    <DataMember()> Public Property Rating3Cnt As Integer = 0

    <DataMember()> Public Property Rating4Cnt As Integer = 0

    <DataMember()> Public Property Rating5Cnt As Integer = 0

    <DataMember()> Public Property ReplyPostDateTime As Date? = Nothing

    <DataMember()> Public Property ReplyZendevioID As Guid? = Nothing

    ''' <summary>
    ''' Text rather than a Boolean, defaulting to an empty string.
    ''' </summary>
    <DataMember()> Public Property PostLiked As String = ""

    ''' <summary>
    ''' MembershipStarted stays Nothing until set, while MemberRole defaults to 0.
    ''' </summary>
    <DataMember()> Public Property MembershipStarted As Date? = Nothing

    <DataMember()> Public Property MemberRole As Integer = 0

    ''' <summary>
    ''' ZendevioName, LastReplyZendevioName and MediaHeaders default to Nothing, not an empty string
    ''' like the other text fields.
    ''' </summary>
    <DataMember()> Public Property ZendevioName As String = Nothing

    <DataMember()> Public Property LastReplyZendevioName As String = Nothing

    ''' <summary>
    ''' Kept separately from ReplyPostDateTime; both are nullable and start as Nothing.
    ''' </summary>
    <DataMember()> Public Property LastReplyPostDateTime As Date? = Nothing

    <DataMember()> Public Property MediaHeaders As String = Nothing

#End Region

End Class
