Imports Xunit
Imports System.IO
Imports System.ServiceModel
Imports System.ServiceModel.Channels
Imports System.ServiceModel.Description
Imports System.Threading
Imports System.Windows.Forms
Imports Tortenix.Connector
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

''' <summary>
''' V4 dashboard (006) record forms under Windows Forms: the job role record card, opened as
''' PluginDefinition.DisplayForms opens it for "JobRole", reads its record through the program's
''' WCF clients from data services on this machine (the address the "local" start parameter
''' selects) and shows it.
''' </summary>
<Collection("V4 data services")>
Public Class DashboardFormTests

    ''' <summary>
    ''' Stands in for the V4 data services the card calls (JobRole, UserField, UserData,
    ''' CacheManager): job roles held in memory, no user tabs, no user data.
    ''' </summary>
    <ServiceBehavior(InstanceContextMode:=InstanceContextMode.Single, UseSynchronizationContext:=False)>
    Public Class DataServices
        Implements Tortenix.IDataAccess.IJobRole, Tortenix.IDataAccess.IUserField, Tortenix.IDataAccess.IUserData, Tortenix.IDataAccess.ICacheManager

        Public ReadOnly JobRoles As New Dictionary(Of Guid, tblJobRole)
        Private ReadOnly CachedTables As New Dictionary(Of String, Date)

        Public Function GetJobRole(ConnectionKey As ConnectionContext, JobRole As Guid) As tblJobRole Implements Tortenix.IDataAccess.IJobRole.GetJobRole
            Dim Found As tblJobRole = Nothing
            JobRoles.TryGetValue(JobRole, Found)
            Return Found
        End Function

        Public Sub UpdateJobRole(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, tblJobRole As tblJobRole) Implements Tortenix.IDataAccess.IJobRole.UpdateJobRole
            JobRoles(tblJobRole.JobRole) = tblJobRole
        End Sub

        Public Function JobRoleLK(ConnectionKey As ConnectionContext) As Tortenix.Manager.DataObject.DataObjectLookupBase(Of dtoJobRoleLookup) Implements Tortenix.IDataAccess.IJobRole.JobRoleLK
            Throw New NotSupportedException
        End Function

        Public Function GetUserTabList(ConnectionKey As ConnectionContext, FunctionKey As String) As List(Of tblUserTab) Implements Tortenix.IDataAccess.IUserField.GetUserTabList
            Return New List(Of tblUserTab)
        End Function

        Public Sub UpdateUserTabs(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, tblUserTab As List(Of tblUserTab)) Implements Tortenix.IDataAccess.IUserField.UpdateUserTabs
            Throw New NotSupportedException
        End Sub

        Public Function GetUserFieldScript(ConnectionKey As ConnectionContext, RecordCardIDColumnTableAlias As String, FunctionKey As String, IDColumnName As String, CRMContactAlias As String) As String Implements Tortenix.IDataAccess.IUserField.GetUserFieldScript
            Throw New NotSupportedException
        End Function

        Public Function GetUserData(ConnectionKey As ConnectionContext, FunctionKey As String, KeyValue As Guid) As wrapUserData Implements Tortenix.IDataAccess.IUserData.GetUserData
            Return New wrapUserData
        End Function

        Public Sub UpdateUserData(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, wrapUserData As wrapUserData) Implements Tortenix.IDataAccess.IUserData.UpdateUserData
            Throw New NotSupportedException
        End Sub

        Public Function GetCacheList(ConnectionKey As ConnectionContext) As Dictionary(Of String, Date) Implements Tortenix.IDataAccess.ICacheManager.GetCacheList
            Return CachedTables
        End Function

        Public Sub UpdateSortableLookupList(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, RecordType As String, SortableLookupList As List(Of dtoSortableRecordCardUpdate)) Implements Tortenix.IDataAccess.ICacheManager.UpdateSortableLookupList
            Throw New NotSupportedException
        End Sub

        Public Sub EnsureTableIsInLookupTable(ConnectionKey As ConnectionContext, TableName As String) Implements Tortenix.IDataAccess.ICacheManager.EnsureTableIsInLookupTable
            If Not CachedTables.ContainsKey(TableName.ToLower) Then CachedTables.Add(TableName.ToLower, Date.Now)
        End Sub
    End Class

    <Fact>
    Public Sub JobRoleCard_ShowsTheRecordReadFromTheDataServices()
        Dim Services As New DataServices
        Dim Record As New tblJobRole With {.JobRoleDsc = "Peripatetic Teacher"}
        Services.JobRoles.Add(Record.JobRole, Record)

        Using Session As New V4FormSession(90417, "JobRole", "Job Roles")
            For Each Endpoint In {(GetType(Tortenix.IDataAccess.IJobRole), "JobRole", "Education"),
                                  (GetType(Tortenix.IDataAccess.IUserField), "UserField", "Dashboard"),
                                  (GetType(Tortenix.IDataAccess.IUserData), "UserData", "Dashboard"),
                                  (GetType(Tortenix.IDataAccess.ICacheManager), "CacheManager", "Dashboard")}
                Session.Host(Services, Endpoint.Item1, Endpoint.Item2, Endpoint.Item3)
            Next

            Dim Card As New Tortenix.Dashboard.frmJobRole
            Try
                Dim LookupViewDatasource As Object = Nothing
                Card.Display(formDisplayType.Display, Record.JobRole, LookupViewDatasource)

                Assert.True(Card.Visible)
                Assert.True(Card.Exists)
                Assert.Equal("Peripatetic Teacher", Card.Controls.Find("txtJobRole", True).Single.Text)
                ' Showing the record raised TextChanged; the card does not count that as an edit.
                Assert.False(Card.Modified)
            Finally
                Card.Close()
                Card.Dispose()
            End Try
        End Using
    End Sub

End Class

''' <summary>
''' What DashboardMgr and the console have set up when a record form opens: the "local" start
''' parameter's cloud connection, the customer and its connection key, the configuration, a user and the
''' form's function in the loaded list; and the V4 data services the form calls, hosted on this
''' machine at the addresses that connection selects (one port, so the tests that host them run in
''' one collection). Dispose closes the services and puts the state back.
''' </summary>
Public NotInheritable Class V4FormSession
    Implements IDisposable

    Private ReadOnly Hosts As New List(Of ServiceHost)
    Private ReadOnly CacheFolder As String
    Private ReadOnly WasLocal As Boolean = ConnectorSharedData.UseLocalWebServer
    Private ReadOnly WasConnection As Connection = ConnectorSharedData.curConnection
    Private ReadOnly WasKey As ConnectionContext = Common.ConnectionKey
    Private ReadOnly WasConfiguration As dtoConfiguration = Common.curConfiguration
    Private ReadOnly WasPlugin As IPluginDefinitionInterface = Common.PluginDefinition
    Private ReadOnly WasProduct As IProduct = Common.Product
    Private ReadOnly WasUser As tblUser = Common.CurrenttblUser
    Private ReadOnly WasCustomer As CurrentCustomer = Common.CurrentCustomer
    Private ReadOnly WasContext As SynchronizationContext = SynchronizationContext.Current
    Private ReadOnly WasAutoInstall As Boolean = WindowsFormsSynchronizationContext.AutoInstall

    Public Sub New(CustomerNo As Integer, FunctionKey As String, FunctionName As String)
        CacheFolder = Path.Combine(TortenixUserSettings.GetUserSettingsDirectory, "LocalCache", "Cloud_" & CustomerNo)
        If Directory.Exists(CacheFolder) Then Directory.Delete(CacheFolder, True)

        ConnectorSharedData.UseLocalWebServer = True
        ConnectorSharedData.curConnection = New Connection With {.ConnectionType = Connection.ConnectionTypeEnum.Cloud, .TortenixCustomerNo = CustomerNo}
        Common.ConnectionKey = New ConnectionContext(Guid.NewGuid)
        Common.curConfiguration = New dtoConfiguration
        Common.Product = Nothing
        Common.CurrenttblUser = New tblUser With {.UserID = Guid.Empty}
        Common.CurrentCustomer = New CurrentCustomer With {.CustomerNo = CustomerNo}
        If Not Common.LoadedFunctionList.ContainsKey(FunctionKey) Then
            Common.LoadedFunctionList.Add(FunctionKey, New FunctionInfo(FunctionName, 7, "RW", FunctionKey, FunctionInfo.FunctionTypes.Form, True, False))
        End If
        ' Mono's WCF client waits on the calling thread's synchronization context; on a thread
        ' holding Windows Forms' own it hangs now and then, so the forms run without one.
        WindowsFormsSynchronizationContext.AutoInstall = False
        SynchronizationContext.SetSynchronizationContext(Nothing)
    End Sub

    ''' <summary>
    ''' Hosts Services as the data service ClassName of Subpath; a behaviour may answer the calls
    ''' of a contract that Services does not implement.
    ''' </summary>
    Public Sub Host(Services As Object, Contract As Type, ClassName As String, Subpath As String, Optional Behaviour As IEndpointBehavior = Nothing)
        Dim Binding As New CustomBinding
        DashboardCloudService.InitialiseBinding(Binding)
        Dim Service As New ServiceHost(Services)
        Dim Endpoint As ServiceEndpoint = Service.AddServiceEndpoint(Contract, Binding, DashboardCloudService.getEndpointAddress(ClassName, Subpath))
        If Behaviour IsNot Nothing Then Endpoint.Behaviors.Add(Behaviour)
        Service.Open()
        Hosts.Add(Service)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each Service In Hosts
            Service.Close()
        Next
        SynchronizationContext.SetSynchronizationContext(WasContext)
        WindowsFormsSynchronizationContext.AutoInstall = WasAutoInstall
        Common.CurrenttblUser = WasUser
        Common.CurrentCustomer = WasCustomer
        Common.Product = WasProduct
        Common.PluginDefinition = WasPlugin
        Common.curConfiguration = WasConfiguration
        Common.ConnectionKey = WasKey
        ConnectorSharedData.curConnection = WasConnection
        ConnectorSharedData.UseLocalWebServer = WasLocal
        If Directory.Exists(CacheFolder) Then Directory.Delete(CacheFolder, True)
    End Sub

End Class
