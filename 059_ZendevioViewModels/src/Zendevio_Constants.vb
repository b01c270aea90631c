' The column-name constants that ZendevioPost_SelectByInvolvementViewModel names for each field's
' attribute, label, format and change notice: each holds its column (and property) name.

Public NotInheritable Class ZendevioContact_Constants
    Public Const ZendevioName As String = "ZendevioName"
End Class

Public NotInheritable Class ZendevioGroupMember_Constants
    Public Const MemberRole As String = "MemberRole"
    Public Const MembershipStarted As String = "MembershipStarted"
End Class

Public NotInheritable Class ZendevioGroup_Constants
    Public Const GroupFunction As String = "GroupFunction"
    Public Const GroupName As String = "GroupName"
    Public Const GroupType As String = "GroupType"
End Class

Public NotInheritable Class ZendevioPost_Constants
    Public Const AdultClassificationScore As String = "AdultClassificationScore"
    Public Const LastReply As String = "LastReply"
    Public Const MediaHeaders As String = "MediaHeaders"
    Public Const OwnedRepliesCnt As String = "OwnedRepliesCnt"
    Public Const PostDateTime As String = "PostDateTime"
    Public Const PostDislikesCnt As String = "PostDislikesCnt"
    Public Const PostLiked As String = "PostLiked"
    Public Const PostLikesCnt As String = "PostLikesCnt"
    Public Const PostOrReply As String = "PostOrReply"
    Public Const PostParent As String = "PostParent"
    Public Const PostStatus As String = "PostStatus"
    Public Const RacyClassificationScore As String = "RacyClassificationScore"
    Public Const Rating1Cnt As String = "Rating1Cnt"
    Public Const Rating2Cnt As String = "Rating2Cnt"
    Public Const Rating3Cnt As String = "Rating3Cnt"
    Public Const Rating4Cnt As String = "Rating4Cnt"
    Public Const Rating5Cnt As String = "Rating5Cnt"
    Public Const RepliesCnt As String = "RepliesCnt"
    Public Const ReplyPostDateTime As String = "ReplyPostDateTime"
    Public Const ReplyZendevioID As String = "ReplyZendevioID"
    Public Const ReportDateTime As String = "ReportDateTime"
    Public Const ReportDsc As String = "ReportDsc"
    Public Const ReportReviewComments As String = "ReportReviewComments"
    Public Const ReportReviewedDateTime As String = "ReportReviewedDateTime"
    Public Const ReportedBy As String = "ReportedBy"
    Public Const ZendevioGroup As String = "ZendevioGroup"
    Public Const ZendevioID As String = "ZendevioID"
    Public Const ZendevioPost As String = "ZendevioPost"
    Public Const ZendevioPostDetail As String = "ZendevioPostDetail"
    Public Const ZendevioPostName As String = "ZendevioPostName"
End Class
