Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels
Imports Xunit

' A contact's association added and saved with it, through 013's view models against the data
' server's stand-in, with the state a picked database leaves.
<Collection("LocalDatabase")>
Public Class ContactAssociationTests
    Inherits XperiosStandInTests

    Public Sub New()
        MyBase.New("association", 200000)
    End Sub

    ''' <summary>
    ''' A contact's "AddAssociation" hands the association built off the list to the collection,
    ''' which takes it in as an added row; the contact's save then writes it.
    ''' </summary>
    <Fact>
    Public Async Function AssociationAddedToAContactIsSavedWithIt() As Task
        Await PickDatabaseAsync()
        Dim Organisation As Guid = Guid.NewGuid
        Dim Individual As Guid = Guid.NewGuid
        ' The organisation's card holds its associations, as the contact card builds them.
        Dim Card As New ContactViewModel
        Dim Associations As New ContactAssociationViewModelCollection(Card, Card, False)
        Dim Association As New ContactAssociationViewModel(Associations, False, New ContactAssociationModel, New LKContactAssociationViewModel With {.LKContactAssociationModel = New LKContactAssociationModel With {.ContactID = Organisation}}, False) With {.ContactID = Organisation, .ChildContactID = Individual}
        Assert.Empty(Associations.VmList)

        Await Associations.AddAssociationAsync(Association)

        Assert.Same(Association, Assert.Single(Associations.VmList))
        Assert.NotEqual(Guid.Empty, Association.ContactAssociation)
        Dim Saved = Await Associations.UpdateListAsync(DataEnums.ObjectStateActionEnum.All)
        Assert.True(Saved.Success, Saved.ErrorContext?.Message)

        Using Proxy As New ContactAssociationProxy(False, False)
            Dim Read = Await Proxy.GetContactAssociationModelListByChildContactIDAsync(Individual)
            Assert.True(Read.Success, Read.ErrorContext?.Message)
            Dim Row = Assert.Single(Read.ModelList)
            Assert.Equal(Organisation, Row.ContactID)
            Assert.Equal(Association.ContactAssociation, Row.ContactAssociation)
        End Using
    End Function

    ''' <summary>
    ''' A text message from an organisation goes to its associated contacts: each association's
    ''' contact with a mobile number is a recipient, under that number.
    ''' </summary>
    <Fact>
    Public Async Function TextMessageOfAnOrganisationGoesToItsAssociatedContactsMobile() As Task
        Await PickDatabaseAsync()
        Dim Organisation As Guid = Guid.NewGuid
        Dim Person As New ContactModel With {.ContactName = "Price", .FirstName = "Jo", .Individual = True, .Mobile1 = "07700 900123"}
        CreateLocalTables()
        Using Proxy As New ContactProxy
            Assert.True((Await Proxy.UpdateContactToSyncAsync(True, Person)).Success)
        End Using
        ' The organisation's card, shown in a panel as the console shows it.
        Dim Card As New ContactViewModel
        Card.SetRootViewModel(Card)
        Dim Panel As New DisplayPanelViewModel With {.ViewModel = Card}
        Dim Associations As New ContactAssociationViewModelCollection(Card, Card, False)
        Await Associations.AddAssociationAsync(New ContactAssociationViewModel(Associations, False, New ContactAssociationModel, New LKContactAssociationViewModel With {.LKContactAssociationModel = New LKContactAssociationModel With {.ContactID = Organisation}}, False) With {.ContactID = Organisation, .ChildContactID = Person.ContactID})
        Dim Message As New CommunicationsViewModel(Card, Card, CommunicationsViewModel.CommunicationModeEnum.SMS)

        Await Associations.GetAssociationCommunicationInfoAsync(Message, CommunicationsViewModel.CommunicationModeEnum.SMS)

        Assert.Equal("07700 900123", Assert.Single(Message.Recipients).Mobile)
    End Function

End Class
