Imports Tortenix.CoreV4
Imports System.ServiceModel
Imports Tortenix.DataObject.Models
Imports Tortenix.Core
Imports Tortenix.DataObject
Imports Tortenix.Manager.DataObject

''' <summary>
''' Client for the pupilTuitionCredit service; every call passes this instance's ConnectionKey.
''' </summary>
Public Class PupilTuitionCredit
    Inherits DashboardWCFClientBase(Of Tortenix.IDataAccess.IPupilTuitionCredit)

    Public Sub New(ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    Protected Overrides Function GetEndPoint() As ServiceModel.EndpointAddress
        Return New ServiceModel.EndpointAddress(DashboardCloudService.getEndpointAddress("PupilTuitionCredit", "Finance"))
    End Function

    Public Function GetPupilTuitionCredits(Debtor As Guid) As List(Of tblPupilTuitionCredit)
        Return Client.GetPupilTuitionCredits(ConnectionKey, Debtor)
    End Function

    Public Sub UpdatePupilTuitionCredit(UpdateContext As UpdateContext, tblPupilTuitionCredit As tblPupilTuitionCredit)
        Client.UpdatePupilTuitionCredit(ConnectionKey, UpdateContext, tblPupilTuitionCredit)
    End Sub

    Public Function GetPupilTuitionCredit(TuitionCreditID As Guid) As tblPupilTuitionCredit
        Return Client.GetPupilTuitionCredit(ConnectionKey, TuitionCreditID)
    End Function

End Class
