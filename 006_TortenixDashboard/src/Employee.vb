' Wraps the remote employee service: every call passes the connection context held by the base
' class to a service client whose endpoint is resolved from the names "Employee" and
' "EducationFinance". A record fetched by GetEmployee starts change tracking so that
' UpdateEmployee can later tell whether anything was edited. After the service call returns, its
' changes are accepted, so saving again sends nothing. EmployeeLookup reads a local cache when not
' live, falls back to the server, and can then drop archived rows.
Imports Tortenix.Manager.DataObject
Imports Tortenix.CoreV4
Imports Tortenix.IDataAccess
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Connector
Imports System.ServiceModel

Public Class Employee
    Inherits DashboardWCFClientBase(Of Tortenix.IDataAccess.IEmployee)

    Sub New(ByVal ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    Protected Overrides Function GetEndPoint() As EndpointAddress
        Return New EndpointAddress(DashboardCloudService.getEndpointAddress("Employee", "EducationFinance"))
    End Function

    Public Function GetEmployee(ByVal Employee As System.Guid) As tblEmployee

        GetEmployee = Client.GetEmployee(ConnectionKey, Employee)
        ' Tracking starts here so that later edits set HasChanges, which is the test
        ' UpdateEmployee uses to decide whether to save.
        GetEmployee.StartTrackingAll()

    End Function

    Public Sub UpdateEmployee(ByVal UpdateContext As UpdateContext, ByVal tblEmployee As tblEmployee)

        ' The contact is tested separately, so an edit made only to the contact still triggers a
        ' save, while AndAlso skips a contact that is Nothing.
        If tblEmployee.HasChanges OrElse (tblEmployee.tblContact IsNot Nothing AndAlso tblEmployee.tblContact.HasChanges) Then

            Client.UpdateEmployee(ConnectionKey, UpdateContext, tblEmployee)

            ' If the service call throws, this line is never reached and the record keeps its
            ' pending changes for a retry.
            tblEmployee.AcceptAllChanges()

        End If

    End Sub

    Public Function CheckEmployee(ByVal Employee As System.Guid) As tblEmployee

        Return Client.CheckEmployee(ConnectionKey, Employee)

    End Function
    ''' <summary>
    ''' The existing record is never read, and the new one is returned as it is.
    ''' </summary>
    Public Function MergeEmployee(ByVal tblEmployeeExisting As tblEmployee, ByVal tblEmployeeNew As tblEmployee)

        Return tblEmployeeNew

    End Function

    Public Function ValidateEmployee(ByVal tblEmployee As tblEmployee) As String

        ' The checks run in a fixed order and the first failure wins: a blank sort code and a
        ' blank account number return only the sort-code message. An empty string means every
        ' check passed.
        If tblEmployee.BankSort.Trim = "" Then Return "Please enter the sort code"
        If tblEmployee.BankAcc.Trim = "" Then Return "Please enter the account number"
        If tblEmployee.BankName.Trim = "" Then Return "Please enter the Bank's name"
        If tblEmployee.tblContact Is Nothing OrElse tblEmployee.tblContact.LastName.Trim = "" Then Return "Please enter at least the Employee's last name"
        Return ""

    End Function
    Public Function EmployeeLookup(ByVal IncludeArchive As Boolean) As List(Of dtoEmployeeLookup)

        Dim Lookup As DataObjectLookupBase(Of dtoEmployeeLookup) = Nothing
        Dim LookupBase As New LookupBase(Of dtoEmployeeLookup)(ConnectionKey)

        'If we are not live then get the lookup from the local cache instead of going to the server.
        If Not ConnectorSharedData.isTortenixLive Then
            Lookup = LookupBase.GetLookupCache("Employee")
        End If

        'If the lookup has not yet been obtained then get it from the server and store it (locally for QA).
        If Lookup Is Nothing Then
            Lookup = Client.EmployeeLK(ConnectionKey)
            If Not ConnectorSharedData.isTortenixLive Then
                LookupBase.SaveLookupCache(Lookup)
            End If
        End If

        'If we want to filter out archive filter the lookup.
        If IncludeArchive = False Then
            ' The filter is only added when archived rows are unwanted, so with IncludeArchive
            ' True the whole lookup comes back.
            Lookup.AddFilter("Archive", DataObjectLookupRowBase.FilterOperator.EqualTo, False)
        End If

        'return the filtered lookup.
        Return Lookup.GetFilteredLookupList
    End Function

End Class
