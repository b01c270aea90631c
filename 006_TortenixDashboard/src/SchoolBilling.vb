' Client-side wrapper for the school billing service that fetches and saves billing records
' through the inherited WCF client, using the constructor's ConnectionKey.
Imports System.ServiceModel
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.IDataAccess
Public Class SchoolBilling
    Inherits CoreV4.DashboardWCFClientBase(Of IDataAccess.ISchoolBilling)
    Public Sub New(ConnectionKey As DataObject.ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub
    Protected Overrides Function GetEndPoint() As System.ServiceModel.EndpointAddress
        ' The address comes from the service name "SchoolBilling" in the "Education" group.
        Return New System.ServiceModel.EndpointAddress(CoreV4.DashboardCloudService.getEndpointAddress("SchoolBilling", "Education"))
    End Function
    Public Function GetSchoolBilling(SchoolBilling As System.Guid) As DataObject.Models.tblSchoolBilling

        GetSchoolBilling = Client.GetSchoolBilling(ConnectionKey, SchoolBilling)

    End Function
    Public Sub UpdateSchoolBilling(UpdateContext As DataObject.UpdateContext, tblSchoolBilling As DataObject.Models.tblSchoolBilling)

        ' A record with no changes skips the service call but is still marked accepted below. If
        ' the call fails, the record's changes stay pending.
        If tblSchoolBilling.HasChanges Then
            Client.UpdateSchoolBilling(ConnectionKey, UpdateContext, tblSchoolBilling)
        End If
        ' We need to accept all changes on the object, so if we save again, no change is detected
        tblSchoolBilling.AcceptAllChanges()

    End Sub

    Public Sub ProcessInternalBilling(ByVal AcademicYear As Integer, ByVal AcademicTerm As Integer)

    End Sub

End Class
