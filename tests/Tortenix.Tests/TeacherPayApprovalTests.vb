Imports System.Net
Imports System.Net.Http
Imports System.Threading
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels
Imports Xunit

' The pay claim approval screen (013's BusManTeacherPayApprovalViewModel): approved claims are sent
' to the server's pay processing (TeacherPayClaim/SetPayProcessed) when the screen is saved.
<Collection("LocalDatabase")>
Public Class TeacherPayApprovalTests
    Inherits XperiosStandInTests

    Public Sub New()
        MyBase.New("payapproval", 900000)
    End Sub

    ' The second claim is refused; saving again retries it but does not pay the first claim twice.
    <Fact>
    Public Async Function SavingAgainAfterARefusedClaimDoesNotProcessTheAcceptedClaimAgain() As Task
        Await PickDatabaseAsync()
        Dim Accepted = Guid.NewGuid, Refused = Guid.NewGuid
        Dim Processing As New PayProcessing With {.Accepted = Accepted, .InnerHandler = New HttpClientHandler}
        Dim Client As New HttpClient(Processing) With {.BaseAddress = New Uri(Server.Address)}
        Tortenix.Xperios.DataProxy.TortenixBaseProxy.SetWebAccessDefaults(Function() Task.FromResult(Client))
        Dim Approval As New BusManTeacherPayApprovalViewModel
        Approval.InitialiseViewModel()
        For Each Teacher In {Accepted, Refused}
            Dim Claim As New TeacherPayClaim_SelectPayClaimApprovalsViewModel(Approval.TeacherPayClaim_SelectPayClaimApprovalsViewModelCollection, True) With {
                .ItemModel = New TeacherPayClaim_SelectPayClaimApprovalsModel With {.TeacherID = Teacher}}
            Claim.PayclaimProcessed = True
        Next

        Await Approval.ProcessCommandAsync("SaveRecord")
        Await Approval.ProcessCommandAsync("SaveRecord")

        Assert.Equal(1, Processing.Sent.Where(Function(x) x = Accepted).Count)
        Assert.Equal(2, Processing.Sent.Where(Function(x) x = Refused).Count)
        Assert.Equal(2, Platform.Errors.Count)
    End Function

    ' The server's pay processing: a claim of the Accepted teacher is processed, any other refused.
    Private Class PayProcessing
        Inherits DelegatingHandler

        Public Accepted As Guid
        Public ReadOnly Sent As New List(Of Guid)

        Protected Overrides Function SendAsync(Request As HttpRequestMessage, Cancel As CancellationToken) As Task(Of HttpResponseMessage)
            If Not Request.RequestUri.AbsolutePath.EndsWith("/SetPayProcessed") Then Return MyBase.SendAsync(Request, Cancel)
            Dim Teacher = Guid.Parse(Request.RequestUri.Query.Split("="c)(1))
            Sent.Add(Teacher)
            Return Task.FromResult(New HttpResponseMessage(If(Teacher = Accepted, HttpStatusCode.OK, HttpStatusCode.InternalServerError)) With {.RequestMessage = Request, .Content = New StringContent("{}")})
        End Function
    End Class

End Class
