Imports System.IO
Imports System.Net
Imports System.Net.Http
Imports System.Net.Sockets
Imports System.Text
Imports System.Text.Json
Imports System.Threading.Tasks
Imports VelneNor.SDK
Imports Xunit

' The AI query client (041, used by 013 ImageManagerViewModel) posts a query to the web api and
' reads the plain-text answer.
Public Class VelneNorTests

    <Fact>
    Public Async Function QueryReturnsTheServersPlainContent() As Task
        Using Server As New QueryServerStandIn()
            Dim ApiKey = Guid.NewGuid()
            Dim Organisation = Guid.NewGuid()
            Using Session As New LocalQuerySession(Server.BaseAddress)
                Session.CreateSession(ApiKey, Organisation, 1042, Guid.Empty, Guid.Empty)

                Dim Reply = Await Session.QueryAsync("piano, violin")

                Assert.Equal(Organisation.ToString() & ": piano, violin", Reply.PlainContent)
                Assert.Equal("/api/v1/OpenAI/Query", Server.LastPath)
                Assert.Equal(ApiKey.ToString(), Server.LastApiKey)
            End Using
        End Using
    End Function

    <Fact>
    Public Async Function QueryWithoutSessionKeyThrowsTheHttpError() As Task
        Using Server As New QueryServerStandIn()
            Using Session As New LocalQuerySession(Server.BaseAddress)
                Dim ex = Await Assert.ThrowsAsync(Of Exception)(Function() Session.QueryAsync("piano"))
                Assert.StartsWith("Http Error", ex.Message)
            End Using
        End Using
    End Function

    ''' <summary>
    ''' The client talks to the stand-in below instead of the hosted web api.
    ''' </summary>
    Private Class LocalQuerySession
        Inherits QuerySession
        Public Sub New(BaseAddress As Uri)
            MyBase.New()
            SecureHttpClient = New HttpClient() With {.BaseAddress = BaseAddress}
        End Sub
    End Class

    ''' <summary>
    ''' Stands in for the VelneNor web api on 127.0.0.1: OpenAI/Query answers a request that carries
    ''' an API key with the organisation and the query as its plain content; a request without a
    ''' key (an empty Guid) gets 401.
    ''' </summary>
    Private Class QueryServerStandIn
        Implements IDisposable

        Private ReadOnly m_Listener As New HttpListener()
        Public ReadOnly BaseAddress As Uri
        Public LastPath As String
        Public LastApiKey As String

        Public Sub New()
            Dim Probe As New TcpListener(IPAddress.Loopback, 0)
            Probe.Start()
            Dim Port = CType(Probe.LocalEndpoint, IPEndPoint).Port
            Probe.Stop()
            m_Listener.Prefixes.Add($"http://127.0.0.1:{Port}/")
            m_Listener.Start()
            BaseAddress = New Uri($"http://127.0.0.1:{Port}/api/v1/")
            Task.Run(AddressOf Serve)
        End Sub

        Private Sub Serve()
            While m_Listener.IsListening
                Dim Context As HttpListenerContext
                Try
                    Context = m_Listener.GetContext()
                Catch ex As Exception
                    Exit While
                End Try
                LastPath = Context.Request.Url.AbsolutePath
                LastApiKey = Context.Request.Headers("X-API-KEY")
                Dim Answer As String
                If LastApiKey = Guid.Empty.ToString() Then
                    Context.Response.StatusCode = 401
                    Answer = "No API key"
                Else
                    Dim Body = JsonDocument.Parse(New StreamReader(Context.Request.InputStream).ReadToEnd()).RootElement
                    Answer = JsonSerializer.Serialize(New Dictionary(Of String, String) From {
                        {"PlainContent", Body.GetProperty("Organisation").GetString() & ": " & Body.GetProperty("Query").GetString()}})
                End If
                Dim Bytes = Encoding.UTF8.GetBytes(Answer)
                Context.Response.ContentLength64 = Bytes.Length
                Context.Response.OutputStream.Write(Bytes, 0, Bytes.Length)
                Context.Response.Close()
            End While
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            m_Listener.Close()
        End Sub
    End Class

End Class
