Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports DorbeNor
Imports Xunit

' The IP phone client (060, used by 044 IPPhoneManager) greets a phone server over UDP, logs a
' phone in and places a call from it.
Public Class DorbeNorTests

    Private Const Device As String = "201"
    Private Const Password As String = "4711"

    <Fact>
    Public Sub LogsInAndPlacesACall()
        Using Server As New SelvatorServerStandIn(Device, Password)
            Dim Client = ConnectedClient()
            Try
                Assert.True(Client.Login(Device, Password, "", 5000))

                Dim NewCall As New SelvatorNewCallEvent
                Assert.True(Client.MakeCall(Device, "01632960123", 0, Device, 5000, NewCall))

                Assert.Equal("01632960123", Server.Dialled.Single())
                Assert.Equal(SelvatorServerStandIn.CallOid(1), NewCall.OidCall)
            Finally
                Client.Close()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub WrongPasswordFailsLoginWithItsErrorCode()
        Using Server As New SelvatorServerStandIn(Device, Password)
            Dim Client = ConnectedClient()
            Try
                Assert.False(Client.Login(Device, "0000", "", 5000))
                ' IPPhoneManager reads 1 as "Invalid password".
                Assert.Equal(1UI, Client.LastError)
            Finally
                Client.Close()
            End Try
        End Using
    End Sub

    Private Shared Function ConnectedClient() As SelvatorAPIClient
        ' Configured as IPPhoneManager does, on any free local port.
        Dim Client As New SelvatorAPIClient
        Assert.True(Client.Open())
        Client.ClearServerList()
        Client.RegisterServer(IPAddress.Loopback.ToString())
        Client.ClientName = "Tortenix"
        Client.ClientVersion = "5.0"
        Assert.True(Client.Connect())
        Return Client
    End Function

    ''' <summary>
    ''' Stands in for the Selvator phone server on 127.0.0.1: it acknowledges every numbered message,
    ''' answers the greeting, logs in the one device it knows (error 1 for another password), and
    ''' answers a make-call request with a new call id, keeping the numbers dialled.
    ''' </summary>
    Private Class SelvatorServerStandIn
        Implements IDisposable

        Public ReadOnly Dialled As New List(Of String)
        Private ReadOnly m_Device As String
        Private ReadOnly m_Password As String
        Private ReadOnly m_Socket As UdpClient
        Private ReadOnly m_Thread As Thread
        Private m_SendSeq As UInteger = 0
        Private m_CallCount As Integer = 0
        Private m_Running As Boolean = True

        Public Sub New(Device As String, Password As String)
            m_Device = Device
            m_Password = Password
            m_Socket = New UdpClient(New IPEndPoint(IPAddress.Loopback, SelvatorAPI.VOISSAPI_INLETPORT))
            m_Socket.Client.ReceiveTimeout = 200
            m_Thread = New Thread(AddressOf Run) With {.IsBackground = True}
            m_Thread.Start()
        End Sub

        Public Shared Function CallOid(CallNo As Integer) As String
            Return CallNo.ToString("X24")
        End Function

        Private Sub Run()
            While m_Running
                Dim From As New IPEndPoint(IPAddress.Any, 0)
                Dim Data As Byte()
                Try
                    Data = m_Socket.Receive(From)
                Catch ex As SocketException
                    Continue While
                Catch ex As ObjectDisposedException
                    Exit While
                End Try

                Dim Msg As New SelvatorAPIMsg(Data, Data.Length)
                If Msg.MsgType = SelvatorAPI.VOISSAPI_MSG_PKT_ACK OrElse Msg.MsgType = SelvatorAPI.VOISSAPI_MSG_BYE Then
                    Continue While
                End If
                SendTo(From, New SelvatorAPIMsg(SelvatorAPI.VOISSAPI_MSG_PKT_ACK, Msg.MsgSeq, UInteger.MaxValue))

                Select Case Msg.MsgType
                    Case SelvatorAPI.VOISSAPI_MSG_HELLO
                        m_SendSeq = 0
                        Dim Reply = Numbered(SelvatorAPI.VOISSAPI_MSG_HELLO_ACK, 0)
                        Reply.AddDword(SelvatorAPI.VLNOERR)
                        Reply.AddString("3.0")
                        Reply.AddString("8.0.1")
                        Reply.AddString("3.0")
                        SendTo(From, Reply)

                    Case SelvatorMsgType.SELVATOR_MONITOR_START_REQ
                        Dim Dev = Msg.ReadString()
                        Dim Pwd = Msg.ReadString()
                        Dim Reply = Numbered(SelvatorMsgType.SELVATOR_MONITOR_START_RSP, Msg.InvokeID)
                        Reply.AddDword(If(Dev = m_Device AndAlso Pwd = m_Password, SelvatorAPI.VLNOERR, 1UI))
                        Reply.AddDword(7)
                        Reply.AddString(Dev)
                        Reply.AddDword(0)
                        SendTo(From, Reply)

                    Case SelvatorMsgType.SELVATOR_MAKE_CALL_REQ
                        Msg.ReadString()
                        SyncLock Dialled
                            Dialled.Add(Msg.ReadString())
                        End SyncLock
                        m_CallCount += 1
                        Dim Reply = Numbered(SelvatorMsgType.SELVATOR_MAKE_CALL_RSP, Msg.InvokeID)
                        Reply.AddDword(SelvatorAPI.VLNOERR)
                        Reply.AddOid(CallOid(m_CallCount))
                        SendTo(From, Reply)
                End Select
            End While
        End Sub

        Private Function Numbered(MsgType As UInteger, InvokeID As UInteger) As SelvatorAPIMsg
            Dim Msg As New SelvatorAPIMsg(MsgType, m_SendSeq, InvokeID)
            m_SendSeq += 1UI
            Return Msg
        End Function

        Private Sub SendTo(Client As IPEndPoint, Msg As SelvatorAPIMsg)
            Dim Buffer = Msg.ToArray()
            m_Socket.Send(Buffer, Buffer.Length, Client)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            m_Running = False
            m_Socket.Close()
            m_Thread.Join(2000)
        End Sub
    End Class

End Class
