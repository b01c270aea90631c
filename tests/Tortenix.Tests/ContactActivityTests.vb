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

    ''' <summary>
    ''' The user's contact category is named after its flag: 32768 is a customer, 1024 a teacher.
    ''' </summary>
    <Fact>
    Public Sub UserContactCategoryIsNamedAfterItsFlag()
        Dim User = Guid.NewGuid
        Dim Activity As New ContactActivityViewModel(Nothing, False, New ContactActivityModel With {.UserID = User})

        Activity.UserID_ContactLK = New LKContactViewModel With {.LKContactModel = New LKContactModel With {.ContactID = User, .ContactCategory = 32768}}
        Assert.Equal("XperiosCustomer", Activity.UserID_ContactCategory_Formatted)
        Activity.UserID_ContactLK = New LKContactViewModel With {.LKContactModel = New LKContactModel With {.ContactID = User, .ContactCategory = 1024}}
        Assert.Equal("XperiosTeacher", Activity.UserID_ContactCategory_Formatted)
    End Sub

    ''' <summary>
    ''' An activity whose user's contact lookup is not held reads the user's fields as empty.
    ''' </summary>
    <Fact>
    Public Sub ActivityWithNoUserLookupReadsTheUsersFieldsAsEmpty()
        Dim Activity As New ContactActivityViewModel(Nothing, False, New ContactActivityModel With {.UserID = Guid.NewGuid})

        Assert.Equal("None", Activity.UserID_ContactCategory_Formatted)
        Assert.Equal(Date.MinValue, Activity.UserID_CreatedDate)
        Assert.False(Activity.UserID_BlockAllCommunication)
        Assert.Equal(0, Activity.UserID_CustomerNo)
    End Sub

End Class
