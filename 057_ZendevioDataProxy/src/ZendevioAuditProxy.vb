' Typed client for audit records. Query methods build a query string and pass it, with a route, to
' the inherited GetListAsync, GetAsync or GetObjectAsync helpers. Update methods send models
' through UpdateAsync or UpdateListAsync and call AcceptAllChanges on the sent models only when
' the reply reports Success. The shared login procedures build a new Login-type audit model with a
' fresh Guid and the local time, fill in platform fields, and save it through a new instance's
' UpdateZendevioAuditAsync. Windows logins first look up the external IPv4 address, while browser
' logins take caller-supplied values.
Imports Tortenix.Core
Imports Zendevio.Models

''' <summary>Represents the ZendevioAuditProxy class.</summary>
Public Class ZendevioAuditProxy
    Inherits Zendevio.DataProxy.ZendevioBaseProxy

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Sets the inherited UseUnauthorisedAPIService flag after the base constructor runs; the
    ''' parameterless constructor leaves the base default in place.
    ''' </summary>
    Public Sub New(UseUnauthorisedAPIService As Boolean)
        MyBase.New()
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
    End Sub

#Region "Async Methods"
    ''' <summary>
    ''' Any failure, such as a network error or timeout, returns an empty string instead of
    ''' throwing, so the login audit can still be saved without an address.
    ''' </summary>
    Private Shared Async Function GetExternalIPAsync() As Task(Of String)
        Try
            Using Client As New Net.Http.HttpClient()
                Dim Result As String = Await Client.GetStringAsync("https://icanhazip.com/")
                ' TrimEnd strips the trailing newline from the plain-text reply.
                Return Result.TrimEnd
            End Using
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Public Async Function GetZendevioAuditListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer) As Task(Of ServerModelListReplyContext(Of ZendevioAuditModel))
        ' Booleans format as True or False, so arguments (True, 0, 50) give
        ' IncludeArchive=True&Offset=0&Take=50.
        Dim Query As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await Me.GetListAsync(Of ZendevioAuditModel)("ZendevioAudit/GetZendevioAuditList", Query).ConfigureAwait(False)
    End Function

    Public Async Function GetZendevioAuditAsync(ZendevioAudit As Guid) As Task(Of ServerModelReplyContext(Of ZendevioAuditModel))
        Dim Query As String = String.Format("ZendevioAudit={0}", ZendevioAudit)
        Return Await Me.GetAsync(Of ZendevioAuditModel)("ZendevioAudit", Query).ConfigureAwait(False)
    End Function

    Public Async Function GetZendevioAuditByZendevioIDAsync(ZendevioID As Guid) As Task(Of ServerModelListReplyContext(Of ZendevioAuditModel))
        Dim Query As String = String.Format("ZendevioID={0}", ZendevioID)
        Return Await Me.GetListAsync(Of ZendevioAuditModel)("ZendevioAudit/GetZendevioAuditByZendevioID", Query).ConfigureAwait(False)
    End Function

    Public Async Function GetZendevioAuditAuditDetailsXMLAsync(ZendevioAudit As Guid) As Task(Of ServerObjectReplyContext(Of String))
        Dim Query As String = "ZendevioAudit=" & ZendevioAudit.ToString
        Return Await GetObjectAsync(Of String)("ZendevioAudit/GetZendevioAuditAuditDetailsXML", Query).ConfigureAwait(False)
    End Function

    Public Async Function UpdateZendevioAuditAsync(ZendevioAuditModel As ZendevioAuditModel) As Task(Of ServerReplyContext)
        Dim Reply As ServerReplyContext = Await Me.UpdateAsync(Of ZendevioAuditModel)("ZendevioAudit", ZendevioAuditModel).ConfigureAwait(False)
        ' Changes are accepted only on success, so after a failed save the model stays marked as
        ' changed and can be sent again.
        If Reply.Success Then
            ZendevioAuditModel.AcceptAllChanges()
        End If
        Return Reply
    End Function

    Public Async Function UpdateZendevioAuditListAsync(ZendevioAuditModels As List(Of ZendevioAuditModel)) As Task(Of ServerReplyContext)
        ' An empty input list makes no server call and returns a newly constructed reply.
        If ZendevioAuditModels.Count > 0 Then
            ' Only added, modified or deleted models are sent. If none qualify, an empty list is
            ' still passed to UpdateListAsync.
            Dim UpdatedList As List(Of ZendevioAuditModel) = ZendevioAuditModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
            Dim Reply As ServerReplyContext = Await Me.UpdateListAsync(Of ZendevioAuditModel)("ZendevioAudit", UpdatedList).ConfigureAwait(False)
            If Reply.Success Then
                For Each Model As ZendevioAuditModel In UpdatedList
                    Model.AcceptAllChanges()
                Next
            End If
            Return Reply
        End If
        Return New ServerReplyContext()
    End Function
#End Region

#Region "Procedures"
    Public Shared Async Function AuditWindowsLoginAsync(ZendevioID As Guid) As Task(Of ServerReplyContext)

        Dim m As New ZendevioAuditModel With {
            .ZendevioAudit = Guid.NewGuid,
            .ZendevioAuditDateStamp = Date.Now,
            .ZendevioAuditType = ZendevioAuditModel.ZendevioAuditTypeEnum.Login,
            .AuditDetailsXML = ""
        }
        With m
            ' The IP lookup is awaited before the save, so the stored address is either the
            ' trimmed reply or an empty string.
            .IP4Address = Await GetExternalIPAsync()
            .IP6Address = ""
            .PlatformManufacturer = ""
            ' Stores the PlatformID enum name, for example Win32NT, while PlatformOS holds the
            ' full version string.
            .PlatformName = Environment.OSVersion.Platform.ToString
            .PlatformOS = Environment.OSVersion.VersionString
            .PlatformProduct = ""
            .PlatformVersion = ""
            .ZendevioID = ZendevioID
        End With

        ' A new proxy built with the parameterless constructor keeps the base default for
        ' UseUnauthorisedAPIService.
        Dim dp As New ZendevioAuditProxy
        Return Await dp.UpdateZendevioAuditAsync(m)

    End Function

    Public Shared Async Function AuditWebBrowserLoginAsync(ZendevioID As Guid, IP4Address As String, PlatformName As String, PlatformManufacturer As String, PlatformOS As String, PlatformProduct As String, PlatformVersion As String) As Task(Of ServerReplyContext)

        Dim m As New ZendevioAuditModel With {
            .ZendevioAudit = Guid.NewGuid,
            .ZendevioAuditDateStamp = Date.Now,
            .ZendevioAuditType = ZendevioAuditModel.ZendevioAuditTypeEnum.Login,
            .AuditDetailsXML = "",
            .IP4Address = IP4Address,
            .IP6Address = "",
            .PlatformManufacturer = PlatformManufacturer,
            .PlatformName = PlatformName,
            .PlatformOS = PlatformOS,
            .PlatformProduct = PlatformProduct,
            .PlatformVersion = PlatformVersion,
            .ZendevioID = ZendevioID
        }

        Dim dp As New ZendevioAuditProxy
        Return Await dp.UpdateZendevioAuditAsync(m)

    End Function
#End Region

End Class
