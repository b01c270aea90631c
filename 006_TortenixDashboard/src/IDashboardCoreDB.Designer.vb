Imports System.ServiceModel

Public Class Faculty
    Inherits CoreV4.DashboardWCFClientBase(Of IDataAccess.IFaculty)

    Public Sub New(ConnectionKey As DataObject.ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    Protected Overrides Function GetEndPoint() As EndpointAddress
        Return New EndpointAddress(CoreV4.DashboardCloudService.getEndpointAddress("Faculty", "Education"))
    End Function

    Public Function GetFaculty(ByVal Faculty As Guid) As DataObject.Models.tblFaculty
        GetFaculty = Client.GetFaculty(ConnectionKey, Faculty)
        DataObject.Models.ObjectWithChangeTrackerExtensions.StartTrackingAll(GetFaculty)
    End Function

    Public Sub UpdateFaculty(ByVal UpdateContext As DataObject.UpdateContext, ByVal tblFaculty As DataObject.Models.tblFaculty)
        If DataObject.Models.ObjectWithChangeTrackerExtensions.HasChanges(tblFaculty) Then
            Client.UpdateFaculty(ConnectionKey, UpdateContext, tblFaculty)
            DataObject.Models.ObjectWithChangeTrackerExtensions.AcceptAllChanges(tblFaculty)
        End If
    End Sub

    Public Function ValidateFaculty(ByVal tblFaculty As DataObject.Models.tblFaculty) As String
        'manual validations can be added here
        If tblFaculty.FacultyDsc Is Nothing OrElse tblFaculty.FacultyDsc.Trim() = "" Then
            Return "Please enter the Faculty description"
        End If

        'if reach here all validations passed
        Return ""
    End Function

    Public Function FacultyLookup(ByVal IncludeArchive As Boolean) As List(Of DataObject.dtoFacultyLookup)
        Dim Lookup As Tortenix.Manager.DataObject.DataObjectLookupBase(Of DataObject.dtoFacultyLookup)
        Dim LookupBase As CoreV4.LookupBase(Of DataObject.dtoFacultyLookup) = New CoreV4.LookupBase(Of DataObject.dtoFacultyLookup)(Me.ConnectionKey)
        If Not Connector.ConnectorSharedData.isTortenixLive Then
            Lookup = LookupBase.GetLookupCache("Faculty")
        End If

        If Lookup Is Nothing Then
            Lookup = Client.FacultyLK(ConnectionKey)

            If Not Connector.ConnectorSharedData.isTortenixLive Then
                LookupBase.SaveLookupCache(Lookup)
            End If
        End If
        If Not IncludeArchive Then
            Lookup.AddFilter("Archive", Tortenix.Manager.DataObject.DataObjectLookupRowBase.FilterOperator.Equal, False)
        End If
        Return Lookup.GetFilteredLookupList()
    End Function

End Class

Public Class FinancialPeriod
    Inherits CoreV4.DashboardWCFClientBase(Of IDataAccess.IFinancialPeriod)

    Public Sub New(ConnectionKey As DataObject.ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    Protected Overrides Function GetEndPoint() As EndpointAddress
        Return New EndpointAddress(CoreV4.DashboardCloudService.getEndpointAddress("FinancialPeriod", "Education"))
    End Function

    Public Function GetFinancialPeriod(ByVal FinancialPeriod As Guid) As DataObject.Models.tblFinancialPeriod
        GetFinancialPeriod = Client.GetFinancialPeriod(ConnectionKey, FinancialPeriod)
        DataObject.Models.ObjectWithChangeTrackerExtensions.StartTrackingAll(GetFinancialPeriod)
    End Function

    Public Sub UpdateFinancialPeriod(ByVal UpdateContext As DataObject.UpdateContext, ByVal tblFinancialPeriod As DataObject.Models.tblFinancialPeriod)
        If DataObject.Models.ObjectWithChangeTrackerExtensions.HasChanges(tblFinancialPeriod) Then
            Client.UpdateFinancialPeriod(ConnectionKey, UpdateContext, tblFinancialPeriod)
            DataObject.Models.ObjectWithChangeTrackerExtensions.AcceptAllChanges(tblFinancialPeriod)
        End If
    End Sub

End Class

Public Class FinancialYear
    Inherits CoreV4.DashboardWCFClientBase(Of IDataAccess.IFinancialYear)

    Public Sub New(ConnectionKey As DataObject.ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    Protected Overrides Function GetEndPoint() As EndpointAddress
        Return New EndpointAddress(CoreV4.DashboardCloudService.getEndpointAddress("FinancialYear", "Education"))
    End Function

    Public Function GetFinancialYear(ByVal FinancialYear As Guid) As DataObject.Models.tblFinancialYear
        GetFinancialYear = Client.GetFinancialYear(ConnectionKey, FinancialYear)
        DataObject.Models.ObjectWithChangeTrackerExtensions.StartTrackingAll(GetFinancialYear)
    End Function

    Public Sub UpdateFinancialYear(ByVal UpdateContext As DataObject.UpdateContext, ByVal tblFinancialYear As DataObject.Models.tblFinancialYear)
        If DataObject.Models.ObjectWithChangeTrackerExtensions.HasChanges(tblFinancialYear) Then
            Client.UpdateFinancialYear(ConnectionKey, UpdateContext, tblFinancialYear)
            DataObject.Models.ObjectWithChangeTrackerExtensions.AcceptAllChanges(tblFinancialYear)
        End If
    End Sub

End Class

Public Class FunctionLog
    Inherits CoreV4.DashboardWCFClientBase(Of IDataAccess.IFunctionLog)

    Public Sub New(ConnectionKey As DataObject.ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    Protected Overrides Function GetEndPoint() As EndpointAddress
        Return New EndpointAddress(CoreV4.DashboardCloudService.getEndpointAddress("FunctionLog", "Dashboard"))
    End Function

    Public Function GetFunctionLogEntries(ByVal UserID As Guid) As Dictionary(Of String, Integer)
        GetFunctionLogEntries = Client.GetFunctionLogEntries(ConnectionKey, UserID)
    End Function

    Public Sub UpdateFunctionLog(ByVal UserID As Guid, ByVal FunctionLogEntries As Dictionary(Of String, Integer))
        Client.UpdateFunctionLog(ConnectionKey, UserID, FunctionLogEntries)
    End Sub

End Class
