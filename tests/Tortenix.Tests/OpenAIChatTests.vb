Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports Azure
Imports Azure.AI.OpenAI
Imports Tortenix.Xperios.OpenAI
Imports Xunit

' The assistant's chat (053 TortenixChat, behind 013 OpenAIViewModel) sends the role's
' instructions and the question, and reads the reply, from a chat service on 127.0.0.1.
Public Class OpenAIChatTests

    <Fact>
    Public Async Function PromptGoesOutWithTheRoleAndTheReplyComesBack() As Task
        Using Server As New ChatServiceStandIn(200)
            Dim Chat As New TortenixChat
            Chat.OpenChat(TortenixChat.TemplateEnum.None)
            Chat.TortenixAIClient = New AzureOpenAIClient(Server.Address, New AzureKeyCredential("test-key"))

            Dim Reply = Await Chat.SendPromptAsync("When does term start?")

            Assert.Equal("Term starts in September.", Reply)
            Assert.Contains("You are a UK music educator", Server.LastBody)
            Assert.Contains("When does term start?", Server.LastBody)
            Assert.Contains("/openai/deployments/tortenixtest1/chat/completions", Server.LastPath)
        End Using
    End Function

    <Fact>
    Public Async Function RefusedRequestComesBackAsApologyText() As Task
        Using Server As New ChatServiceStandIn(401)
            Dim Chat As New TortenixChat
            Chat.OpenChat(TortenixChat.TemplateEnum.None)
            Chat.TortenixAIClient = New AzureOpenAIClient(Server.Address, New AzureKeyCredential("wrong-key"))

            Dim Reply = Await Chat.SendPromptAsync("Hello")

            Assert.StartsWith("Sorry but have run into a problem", Reply)
        End Using
    End Function

    ''' <summary>
    ''' Stands in for the chat completion service: answers every request with the given status and,
    ''' on 200, one assistant message.
    ''' </summary>
    Private Class ChatServiceStandIn
        Implements IDisposable

        Private ReadOnly m_Listener As New HttpListener()
        Private ReadOnly m_Status As Integer
        Public ReadOnly Address As Uri
        Public LastPath As String
        Public LastBody As String

        Public Sub New(Status As Integer)
            m_Status = Status
            Dim Probe As New TcpListener(IPAddress.Loopback, 0)
            Probe.Start()
            Dim Port = CType(Probe.LocalEndpoint, IPEndPoint).Port
            Probe.Stop()
            m_Listener.Prefixes.Add($"http://127.0.0.1:{Port}/")
            m_Listener.Start()
            Address = New Uri($"http://127.0.0.1:{Port}/")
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
                LastBody = New StreamReader(Context.Request.InputStream).ReadToEnd()
                Context.Response.StatusCode = m_Status
                Context.Response.ContentType = "application/json"
                Dim Answer = If(m_Status = 200,
                    "{""id"":""c1"",""object"":""chat.completion"",""created"":1700000000,""model"":""gpt"",""choices"":[{""index"":0,""message"":{""role"":""assistant"",""content"":""Term starts in September.""},""finish_reason"":""stop""}],""usage"":{""prompt_tokens"":1,""completion_tokens"":1,""total_tokens"":2}}",
                    "{""error"":{""code"":""401"",""message"":""Access denied""}}")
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
