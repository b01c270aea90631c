Imports System.IO
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.ViewModels
Imports Xunit

' Picking a database as the program does at its start (winSplash): 013's DatabaseManagerViewModel
' signs in (through the sign-in stand-in, stubs/SignIn), lists the databases the user is associated
' with, and opens the chosen one: the customer and user look-ups go through 039's proxies to the
' data server's stand-in (stubs/DataServer, started in process on a free 127.0.0.1 port), the local
' cache through 054's LocalDatabase. Customers, users and licences are rows stored in the stand-in
' first. The program's view models and proxies keep shared state, hence the collection.
<Collection("LocalDatabase")>
Public Class DatabaseManagerTests
    Implements IDisposable

    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "tortenix-dbmanager-" & Guid.NewGuid.ToString("N"))
    Private ReadOnly Server As StandInServer
    Private ReadOnly Platform As TestPlatform
    Private ReadOnly ZendevioID As Guid = Guid.NewGuid
    Private ReadOnly Manager As DatabaseManagerViewModel
    Private ReadOnly WasDesignMode As Boolean = Bootstrapper.IsDesignMode
    Private ReadOnly RanBackgroundThreads As Boolean = Bootstrapper.RunBackgroundThreads

    Public Sub New()
        Server = New StandInServer(Path.Combine(Folder, "server"))

        ' As winSplash and App_Startup set them up, with the sign-in and the platform standing in.
        Bootstrapper.IsDesignMode = False
        Bootstrapper.RunBackgroundThreads = False
        Platform = New TestPlatform(Path.Combine(Folder, "cache"))
        Bootstrapper.PlatformHelper = Platform
        Bootstrapper.ZendevioAuthentication = New SignIn.ZendevioAuthentication With {
            .SignInUser = New SignIn.ZendevioClaim With {.ZendevioID = ZendevioID, .Email = "j.hart@riverside.example",
                .FirstName = "Jo", .Surname = "Hart", .ZendevioRole = "User"}}
        XperiosViewModel.CurrentCustomerModel = Nothing
        XperiosViewModel.CurrentUserModel = Nothing
        XperiosViewModel.CurrentConfiguration = Nothing
        Manager = New DatabaseManagerViewModel
        XperiosViewModel.DatabaseManagerViewModel = Manager
        XperiosViewModel.ConsoleViewModel = New ConsoleViewModel
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        LocalDatabase.CloseConnections().Wait()
        Server.Dispose()
        Bootstrapper.PlatformHelper = Nothing
        Bootstrapper.ZendevioAuthentication = Nothing
        Bootstrapper.IsDesignMode = WasDesignMode
        Bootstrapper.RunBackgroundThreads = RanBackgroundThreads
    End Sub

    ''' <summary>
    ''' A customer in the master database, with its contact and the user's association to it, and
    ''' in the customer's own database the user (on its contact, found by the Zendevio ID), holding
    ''' the user group of Right when one is given, and the customer's configuration.
    ''' </summary>
    Private Async Function StoreCustomerAndUserAsync(CustomerNo As Integer, LicenceAllocated As Boolean, Optional Right As UserGroupRightModel = Nothing) As Task(Of CustomerModel)
        Dim Customer As New CustomerModel With {.CustomerNo = CustomerNo, .APIKey0 = Guid.NewGuid, .DatabaseMinorVersion = 12,
            .Status = CustomerModel.StatusEnum.Configured}
        Customer.ContactModel.ContactID = Customer.CustomerID
        Customer.ContactModel.ContactName = "Riverside Music Service"
        Using Proxy As New ContactProxy(True)
            Dim Saved = Await Proxy.UpdateContactModelAsync(Customer.ContactModel)
            Assert.True(Saved.Success, Saved.ErrorContext?.Message)
        End Using
        Using Proxy As New CustomerProxy(True)
            Dim Saved = Await Proxy.UpdateCustomerModelAsync(Customer)
            Assert.True(Saved.Success, Saved.ErrorContext?.Message)
        End Using
        Using Proxy As New CustomerAssociationProxy(True)
            Dim Saved = Await Proxy.UpdateCustomerAssociationModelAsync(New CustomerAssociationModel With {.CustomerID = Customer.CustomerID, .ZendevioID = ZendevioID})
            Assert.True(Saved.Success, Saved.ErrorContext?.Message)
        End Using

        Dim CustomerKey = Customer.APIKey0.ToString.ToUpper
        Dim User As New UserModel With {.LicenceAllocated = LicenceAllocated, .Theme = "Blue"}
        User.ContactModel.FirstName = "Jo"
        User.ContactModel.LastName = "Hart"
        User.ContactModel.ContactName = "Jo Hart"
        User.ContactModel.ZendevioContactID = ZendevioID
        Using Proxy As New ContactProxy(CustomerKey)
            Dim Saved = Await Proxy.UpdateContactModelAsync(User.ContactModel)
            Assert.True(Saved.Success, Saved.ErrorContext?.Message)
        End Using
        Using Proxy As New UserProxy(CustomerKey)
            Dim Saved = Await Proxy.UpdateUserModelAsync(User)
            Assert.True(Saved.Success, Saved.ErrorContext?.Message)
        End Using
        Using Proxy As New ConfigurationProxy(CustomerKey)
            Dim Saved = Await Proxy.UpdateConfigurationModelAsync(New ConfigurationModel With {.BusinessName = "Riverside Music Service Ltd",
                .UseGroups = True, .WriteOffLimit = 2.5D})
            Assert.True(Saved.Success, Saved.ErrorContext?.Message)
        End Using
        If Right Is Nothing Then Return Customer
        Using Proxy As New UserRightProxy(CustomerKey)
            Dim Saved = Await Proxy.UpdateUserRightModelAsync(New UserRightModel With {.UserID = User.UserID, .UserGroup = Right.UserGroup})
            Assert.True(Saved.Success, Saved.ErrorContext?.Message)
        End Using
        Using Proxy As New UserGroupRightProxy(CustomerKey)
            Dim Saved = Await Proxy.UpdateUserGroupRightModelAsync(Right)
            Assert.True(Saved.Success, Saved.ErrorContext?.Message)
        End Using
        Return Customer
    End Function

    <Fact>
    Public Async Function SignedInUserPicksTheirDatabaseAndItsLocalCacheOpens() As Task
        Dim Customer = Await StoreCustomerAndUserAsync(200701, True,
            New UserGroupRightModel With {.UserGroup = Guid.NewGuid, .FunctionKey = "Pupils", .ReadAccess = True, .WriteAccess = True})

        Dim Listed = Await Manager.InitialiseDatabaseManagerViewModelAsync()
        Assert.True(Listed.Success, Listed.ErrorContext?.Message)
        Assert.True(XperiosViewModel.ConsoleViewModel.LoggedIn)
        Assert.Equal(ZendevioID, XperiosViewModel.ZendevioContactViewModel.ZendevioID)
        Assert.Equal("Riverside Music Service (200701)", Assert.Single(Manager.DatabaseConnections).ConnectionName)
        Assert.Same(Manager.DatabaseConnections(0), Manager.SelectedDataConnection)

        Dim Opened = Await Manager.ValidateDataConnectionAsync()
        Assert.True(Opened.Success, Opened.ErrorContext?.Message)
        Assert.Equal(Customer.CustomerID, XperiosViewModel.CurrentCustomerModel.CustomerID)
        Assert.Equal(200701, ProxyHelper.CustomerNo)
        Assert.Equal(Customer.APIKey0.ToString.ToUpper, ProxyHelper.CustomerAPIKey)
        Assert.True(File.Exists(Path.Combine(Folder, "cache", "TortenixLocal_200701.sync")))
        Assert.Equal(ZendevioID, XperiosViewModel.CurrentUserModel.ContactModel.ZendevioContactID)
        ' The customer's configuration, as its summary.
        Assert.Equal("Riverside Music Service Ltd", XperiosViewModel.CurrentConfiguration.BusinessName)
        Assert.True(XperiosViewModel.CurrentConfiguration.UseGroups)
        Assert.Equal(2.5D, XperiosViewModel.CurrentConfiguration.WriteOffLimit)
        ' The user's group gives read and write on its function.
        Assert.Equal(3, CInt(MenuManager.UserFunctionRights("Pupils")))
        Assert.False(MenuManager.UserIsAnAdministrator)
        Assert.Empty(Platform.Errors)
    End Function

    <Fact>
    Public Async Function UserWithoutAnAllocatedLicenceIsRefused() As Task
        Await StoreCustomerAndUserAsync(200702, False)

        Assert.True((Await Manager.InitialiseDatabaseManagerViewModelAsync()).Success)
        Dim Opened = Await Manager.ValidateDataConnectionAsync()

        Assert.False(Opened.Success)
        Assert.Contains("do not currently have an allocated Xperios Licence", Opened.ErrorContext.Message)
        Assert.Null(XperiosViewModel.CurrentUserModel)
    End Function

    ''' <summary>
    ''' The platform's UI calls (the WPF PlatformHelper of 030 in the program): the application
    ''' data folder is the test's cache folder, and error messages are kept.
    ''' </summary>
    Private Class TestPlatform
        Implements IPlatformHelper

        Private ReadOnly DataFolder As String
        Public ReadOnly Errors As New List(Of String)

        Public Sub New(DataFolder As String)
            Me.DataFolder = DataFolder
        End Sub

        Public Function ApplicationDataFolder(ProductName As String, IsProduction As Boolean) As String Implements IPlatformHelper.ApplicationDataFolder
            Return DataFolder
        End Function
        Public Sub DisplayErrorMessage(Title As String, Message As String, Optional SetOwner As Boolean = True) Implements IPlatformHelper.DisplayErrorMessage
            Errors.Add(Title & ": " & Message)
        End Sub
        Public Sub DisplayErrorMessage(Title As String, ErrorContext As IErrorContext, Optional SetOwner As Boolean = True) Implements IPlatformHelper.DisplayErrorMessage
            Errors.Add(Title & ": " & ErrorContext.Message)
        End Sub
        Public Sub DisplayErrorMessage(Title As String, ex As Exception, Optional SetOwner As Boolean = True) Implements IPlatformHelper.DisplayErrorMessage
            Errors.Add(Title & ": " & ex.Message)
        End Sub
        Public Sub DisplayMessage(Title As String, Message As String) Implements IPlatformHelper.DisplayMessage
        End Sub
        Public Sub InvokeUI(Action As Action) Implements IPlatformHelper.InvokeUI
            Action()
        End Sub
        Public Function GetTempFolder() As String Implements IPlatformHelper.GetTempFolder
            Return Path.GetTempPath()
        End Function
        Public Function IsNetworkAvailable() As Boolean Implements IPlatformHelper.IsNetworkAvailable
            Return True
        End Function

        ' The rest is screen, clipboard and camera work that this path never asks for.
        Public Function GetLastDeviceInput() As Date Implements IPlatformHelper.GetLastDeviceInput
            Throw New NotSupportedException()
        End Function
        Public Sub LoadConfig(ProductName As String) Implements IPlatformHelper.LoadConfig
            Throw New NotSupportedException()
        End Sub
        Public Function LoadConfig() As ServerReplyContext Implements IPlatformHelper.LoadConfig
            Throw New NotSupportedException()
        End Function
        Public Sub DisplayConfigWindow() Implements IPlatformHelper.DisplayConfigWindow
            Throw New NotSupportedException()
        End Sub
        Public ReadOnly Property TortenixConfigViewModel As TortenixConfigViewModel Implements IPlatformHelper.TortenixConfigViewModel
            Get
                Throw New NotSupportedException()
            End Get
        End Property
        Public ReadOnly Property WindowIcon As String Implements IPlatformHelper.WindowIcon
            Get
                Throw New NotSupportedException()
            End Get
        End Property
        Public Function GetDocumentsFolder(ProductName As String, IsProduction As Boolean) As String Implements IPlatformHelper.GetDocumentsFolder
            Throw New NotSupportedException()
        End Function
        Public Function GetExecutingFolder() As String Implements IPlatformHelper.GetExecutingFolder
            Throw New NotSupportedException()
        End Function
        Public Function GetImageSource(MediaFile As Object) As Object Implements IPlatformHelper.GetImageSource
            Throw New NotSupportedException()
        End Function
        Public Function GetImageStream(mediaFile As Object) As Object Implements IPlatformHelper.GetImageStream
            Throw New NotSupportedException()
        End Function
        Public Function GetImageFromStorageAsync() As Task(Of StorageFile) Implements IPlatformHelper.GetImageFromStorageAsync
            Throw New NotSupportedException()
        End Function
        Public Function TakePictureAsync() As Task(Of Byte()) Implements IPlatformHelper.TakePictureAsync
            Throw New NotSupportedException()
        End Function
        Public Function Question(Title As String, Message As String) As Boolean Implements IPlatformHelper.Question
            Throw New NotSupportedException()
        End Function
        Public Function QuestionAsync(Title As String, Message As String) As Task(Of Boolean) Implements IPlatformHelper.QuestionAsync
            Throw New NotSupportedException()
        End Function
        Public Function Question(Title As String, Message As String, IncludeCancel As Boolean) As Integer Implements IPlatformHelper.Question
            Throw New NotSupportedException()
        End Function
        Public Function QuestionAsync(Title As String, Message As String, IncludeCancel As Boolean) As Task(Of Integer) Implements IPlatformHelper.QuestionAsync
            Throw New NotSupportedException()
        End Function
        Public Sub ClipboardSave(Data As Object) Implements IPlatformHelper.ClipboardSave
            Throw New NotSupportedException()
        End Sub
        Public Function ClipboardGet() As ClipboardContent Implements IPlatformHelper.ClipboardGet
            Throw New NotSupportedException()
        End Function
        Public Function ResizeImageAsync(Image As Byte()) As Task(Of Byte()) Implements IPlatformHelper.ResizeImageAsync
            Throw New NotSupportedException()
        End Function
        Public Function GetImageSourceFromPathGeomentry(Background As Tortenix.Core.ViewModels.TortenixCoreEnums.StandardColoursEnum, Path As String, Optional Width As Integer = 35, Optional Height As Integer = 35, Optional Scale As Single = 1) As Object Implements IPlatformHelper.GetImageSourceFromPathGeomentry
            Throw New NotSupportedException()
        End Function
        Public Function GetImageSourceFromPathGeomentry(Path As String, Optional Width As Integer = 35, Optional Height As Integer = 35, Optional Scale As Single = 1) As Object Implements IPlatformHelper.GetImageSourceFromPathGeomentry
            Throw New NotSupportedException()
        End Function
        Public Function GetResourceImage(ResourceName As String) As Object Implements IPlatformHelper.GetResourceImage
            Throw New NotSupportedException()
        End Function
        Public Function GetImageSourceFromDataArray(DataArray As Byte()) As Object Implements IPlatformHelper.GetImageSourceFromDataArray
            Throw New NotSupportedException()
        End Function
        Public Function GetStdColour(StandardColour As Tortenix.Core.ViewModels.TortenixCoreEnums.StandardColoursEnum) As Object Implements IPlatformHelper.GetStdColour
            Throw New NotSupportedException()
        End Function
        Public Function GetZendevioAuthentication() As Object Implements IPlatformHelper.GetZendevioAuthentication
            Throw New NotSupportedException()
        End Function
        Public Function GetCoreResourceImage(ResourceName As String) As Object Implements IPlatformHelper.GetCoreResourceImage
            Throw New NotSupportedException()
        End Function
        Public Function GetTextFromScannerResult(Result As Object) As String Implements IPlatformHelper.GetTextFromScannerResult
            Throw New NotSupportedException()
        End Function
        Public Sub ForceShutdown() Implements IPlatformHelper.ForceShutdown
            Throw New NotSupportedException()
        End Sub
    End Class

End Class
