Imports System.Net.Http
Imports Tortenix.Core
Imports Zendevio.Models
Imports Zendevio.Models.ZendevioEnums
''' <summary>
''' Each method maps to one ZendevioAD endpoint on the service. Of the methods here, only
''' GetUserByIDAsync runs the connection check before its request.
''' </summary>
Public Class ZendevioADProxy
    Inherits ZendevioBaseProxy
    Implements IZendevioADProxy
#Region " Constructors "
    Public Sub New()
    End Sub
    ''' <summary>
    ''' This sets the inherited flag. The parameterless constructor leaves that flag at its base
    ''' default.
    ''' </summary>
    Public Sub New(UseUnauthorisedAPIService As Boolean)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
    End Sub
#End Region 'Constructors

#Region " Get methods "
    ''' <summary>Get the Zendevio statistics status</summary>
    Public Function GetStatisticsAsync() As Task(Of ServerModelReplyContext(Of ZendevioStatisticsModel)) _
     Implements IZendevioADProxy.GetStatisticsAsync
    End Function 'GetStatisticsAsync
    ''' <summary>Get the current tenancy details</summary>
    Public Async Function GetTenantDetailAsync() As Task(Of ServerModelReplyContext(Of ZendevioTenantModel)) _
     Implements IZendevioADProxy.GetTenantDetailAsync
        Return Await GetModelAsync(Of ZendevioTenantModel)("ZendevioAD/GetTenantDetail", "").ConfigureAwait(False)
    End Function 'GetTenantDetailAsync
    ''' <summary>Get the data for the supplied user ZendevioID</summary>
    ''' <param name="ZendevioID">User ZendevioID</param>
    ''' <param name="ZendevioContactRead">Whether to get basic or complete data</param>
    Public Async Function GetUserByIDAsync(ByVal ZendevioID As Guid, ByVal ZendevioContactRead As ZendevioContactReadEnum) As Task(Of ServerModelReplyContext(Of ZendevioContactModel)) _
     Implements IZendevioADProxy.GetUserByIDAsync
        ' Interpolating the enum writes its member name rather than its numeric value. The
        ' Guid is written in its hyphenated 36-character form.
        Dim ParmList As String = $"ZendevioID={ZendevioID.ToString}&ZendevioContactRead={ZendevioContactRead}"
        ' Held in a function to allow authentication
        Await CheckConnection1Async()
        Return Await GetModelAsync(Of ZendevioContactModel)("ZendevioAD/GetUserByID", ParmList).ConfigureAwait(False)
    End Function 'GetUserByIDAsync
    ''' <summary>Get the user picture</summary>
    ''' <param name="ZendevioID">User ZendevioID</param>
    Public Async Function GetUserThumbnailAsync(ByVal ZendevioID As Guid) As Task(Of ServerObjectReplyContext(Of Byte())) _
     Implements IZendevioADProxy.GetUserThumbnailAsync
        Dim ParmList As String = $"ZendevioID={ZendevioID.ToString}"
        Return Await GetObjectAsync(Of Byte())("ZendevioAD/GetUserThumbnail", ParmList).ConfigureAwait(False)
    End Function 'GetUserThumbnailAsync
#End Region 'Get methods

#Region " Connection methods "
    ''' <summary>Check that the service can be reached</summary>
    Public Async Function CheckConnection1Async() As Task(Of ServerReplyContext)
        Dim Result As New ServerReplyContext
        ' This skips the offline and network checks as well as the service call.
        ' LiveConnection is left as it was.
        If ConnectionAlwaysAvailable Then
            Return Result
        End If
        ' Working offline takes priority over the network state. It marks the connection as
        ' not live and fails without waiting.
        If WorkOffline Then
            LiveConnection = False
            Result.SetError("Check Connection", "System set to work offline but attempt made to access internet", "")
            Return Result
        End If
        Dim WaitCount As Integer = 0
        ' When there is no internet connection, this waits one second and checks once more. If
        ' the connection is still missing, it returns an error, so the total wait is about one
        ' second.
        Do Until InternetConnection
            If WaitCount >= 1 Then
                LiveConnection = False
                Result.SetError("Check Connection", "Your network connection has dropped but attempt made to access internet", "")
                Return Result
            End If
            Await Task.Delay(1000)
            WaitCount += 1
        Loop
        Dim RetryCount As Integer = 0
        ' Only exceptions are retried, up to five attempts in total. A reply with a
        ' non-success status returns at once without another try. If all five attempts throw,
        ' the Result returned carries the error set in the last catch.
        Do While RetryCount < 5
            RetryCount += 1
            Dim URL As String = "ConnectionManager/CheckConnection"
            Try
                ' A new request message is built on every attempt because HttpClient will not
                ' send the same HttpRequestMessage instance twice.
                Dim Request As New HttpRequestMessage(HttpMethod.Get, URL)
                Request.Headers.Add("APIKey", GetAPIKey())
                Dim Response As HttpResponseMessage
                ' This ZendevioID is the inherited nullable property, not a parameter. The
                ' header is only sent when it has a value.
                If ZendevioID.HasValue Then
                    Request.Headers.Add("ZendevioID", ZendevioID.ToString)
                End If
                ' GetHttpClient is itself awaited to obtain the client, and then the send is
                ' awaited.
                Response = Await (Await GetHttpClient()).SendAsync(Request).ConfigureAwait(False)
                If Response.IsSuccessStatusCode Then
                    LiveConnection = True
                    Return Result
                End If
                LiveConnection = False
                ' The status is shown as its number, so a Service Unavailable reply reads
                ' "returned status of 503".
                Result.SetError("Check Connection", "Attempt to check connection returned status of " & CInt(Response.StatusCode), "")
                Return Result
            Catch ex As Exception
                LiveConnection = False
                Result.SetError("Check Connection", ex, "", "")
            End Try
        Loop
        Return Result
    End Function 'CheckConnection1Async
