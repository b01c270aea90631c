' Sends account requests to an external web API as JSON over HTTP POST: registering a teacher for
' live use, resetting a password, or resending an email. Each public method fills a request object
' and serializes it with Json.NET. It then posts it through the private helper to the controller
' named after the method, deserializes the reply and returns its Success flag. Network failures
' are logged against the current user, shown to the user as a lost connection, and returned as
' False. Any other exception reaches the caller.
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Public Class Zendevio
    Implements IDisposable

    ''' <summary>
    ''' Used only to log failures against this connection.
    ''' </summary>
    Private ConnectionKey As DataObject.ConnectionContext
    Public Sub New(ConnectionKey As DataObject.ConnectionContext)
        Me.ConnectionKey = ConnectionKey
    End Sub
    Public Function RegisterTeacherForLive(FirstName As String, LastName As String, Email As String, ZendevioContactID As Guid) As Boolean
        Try
            Dim r As New DataObject.RegTeacherForLiveRequest
            r.FirstName = FirstName
            r.LastName = LastName
            r.Email = Email
            r.ZendevioContactID = ZendevioContactID
            Dim strRequestJson As String = Newtonsoft.Json.JsonConvert.SerializeObject(r)
            Dim strResponse As String = MakeZendevioServicePost("RegisterTeacherForLive", strRequestJson)
            Dim resp As DataObject.RegTeacherForLiveResponse = Newtonsoft.Json.JsonConvert.DeserializeObject(Of DataObject.RegTeacherForLiveResponse)(strResponse)
            Return resp.Success
        Catch ex As Net.WebException
            ErrorLog.LogException(ConnectionKey, ex, CoreV4.Common.CurrenttblUser.UserID)
            Dim errorMessage As String = "You have lost internet connection. Please check your network connection status and try again."
            CoreFunctions.ShowInformation(errorMessage, "Connection Lost")
            Return False
        End Try
    End Function
    Public Function ResetPassword(Email As String) As Boolean
        Try
            Dim obj As New DataObject.ResetPasswordRequest
            obj.Email = Email
            Dim strRequestJson As String = Newtonsoft.Json.JsonConvert.SerializeObject(obj)
            Dim strResponse As String = MakeZendevioServicePost("ResetPassword", strRequestJson)
            Dim resp As DataObject.ResetPasswordResponse = Newtonsoft.Json.JsonConvert.DeserializeObject(Of DataObject.ResetPasswordResponse)(strResponse)
            Return resp.Success
        Catch ex As Net.WebException
            ErrorLog.LogException(ConnectionKey, ex, CoreV4.Common.CurrenttblUser.UserID)
            Dim errorMessage As String = "You have lost internet connection. Please check your network connection status and try again."
            CoreFunctions.ShowInformation(errorMessage, "Connection Lost")
            Return False
        End Try
    End Function
    Public Function ResendEmail(Email As String) As Boolean
        Try
            Dim obj As New DataObject.ResendEmailRequest
            obj.Email = Email
            Dim strRequestJson As String = Newtonsoft.Json.JsonConvert.SerializeObject(obj)
            Dim strResponse As String = MakeZendevioServicePost("ResendEmail", strRequestJson)
            Dim resp As DataObject.ResendEmailResponse = Newtonsoft.Json.JsonConvert.DeserializeObject(Of DataObject.ResendEmailResponse)(strResponse)
            Return resp.Success
        Catch ex As Net.WebException
            ErrorLog.LogException(ConnectionKey, ex, CoreV4.Common.CurrenttblUser.UserID)
            Dim errorMessage As String = "You have lost internet connection. Please check your network connection status and try again."
            CoreFunctions.ShowInformation(errorMessage, "Connection Lost")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Builds the URL from the controller name and returns the raw response body as a string. It
    ''' uses the test host when ReleaseLevel is "T" and the other host otherwise.
    ''' </summary>
    Private Function MakeZendevioServicePost(controller As String, jsonstring As String) As String
        Dim url As Text.StringBuilder
        If Connector.ConnectorSharedData.ReleaseLevel = "T" Then
            url = New Text.StringBuilder("https://testservices.teachhub.example/Api/" + controller + "/Method")
        Else
            url = New Text.StringBuilder("https://services.teachhub.example/Api/" + controller + "/Method")
        End If

        Dim httpWebRequest = CType(Net.WebRequest.Create(url.ToString()), Net.HttpWebRequest)
        ' Requests are sent as HTTP 1.0.
        httpWebRequest.ProtocolVersion = Net.HttpVersion.Version10
        httpWebRequest.Method = "POST"
        httpWebRequest.ContentType = "application/json; charset=UTF-8"
        httpWebRequest.Accept = "application/json"

        Dim data As Byte() = System.Text.Encoding.UTF8.GetBytes(jsonstring)
        ' The length is the UTF-8 byte count, not the character count. For example, "é" is one
        ' character but two bytes. It has to be set before the request stream is opened.
        httpWebRequest.ContentLength = data.Length

        Dim stream As IO.Stream = httpWebRequest.GetRequestStream()
        stream.Write(data, 0, data.Length)
        ' Closing the request stream finishes the body. GetResponse then waits for the server's
        ' reply.
        stream.Close()

        Dim response = CType(httpWebRequest.GetResponse(), Net.HttpWebResponse)
        Dim strResult As String = ""
        Using sr As IO.StreamReader = New IO.StreamReader(response.GetResponseStream())
            strResult = sr.ReadToEnd()
        End Using
        Return strResult
    End Function


#Region "dispose"
    ' To detect redundant calls
    Private disposedValue As Boolean

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' The class holds no resources of its own, so disposing only sets the flag, and repeated
        ' calls change nothing.
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        ' The standard pattern calls SuppressFinalize, even though this class defines no
        ' finalizer.
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class
