' Carries a contact's summary as data-contract classes: the groups they belong to, what they
' follow, and their invite and follower counts. Groups nest as a tree through each node's child
' list, and every node starts with an empty child list. FollowingList also starts empty.
Imports System.Runtime.Serialization

<DataContract>
Public Class ZendevioContactSummary
    ''' <summary>
    ''' No constructor creates this list, so it stays Nothing until code that fills the summary
    ''' assigns one.
    ''' </summary>
    <DataMember>
    Public Property GroupMemberList As List(Of ZendevioContactSummaryGroup)

    <DataMember>
    Public Property FollowingList As List(Of ZendevioContactSummaryFollowing)

    <DataMember>
    Public Property InviteCount As Integer

    <DataMember>
    Public Property FollowersCount As Integer

    Public Sub New()
        FollowingList = New List(Of ZendevioContactSummaryFollowing)
    End Sub

End Class

''' <summary>
''' A group node. Child groups nest through ChildZendevioContactSummaryGroupList, which forms a
''' tree.
''' </summary>
<DataContract>
Public Class ZendevioContactSummaryGroup
    <DataMember>
    Public Property ZendevioGroup As Guid

    <DataMember>
    Public Property GroupName As String

    <DataMember>
    Public Property ParentZendevioGroup As Guid

    <DataMember>
    Public Property MemberRole As Integer

    <DataMember>
    Public Property GroupType As Integer

    <DataMember>
    Public Property RequestCount As Integer

    ''' <summary>
    ''' Leaf groups keep the empty list from New rather than Nothing.
    ''' </summary>
    <DataMember>
    Public Property ChildZendevioContactSummaryGroupList As List(Of ZendevioContactSummaryGroup)

    Public Sub New()
        ChildZendevioContactSummaryGroupList = New List(Of ZendevioContactSummaryGroup)
    End Sub

End Class

<DataContract>
Public Class ZendevioContactSummaryFollowing
    <DataMember>
    Public Property IsGroup As Boolean

    <DataMember>
    Public Property FollowingID As Guid

    <DataMember>
    Public Property FollowingName As String
End Class
