' Records one portal page visit: session, client, page and referrer details, a timestamp and how
' long the visit lasted. The class only carries data, and its strings start empty so that none are
' Nothing.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class PortalTrackingModel
    Inherits ListBaseModel

    <DataMember>
Public Property PortalTracking() As Guid

	<DataMember>
Public Property SchoolbleID() As Guid?

	<DataMember>
Public Property SessionID() As String

	<DataMember>
Public Property IPAddress() As String

	<DataMember>
Public Property UserAgent() As String

	<DataMember>
Public Property ReferrerUrl() As String

	<DataMember>
Public Property PageUrl() As String

	<DataMember>
Public Property VisitTimestamp() As DateTime

	<DataMember>
Public Property IsMobile() As Boolean

	<DataMember>
Public Property BrowserFamily() As String

	<DataMember>
Public Property OperatingSystem() As String

	<DataMember>
Public Property DurationSeconds() As Integer

    Public Sub New()
        PortalTracking = Guid.NewGuid
        ' Nothing leaves the visit unlinked to any SchoolbleID.
        SchoolbleID = Nothing
        SessionID = ""
        IPAddress = ""
        UserAgent = ""
        ReferrerUrl = ""
        PageUrl = ""
        ' Set to local time at construction.
        VisitTimestamp = Date.Now
        IsMobile = False
        BrowserFamily = ""
        OperatingSystem = ""
        DurationSeconds = 0
    End Sub

End Class
