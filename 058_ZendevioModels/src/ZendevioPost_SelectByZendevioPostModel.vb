' Holds a post's fields as serializable properties on a ListBaseModel: its text, counts, report
' and review data, member details and last-reply details. Initializers give each non-nullable
' field a known value, and the nullable fields start as Nothing.
Imports System.Runtime.Serialization

''' <summary>
''' Selects a single ZendevioPost using ZendevioPost's primary key. Also used to check outcome of inserting and updating.
''' </summary>
Public Class ZendevioPost_SelectByZendevioPostModel
    Inherits Tortenix.Xperios.Core.ListBaseModel

#Region "Properties"

    ''' <summary>
    ''' A new instance gets a fresh random key from Guid.NewGuid, so an unset key is never
    ''' Guid.Empty, unlike ZendevioID below.
    ''' </summary>
    <DataMember>
    Public Property ZendevioPost As Guid = Guid.NewGuid

    <DataMember>
    Public Property ZendevioPostName As String = ""

    <DataMember>
    Public Property ZendevioPostDetail As String = ""

    <DataMember>
    Public Property ZendevioID As Guid = Guid.Empty

    ''' <summary>
    ''' Nullable Guids start as Nothing, so a post with no group, parent, last reply or reporter is
    ''' distinct from one holding Guid.Empty.
    ''' </summary>
    <DataMember>
    Public Property ZendevioGroup As Guid?

    <DataMember>
    Public Property PostParent As Guid?

    ''' <summary>
    ''' Now() takes local time when the object is built, so an unset PostDateTime reads as the
    ''' construction time, not an empty date.
    ''' </summary>
    <DataMember>
    Public Property PostDateTime As Date = Now()

    <DataMember>
    Public Property PostLikesCnt As Integer = 0

    <DataMember>
    Public Property PostDislikesCnt As Integer = 0

    <DataMember>
    Public Property RepliesCnt As Integer = 0

    <DataMember>
    Public Property LastReply As Guid?

    <DataMember>
    Public Property ReportedBy As Guid?

    <DataMember>
    Public Property ReportDsc As String = ""

    <DataMember>
    Public Property ReportDateTime As Date?

    <DataMember>
    Public Property ReportReviewComments As String = ""

    <DataMember>
    Public Property ReportReviewedDateTime As Date?

    <DataMember>
    Public Property PostStatus As Integer = 0

    <DataMember>
    Public Property AdultClassificationScore As Single = 0

    <DataMember>
    Public Property RacyClassificationScore As Single = 0

    <DataMember>
    Public Property Rating1Cnt As Integer = 0

    <DataMember>
    Public Property Rating2Cnt As Integer = 0

    <DataMember>
    Public Property Rating3Cnt As Integer = 0

    <DataMember>
    Public Property Rating4Cnt As Integer = 0

    <DataMember>
    Public Property Rating5Cnt As Integer = 0

    <DataMember>
    Public Property ReplyPostDateTime As Date?

    <DataMember>
    Public Property ReplyZendevioID As Guid?

    <DataMember>
    Public Property PostLiked As String = ""

    <DataMember>
    Public Property MembershipStarted As Date?

    <DataMember>
    Public Property MemberRole As Integer = 0

    <DataMember>
    Public Property PostOrReply As String = ""

    ''' <summary>
    ''' These last four start as Nothing rather than "", so readers must allow null strings here,
    ''' unlike the string fields above that start empty.
    ''' </summary>
    <DataMember>
    Public Property ZendevioName As String = Nothing

    <DataMember>
    Public Property LastReplyZendevioName As String = Nothing

    <DataMember>
    Public Property LastReplyPostDateTime As Date? = Nothing

    <DataMember>
    Public Property MediaHeaders As String = Nothing
#End Region

End Class
