' Holds one post with its author, optional group and parent post, timestamps, counters for likes,
' dislikes, replies and five rating levels, moderation report fields, and classification scores.
' PostStatus is stored as a plain Integer, while the nested PostStatusEnum lists codes 0 to 3 with
' Description attributes supplied through the Imports line. Only ZendevioPost gets a random Guid
' by default.
Imports System.ComponentModel

Public Class ZendevioPostModel
    Inherits Tortenix.Xperios.Core.ListBaseModel

    <System.Runtime.Serialization.DataMember()>
    Public Property ZendevioPost() As Guid = Guid.NewGuid


    <System.Runtime.Serialization.DataMember()>
    Public Property ZendevioPostName() As String = ""


    <System.Runtime.Serialization.DataMember()>
    Public Property ZendevioPostDetail() As String = ""


    <System.Runtime.Serialization.DataMember()>
    Public Property ZendevioID() As Guid = Guid.Empty


    <System.Runtime.Serialization.DataMember()>
    Public Property ZendevioGroup() As Guid? = Nothing


    ''' <summary>
    ''' PostParent and LastReply are nullable, so Nothing marks their absence without a sentinel
    ''' Guid.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()>
    Public Property PostParent() As Guid? = Nothing


    ''' <summary>
    ''' DateTime.Now is evaluated as each instance is built, so the value is local construction time
    ''' unless it is overwritten.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()>
    Public Property PostDateTime() As Date = DateTime.Now


    <System.Runtime.Serialization.DataMember()>
    Public Property PostLikesCnt() As Integer = 0


    <System.Runtime.Serialization.DataMember()>
    Public Property PostDislikesCnt() As Integer = 0


    <System.Runtime.Serialization.DataMember()>
    Public Property RepliesCnt() As Integer = 0


    <System.Runtime.Serialization.DataMember()>
    Public Property LastReply() As Guid? = Nothing


    ''' <summary>
    ''' ReportedBy and the two report times start as Nothing, while ReportDsc and
    ''' ReportReviewComments start as empty strings.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()>
    Public Property ReportedBy() As Guid? = Nothing


    <System.Runtime.Serialization.DataMember()>
    Public Property ReportDsc() As String = ""


    <System.Runtime.Serialization.DataMember()>
    Public Property ReportDateTime() As DateTime? = Nothing


    <System.Runtime.Serialization.DataMember()>
    Public Property ReportReviewComments() As String = ""


    <System.Runtime.Serialization.DataMember()>
    Public Property ReportReviewedDateTime() As DateTime? = Nothing


    ''' <summary>
    ''' Stored as an Integer rather than PostStatusEnum. CType(PostStatus, PostStatusEnum) turns 2
    ''' into InReview. Values outside 0 to 3 still convert without error but match no member.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()>
    Public Property PostStatus() As Integer = 0

    Public Enum PostStatusEnum
        <Description("OK")>
        OK = 0
        <Description("Reported")>
        Reported = 1
        <Description("In Review")>
        InReview = 2
        <Description("Hidden")>
        Hidden = 3
    End Enum

    <System.Runtime.Serialization.DataMember()>
    Public Property AdultClassificationScore() As Single = 0.0F

    <System.Runtime.Serialization.DataMember()>
    Public Property RacyClassificationScore() As Single = 0.0F

    ''' <summary>
    ''' Five separate counters, one per rating level from 1 to 5, each starting at 0.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()>
    Public Property Rating1Cnt() As Integer = 0


    <System.Runtime.Serialization.DataMember()>
    Public Property Rating2Cnt() As Integer = 0


    <System.Runtime.Serialization.DataMember()>
    Public Property Rating3Cnt() As Integer = 0


    <System.Runtime.Serialization.DataMember()>
    Public Property Rating4Cnt() As Integer = 0


    <System.Runtime.Serialization.DataMember()>
    Public Property Rating5Cnt() As Integer = 0

End Class
