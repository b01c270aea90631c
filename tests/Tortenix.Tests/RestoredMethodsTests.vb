Imports System.IO
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels
Imports Bootstrapper = Tortenix.Core.ViewModels.Bootstrapper
Imports LocalDatabase = Tortenix.Xperios.Shared.DataProxy.LocalDatabase
Imports ProxyHelper = Tortenix.Xperios.Shared.DataProxy.ProxyHelper
Imports Xunit

' Jobs of first-commit methods that came back (issue 16), through 013's view models against the
' data server's stand-in, with the state a picked database leaves.
<Collection("LocalDatabase")>
Public Class RestoredMethodsTests
    Implements IDisposable

    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "tortenix-restored-" & Guid.NewGuid.ToString("N"))
    Private ReadOnly Server As StandInServer
    Private ReadOnly IsDesignMode As Boolean = Bootstrapper.IsDesignMode
    Private ReadOnly Customer As New CustomerModel With {.CustomerID = Guid.NewGuid, .CustomerNo = 200000 + New Random().Next(1, 99999), .APIKey0 = Guid.NewGuid}

    Public Sub New()
        Server = New StandInServer(Path.Combine(Folder, "server"))
        Tortenix.Core.BaseProxy.InternetConnection = True
        ProxyHelper.DataProxyAssembly = GetType(ContactAssociationProxy).Assembly
        Bootstrapper.IsDesignMode = False
        Bootstrapper.Bind(Of IErrorLogProxy, ErrorLogProxy)()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        LocalDatabase.CloseConnections().Wait(10000)
        Bootstrapper.IsDesignMode = IsDesignMode
        Server.Dispose()
        Try
            Directory.Delete(Folder, True)
        Catch ex As IOException
        End Try
    End Sub

    Private Async Function PickDatabaseAsync() As Task
        Using Master As New CustomerProxy(True)
            Dim Saved = Await Master.UpdateCustomerModelAsync(Customer)
            Assert.True(Saved.Success, Saved.ErrorContext?.Message)
        End Using
        ProxyHelper.CustomerNo = Customer.CustomerNo
        ProxyHelper.CustomerAPIKey = Customer.APIKey0.ToString.ToUpper
        XperiosViewModel.CurrentCustomerModel = Customer
        XperiosViewModel.CurrentUserModel = New UserModel With {.UserID = Guid.NewGuid, .LicenceAllocated = True, .ContactModel = New ContactModel With {.ContactID = Guid.NewGuid}, .UserRightModels = New List(Of UserRightModel)}
        LocalDatabase.LocalDatabasePath = Path.Combine(Folder, "cache")
        LocalDatabase.IsMobile = False
        LocalDatabase.ForceResync = False
        Dim Opened = Await LocalDatabase.OpenLocalDatabase(Customer.CustomerNo, False)
        Assert.True(Opened.Success, Opened.ErrorContext?.Message)
        LocalDatabase.IsNewDatabase = False
    End Function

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
