''' <summary>
''' One row of a member's involvement list: the post fields plus reply, membership and group
''' details. Most fields and defaults match ZendevioPost_SelectByParentPostModel. The reply, group,
''' PostOrReply and OwnedRepliesCnt fields exist only here.
''' </summary>
Public Class ZendevioPost_SelectByInvolvementModel
    Inherits Tortenix.Xperios.Core.ListBaseModel
    Public Sub New()
        ' Every one of the properties below gets an explicit default here. The string properties
        ' are split: ZendevioPostName, ZendevioPostDetail, ReportDsc, ReportReviewComments,
        ' PostLiked and PostOrReply start as empty strings, while ZendevioName, GroupName and
        ' MediaHeaders start as Nothing. Code that calls string methods on those last three must
        ' check for Nothing first.
        MyBase.New()
        ' Each new instance gets a fresh non-empty id, so an unfilled record still looks like a
        ' distinct post. ZendevioID, by contrast, starts as Guid.Empty.
        ZendevioPost = Guid.NewGuid()
        ZendevioPostName = ""
        ZendevioPostDetail = ""
        ZendevioID = Guid.Empty
        ZendevioGroup = Nothing
        PostParent = Nothing
        ' DateTime.Now reads the local clock, not UTC, at the moment of construction. Because the
        ' property is a non-nullable DateTime, an unfilled row shows its creation time rather than
        ' an empty value.
        PostDateTime = DateTime.Now
        ' All counters, rating tallies and the status start at zero. A freshly built instance
        ' therefore cannot be told apart from a real post whose counts are genuinely zero.
        PostLikesCnt = 0
        PostDislikesCnt = 0
        RepliesCnt = 0
        LastReply = Nothing
        ReportedBy = Nothing
        ReportDsc = ""
        ' Assigning Nothing to a Date? leaves it with no value (HasValue is False). Assigning
        ' Nothing to a plain Date would instead give DateTime.MinValue.
        ReportDateTime = Nothing
        ReportReviewComments = ""
        ReportReviewedDateTime = Nothing
        PostStatus = 0
        ' The Integer literal 0 widens to the Single value 0.0 for both classification scores.
        AdultClassificationScore = 0
        RacyClassificationScore = 0
        Rating1Cnt = 0
        Rating2Cnt = 0
        Rating3Cnt = 0
        Rating4Cnt = 0
        Rating5Cnt = 0
        ReplyPostDateTime = Nothing
        ' ReplyZendevioID can use Nothing because it is nullable, so a row with no reply carries
        ' null here. ZendevioID is a non-nullable Guid and has to fall back to Guid.Empty instead.
        ReplyZendevioID = Nothing
        PostLiked = ""
        MembershipStarted = Nothing
        ' MemberRole is an Integer? here and defaults to null. In
        ' ZendevioPost_SelectByParentPostModel it is a plain Integer defaulting to 0, so copying a
        ' value from this class to that one needs a rule for the null case.
        MemberRole = Nothing
        PostOrReply = ""
        ZendevioName = Nothing
        GroupName = Nothing
        GroupType = Nothing
        GroupFunction = Nothing
        OwnedRepliesCnt = 0
        MediaHeaders = Nothing
    End Sub

    ''' <summary>
    ''' With no Name given, DataMember serializes each property under its own property name.
    ''' Renaming a property therefore changes the serialized member name that any consumer reads.
    ''' </summary>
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
    ''' <summary>
    ''' The reply time and reply id are both nullable, so a row that has no reply can leave both
    ''' empty.
    ''' </summary>
    <Runtime.Serialization.DataMember()> Public Property ReplyPostDateTime As Date?
    <Runtime.Serialization.DataMember()> Public Property ReplyZendevioID As Guid?
    <Runtime.Serialization.DataMember()> Public Property PostLiked As String
    <Runtime.Serialization.DataMember()> Public Property MembershipStarted As Date?
    <Runtime.Serialization.DataMember()> Public Property MemberRole As Integer?
    <Runtime.Serialization.DataMember()> Public Property PostOrReply As String
    <Runtime.Serialization.DataMember()> Public Property ZendevioName As String
    <Runtime.Serialization.DataMember()> Public Property GroupName As String
    ''' <summary>
    ''' GroupType and GroupFunction are nullable integers, so a row that has no group keeps them
    ''' null rather than 0.
    ''' </summary>
    <Runtime.Serialization.DataMember()> Public Property GroupType As Integer?
    <Runtime.Serialization.DataMember()> Public Property GroupFunction As Integer?
    <Runtime.Serialization.DataMember()> Public Property OwnedRepliesCnt As Integer
    <Runtime.Serialization.DataMember()> Public Property MediaHeaders As String

End Class
