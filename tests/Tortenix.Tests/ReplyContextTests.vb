Imports Tortenix.Xperios.Core
Imports Xunit

' A failed server call reports itself through its reply; a caller passes it up under its own title.
Public Class ReplyContextTests

    <Fact>
    Public Sub FailedCallPassesItsErrorUp()
        Dim Inner As New ServerReplyContext
        Inner.SetError("Read Pupils", "Timeout")
        Dim Outer As New ServerReplyContext
        Outer.SetError("Open Pupil", Inner)

        Assert.False(Outer.Success)
        Assert.Equal("Timeout", Outer.ErrorContext.Message)
        Assert.Equal("Open Pupil", Outer.ErrorContext.Title)
        Assert.False(Outer.ErrorContext.IsFatal)
    End Sub

    <Fact>
    Public Sub NoConnectionClearsInternetFlag()
        Dim Inner As New ServerReplyContext
        Inner.SetError("Check", "No route")
        Dim Reply As New ServerReplyContext
        Reply.SetNoConnection("PupilModel/GetPupilModel", Inner)

        Assert.False(Reply.Success)
        Assert.False(Reply.InternetConnection)
        Assert.Equal("PupilModel/GetPupilModel", Reply.ErrorContext.Title)
    End Sub

End Class
