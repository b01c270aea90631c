''' <summary>
''' Carries one post row: its ids, text, counts, report and review details, five rating tallies, and
''' the like, membership and name fields, each property marked as a data contract member. The
''' constructor gives every property a default, so a new instance holds a fresh post id, the current
''' local time, zero counts and empty or null text. It has the same fields as
''' ZendevioPost_SelectByInvolvementModel except that the reply, group, PostOrReply and
''' OwnedRepliesCnt fields are absent here. MemberRole is also a non-nullable Integer here.
''' </summary>
Public Class ZendevioPost_SelectByParentPostModel
    Inherits Tortenix.Xperios.Core.ListBaseModel
    Public Sub New()
        MyBase.New()
        ' Each new instance gets its own random id, while ZendevioID stays Guid.Empty. An unfilled
        ' instance therefore still looks like a separate post.
        ZendevioPost = Guid.NewGuid()
        ZendevioPostName = ""
        ZendevioPostDetail = ""
        ZendevioID = Guid.Empty
        ZendevioGroup = Nothing
        PostParent = Nothing
        ' The default time comes from the local clock when the instance is built, because this
        ' non-nullable DateTime cannot be left empty.
        PostDateTime = DateTime.Now
        PostLikesCnt = 0
        PostDislikesCnt = 0
        RepliesCnt = 0
        LastReply = Nothing
        ReportedBy = Nothing
        ReportDsc = ""
        ' The report and review dates are nullable and start with no value. They do not start at
        ' DateTime.MinValue.
        ReportDateTime = Nothing
        ReportReviewComments = ""
        ReportReviewedDateTime = Nothing
        PostStatus = 0
        AdultClassificationScore = 0
        RacyClassificationScore = 0
        Rating1Cnt = 0
        Rating2Cnt = 0
        Rating3Cnt = 0
        Rating4Cnt = 0
        Rating5Cnt = 0
        ' PostLiked starts as an empty string, while ZendevioName and MediaHeaders start as
        ' Nothing. Only the first is safe to call string methods on without a check.
        PostLiked = ""
        MembershipStarted = Nothing
        ' MemberRole must hold a number because it is a plain Integer. An unset role reads as 0,
        ' the same as a stored role of 0.
        MemberRole = 0
        ZendevioName = Nothing
        MediaHeaders = Nothing
    End Sub

    <Runtime.Serialization.DataMember()> Public Property ZendevioPost As Guid
    <Runtime.Serialization.DataMember()> Public Property ZendevioPostName As String
    <Runtime.Serialization.DataMember()> Public Property ZendevioPostDetail As String
    <Runtime.Serialization.DataMember()> Public Property ZendevioID As Guid
    <Runtime.Serialization.DataMember()> Public Property ZendevioGroup As Guid?
    <Runtime.Serialization.DataMember()> Public Property PostParent As Guid?
    <Runtime.Serialization.DataMember()> Public Property PostDateTime As DateTime
    <Runtime.Serialization.DataMember()> Public Property PostLikesCnt As Integer
    <Runtime.Serialization.DataMember()> Public Property PostDislikesCnt As Integer
    <Runtime.Serialization.DataMember()> Public Property RepliesCnt As Integer
    <Runtime.Serialization.DataMember()> Public Property LastReply As Guid?
    <Runtime.Serialization.DataMember()> Public Property ReportedBy As Guid?
    <Runtime.Serialization.DataMember()> Public Property ReportDsc As String
    <Runtime.Serialization.DataMember()> Public Property ReportDateTime As Date?
    <Runtime.Serialization.DataMember()> Public Property ReportReviewComments As String
    <Runtime.Serialization.DataMember()> Public Property ReportReviewedDateTime As Date?
    <Runtime.Serialization.DataMember()> Public Property PostStatus As Integer
    <Runtime.Serialization.DataMember()> Public Property AdultClassificationScore As Single
    <Runtime.Serialization.DataMember()> Public Property RacyClassificationScore As Single
    <Runtime.Serialization.DataMember()> Public Property Rating1Cnt As Integer
    <Runtime.Serialization.DataMember()> Public Property Rating2Cnt As Integer
    <Runtime.Serialization.DataMember()> Public Property Rating3Cnt As Integer
    <Runtime.Serialization.DataMember()> Public Property Rating4Cnt As Integer
    <Runtime.Serialization.DataMember()> Public Property Rating5Cnt As Integer
    <Runtime.Serialization.DataMember()> Public Property PostLiked As String
    <Runtime.Serialization.DataMember()> Public Property MembershipStarted As Date?
    ''' <summary>
    ''' The plain Integer type means a null role from a data source has no place here. A value
    ''' copied from the involvement model's Integer? MemberRole needs an explicit fallback such as
    ''' 0.
    ''' </summary>
    <Runtime.Serialization.DataMember()> Public Property MemberRole As Integer
    <Runtime.Serialization.DataMember()> Public Property ZendevioName As String
    <Runtime.Serialization.DataMember()> Public Property MediaHeaders As String

End Class
