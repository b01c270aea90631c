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

End Class
