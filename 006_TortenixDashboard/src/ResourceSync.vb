' Pulls complete lists of sync records of several kinds from a WCF service, one service call per
' getter, each passing the ConnectionKey held by the base class. Every getter copies the service
' result into a new List before returning it. Only the resource getter post-processes its rows,
' converting each resource's Notes from RTF to HTML text.
Imports System.ServiceModel
Imports Tortenix.Connector
Imports Tortenix.CoreV4
Imports Tortenix.DataObject.Models
Imports Tortenix.DataObject


Public Class ResourceSync
    Inherits DashboardWCFClientBase(Of IDataAccess.IResourceSync)


    Public Sub New(ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub
    Protected Overrides Function GetEndPoint() As System.ServiceModel.EndpointAddress
        ' Resolves this client's address from the shared cloud service lookup for the ResourceSync
        ' service in the Education area.
        Return New EndpointAddress(DashboardCloudService.getEndpointAddress("ResourceSync", "Education"))
    End Function

    Public Function GetCentres() As List(Of dtoResourceSyncCentre)

        ' The List constructor copies the returned rows into a fresh list owned by the caller;
        ' each getter below follows the same pattern.
        Dim Result As New List(Of dtoResourceSyncCentre)(Client.GetCentres(ConnectionKey))
        Return Result
    End Function
    Public Function GetRepairers() As List(Of dtoResourceSyncRepairer)

        Dim Result As New List(Of dtoResourceSyncRepairer)(Client.GetRepairers(ConnectionKey))
        Return Result
    End Function
    Public Function GetResourceGroups() As List(Of dtoResourceSyncResourceGroup)

        Dim Result As New List(Of dtoResourceSyncResourceGroup)(Client.GetResourceGroups(ConnectionKey))
        Return Result
    End Function
    Public Function GetResourceHireLoanAssignments() As List(Of dtoResourceSyncResourceHireLoanAssignment)

        Dim Result As New List(Of dtoResourceSyncResourceHireLoanAssignment)(Client.GetResourceHireLoanAssignments(ConnectionKey))
        Return Result
    End Function
    Public Function GetResourceHireLoans() As List(Of dtoResourceSyncResourceHireLoan)

        Dim Result As New List(Of dtoResourceSyncResourceHireLoan)(Client.GetResourceHireLoans(ConnectionKey))
        Return Result
    End Function
    Public Function GetResourceHireLoanRequirements() As List(Of dtoResourceSyncResourceHireLoanRequirement)
        Dim Result As New List(Of dtoResourceSyncResourceHireLoanRequirement)(Client.GetResourceHireLoanRequirements(ConnectionKey))
        Return Result
    End Function
    Public Function GetResourceLocations() As List(Of dtoResourceSyncResourceLocation)

        Dim Result As New List(Of dtoResourceSyncResourceLocation)(Client.GetResourceLocations(ConnectionKey))
        Return Result
    End Function
    Public Function GetResourceRepairs() As List(Of dtoResourceSyncResourceRepair)

        Dim Result As New List(Of dtoResourceSyncResourceRepair)(Client.GetResourceRepairs(ConnectionKey))
        Return Result
    End Function
    Public Function GetResources() As List(Of dtoResourceSyncResource)

        Dim Result As New List(Of dtoResourceSyncResource)(Client.GetResources(ConnectionKey))

        ' One converter instance is reused for every row, and each row overwrites its rtf input
        ' before Text is read.
        Dim RTFtoHTML As New RTFtoHTML
        For Each obj In Result
            ' If setting rtf or reading Text throws, the row keeps its original Notes and the loop
            ' continues, so one bad note does not stop the rest.
            Try
                RTFtoHTML.rtf = obj.Notes
                ' Notes is replaced only after Text has been read, so a failure during conversion
                ' leaves the old value in place.
                obj.Notes = RTFtoHTML.Text
            Catch ex As Exception

            End Try
        Next

        Return Result
    End Function
    Public Function GetResourceTypes() As List(Of dtoResourceSyncResourceType)

        Dim Result As New List(Of dtoResourceSyncResourceType)(Client.GetResourceTypes(ConnectionKey))
        Return Result
    End Function
    Public Function GetSchools() As List(Of dtoResourceSyncSchool)

        Dim Result As New List(Of dtoResourceSyncSchool)(Client.GetSchools(ConnectionKey))
        Return Result
    End Function
    Public Function GetTeachers() As List(Of dtoResourceSyncTeacher)

        Dim Result As New List(Of dtoResourceSyncTeacher)(Client.GetTeachers(ConnectionKey))
        Return Result
    End Function



End Class
