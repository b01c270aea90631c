Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels
Imports Xunit

' A contact activity and its mail events, through 013's view models against the data server's
' stand-in with the customer's database picked.
<Collection("LocalDatabase")>
Public Class ContactActivityTests
    Inherits XperiosStandInTests

    Public Sub New()
        MyBase.New("contactactivity", 720000)
    End Sub

    ''' <summary>
    ''' A mail event known only by its lookup row loads its stored record.
    ''' </summary>
    <Fact>
    Public Async Function EventKnownByItsLookupRowLoadsItsRecord() As Task
        Await PickDatabaseAsync()
        Dim Stored As New ContactActivityEventModel With {.EventType = "D", .Email = "j.price@valley.example"}
        Using Proxy As New ContactActivityEventProxy(False)
            Dim Saved = Await Proxy.UpdateContactActivityEventModelAsync(Stored)
            Assert.True(Saved.Success, Saved.ErrorContext?.Message)
        End Using
        Dim Row As New ContactActivityEventViewModel(Nothing, False, Nothing, New LKContactActivityEventViewModel With {.LKContactActivityEventModel = New LKContactActivityEventModel With {.ContactActivityEvent = Stored.ContactActivityEvent}})

        Dim Loaded = Await Row.EnsureItemLoadedAsync()

        Assert.True(Loaded.Success, Loaded.ErrorContext?.Message)
        Assert.Equal(Stored.ContactActivityEvent, Row.ContactActivityEvent)
        Assert.Equal("j.price@valley.example", Row.Email)
    End Function

End Class