#End Region 'Connection methods

#Region " Update methods "
    ''' <summary>Update a user in Active Directory and in the local database</summary>
    ''' <param name="ZendevioContactModel">User Zendevio data</param>
    Public Async Function UpdateUserAsync(ByVal ZendevioContactModel As ZendevioContactModel) As Task(Of ServerReplyContext) _
     Implements IZendevioADProxy.UpdateUserAsync
        Dim ParmList As String = ""
        Return Await PostModelAsync("ZendevioAD/UpdateUser", ParmList, ZendevioContactModel).ConfigureAwait(False)
    End Function 'UpdateUserAsync
    ''' <summary>Create a user in Active Directory and in the local database</summary>
    ''' <param name="ZendevioContactModel">User Zendevio data</param>
    Public Async Function CreateUserAsync(ByVal ZendevioContactModel As ZendevioContactModel) As Task(Of ServerModelReplyContext(Of ZendevioContactModel)) _
     Implements IZendevioADProxy.CreateUserAsync
        Dim ParmList As String = ""
        Dim OpenResult = Await PostAndGetModelAsync(Of ZendevioContactModel, ZendevioContactModel)("ZendevioAD/CreateUser", ParmList, ZendevioContactModel).ConfigureAwait(False)
        Dim Result As ServerModelReplyContext(Of ZendevioContactModel) = OpenResult
        Return Result
    End Function 'CreateUserAsync
    ''' <summary>Create a user, handing the service the web portal address the new user signs in at</summary>
    ''' <param name="ZendevioContactModel">User Zendevio data</param>
    ''' <param name="WebPortalAddress">Web portal address of the customer</param>
    Public Async Function CreateUserAsync(ByVal ZendevioContactModel As ZendevioContactModel, ByVal WebPortalAddress As String) As Task(Of ServerModelReplyContext(Of ZendevioContactModel))
        Dim ParmList As String = $"WebPortalAddress={Uri.EscapeDataString(If(WebPortalAddress, ""))}"
        Return Await PostAndGetModelAsync(Of ZendevioContactModel, ZendevioContactModel)("ZendevioAD/CreateUser", ParmList, ZendevioContactModel).ConfigureAwait(False)
    End Function 'CreateUserAsync
    Public Async Function UpdateUserSignInAsync(ByVal ZendevioID As Guid, ByVal EmailSignIn As String) As Task(Of ServerReplyContext) _
     Implements IZendevioADProxy.UpdateUserSignInAsync
        Dim ParmList As String = $"ZendevioID={ZendevioID.ToString}&EmailSignIn={Uri.EscapeDataString(If(EmailSignIn, ""))}"
        Return Await PostAsync("ZendevioAD/UpdateUserSignIn", ParmList).ConfigureAwait(False)
    End Function 'UpdateUserSignInAsync
    Public Async Function UpdateUserThumbnailAsync(ByVal ZendevioID As Guid, ByVal Thumbnail As Byte()) As Task(Of ServerReplyContext) _
     Implements IZendevioADProxy.UpdateUserThumbnailAsync
        Dim ParmList As String = $"ZendevioID={ZendevioID.ToString}"
        Return Await PostObjectAsync("ZendevioAD/UpdateUserThumbnail", ParmList, Thumbnail).ConfigureAwait(False)
    End Function 'UpdateUserThumbnailAsync
    Public Async Function ResetUserPasswordAsync(ByVal ZendevioID As Guid, ByVal Password As String, Optional ByVal ForcePasswordChange As Boolean = False) As Task(Of ServerReplyContext) _
     Implements IZendevioADProxy.ResetUserPasswordAsync
        Dim ParmList As String =
         $"ZendevioID={ZendevioID.ToString}&ForcePasswordChange={ForcePasswordChange}"
        ' The password travels in the posted body, not in the query string.
        ' ForcePasswordChange is written as True or False.
        Return Await PostObjectAsync("ZendevioAD/ResetUserPassword", ParmList, Password).ConfigureAwait(False)
    End Function 'ResetUserPasswordAsync
    Public Async Function DeleteUserByIDAsync(ByVal ZendevioID As Guid) As Task(Of ServerReplyContext) _
     Implements IZendevioADProxy.DeleteUserByIDAsync
        Dim ParmList As String = $"ZendevioID={ZendevioID.ToString}"
        Return Await PostAsync("ZendevioAD/DeleteUserByID", ParmList).ConfigureAwait(False)
    End Function 'DeleteUserByIDAsync
    Public Async Function EnableUserAsync(ByVal ZendevioID As Guid) As Task(Of ServerReplyContext) _
     Implements IZendevioADProxy.EnableUserAsync
        Dim ParmList As String = $"ZendevioID={ZendevioID.ToString}"
        Return Await PostAsync("ZendevioAD/EnableUser", ParmList).ConfigureAwait(False)
    End Function 'EnableUserAsync
    Public Async Function DisableUserAsync(ByVal ZendevioID As Guid) As Task(Of ServerReplyContext) _
     Implements IZendevioADProxy.DisableUserAsync
        Dim ParmList As String = $"ZendevioID={ZendevioID.ToString}"
        Return Await PostAsync("ZendevioAD/DisableUser", ParmList).ConfigureAwait(False)
    End Function 'DisableUserAsync
#End Region 'Update methods

#Region " Bulk load methods "
    Public Async Function SearchUsersAsync(ByVal FilterValue As String, ByVal ZendevioContactRead As ZendevioContactReadEnum, ByVal PageSize As Integer, ByVal PageNo As Integer) As Task(Of ServerModelListReplyContext(Of ZendevioContactModel)) _
     Implements IZendevioADProxy.SearchUsersAsync
        ' The paging values are passed through as given, with no range checks here.
        Dim ParmList As String = $"FilterValue={Uri.EscapeDataString(If(FilterValue, ""))}&ZendevioContactRead={ZendevioContactRead}&PageSize={PageSize}&PageNo={PageNo}"
        Return Await GetListAsync(Of ZendevioContactModel)("ZendevioAD/SearchUsers", ParmList).ConfigureAwait(False)
    End Function 'SearchUsersAsync
    Public Async Function GetUserBySignInAsync(ByVal SignIn As String, ByVal ZendevioContactRead As ZendevioContactReadEnum) As Task(Of ServerModelListReplyContext(Of ZendevioContactModel)) _
     Implements IZendevioADProxy.GetUserBySignInAsync
        Dim ParmList As String = $"SignIn={Uri.EscapeDataString(If(SignIn, ""))}&ZendevioContactRead={ZendevioContactRead}"
        Return Await GetListAsync(Of ZendevioContactModel)("ZendevioAD/GetUserBySignIn", ParmList).ConfigureAwait(False)
    End Function 'GetUserBySignInAsync
    Public Async Function GetZendevioContactByZendevioNameAsync(ByVal ZendevioName As String) As Task(Of ServerModelListReplyContext(Of ZendevioContactModel)) _
     Implements IZendevioADProxy.GetZendevioContactByZendevioNameAsync
        ' This delegates to a new ZendevioContactProxy built with the parameterless
        ' constructor. This instance's UseUnauthorisedAPIService choice is therefore not
        ' passed on to it.
        Return Await New ZendevioContactProxy().GetZendevioContactByZendevioNameAsync(ZendevioName)
    End Function 'GetZendevioContactByZendevioNameAsync
#End Region 'Bulk load methods

End Class 'ZendevioADProxy
