' Holds one media item attached to a post: its own id, the post id, a description, media type
' text, adult and racy classification scores with matching flags, and the content as a Stream. The
' Imports line brings Stream into scope.
Imports System.IO

Public Class ZendevioPostMediaModel
    Inherits Tortenix.Xperios.Core.ListBaseModel

    <System.Runtime.Serialization.DataMember()>
    Public Property ZendevioPostMedia() As Guid = Guid.NewGuid


    ''' <summary>
    ''' Starts as Guid.Empty, unlike the item's own random id, so an item with no post assigned can
    ''' be detected.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()>
    Public Property ZendevioPost() As Guid = Guid.Empty


    <System.Runtime.Serialization.DataMember()>
    Public Property ZendevioPostMediaDsc() As String = ""


    <System.Runtime.Serialization.DataMember()>
    Public Property MediaType() As String = ""


    ''' <summary>
    ''' Each score and its flag are stored independently, and nothing here derives a flag from its
    ''' score.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()>
    Public Property AdultClassificationScore() As Single = 0.0F


    <System.Runtime.Serialization.DataMember()>
    Public Property IsImageAdultClassified() As Boolean = False

    <System.Runtime.Serialization.DataMember()>
    Public Property RacyClassificationScore() As Single = 0.0F


    <System.Runtime.Serialization.DataMember()>
    Public Property IsImageRacyClassified() As Boolean = False


    <System.Runtime.Serialization.DataMember()>
    Public Property ZendevioPostMediaStream As Stream
End Class
