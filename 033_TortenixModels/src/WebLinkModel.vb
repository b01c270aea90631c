Option Explicit On
Option Strict On

Imports Tortenix.Core
Imports Newtonsoft.Json
Imports System.Runtime.Serialization

'=====================================================================================================================
''' <summary>
''' A model representing a WebLink in the application.
''' </summary>
Public Class WebLinkModel
    Inherits ListBaseModel

#Region "Properties"

    ''' <summary>
    ''' Unique ID identifying the current record (always set by the Business Layer).
    ''' </summary>
    <DataMember()>
    Public Property WebLink As Guid

    ''' <summary>
    ''' Line 1: WebLink Type.
    ''' </summary>
    <DataMember()>
    Public Property WebLinkType As Integer

    ''' <summary>
    ''' Line 1: WebLink Key.
    ''' </summary>
    <DataMember()>
    Public Property WebLinkKey As Guid

    ''' <summary>
    ''' Line 1: WebLink Info.
    ''' </summary>
    <DataMember()>
    Public Property WebLinkInfo As String

    ''' <summary>
    ''' Line 2: ExpiresDateTime.
    ''' </summary>
    <DataMember()>
    Public Property ExpiresDateTime As Date

    ''' <summary>
    ''' Line 2: OpenDate.
    ''' </summary>
    <DataMember()>
    Public Property OpenDate As Date?

#End Region

    ''' <summary>
    ''' Basic constructor to initialise class.
    ''' </summary>
    Sub New()
        WebLink = Guid.NewGuid
        WebLinkType = 0
        ' Unlike WebLink, the key is not generated here; it stays Guid.Empty until assigned.
        WebLinkKey = Guid.Empty
        WebLinkInfo = ""
        ' Defaults to local time at construction (Date.Now, not UTC), so a new link's expiry
        ' equals its creation moment until it is set.
        ExpiresDateTime = Date.Now
        ' Nullable, unlike ExpiresDateTime, so it can stay unset.
        OpenDate = Nothing
    End Sub

End Class
