Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

Public Class UserData
    Inherits Tortenix.CoreV4.DashboardWCFClientBase(Of Tortenix.IDataAccess.IUserData)

    Public Sub New(ByVal ConnectionKey As ConnectionContext)

        MyBase.New(ConnectionKey)

    End Sub

    Protected Overrides Function GetEndPoint() As System.ServiceModel.EndpointAddress
        Return New System.ServiceModel.EndpointAddress(CoreV4.DashboardCloudService.getEndpointAddress("UserData", "Dashboard"))
    End Function

#Region "User Data"

    ''' <summary>
    ''' Returns an object that has ALL user fields linked to this function for the given record
    ''' </summary>
    Public Function GetUserData(ByVal FunctionKey As String, ByVal KeyValue As Guid) As wrapUserData

        Return Client.GetUserData(ConnectionKey, FunctionKey, KeyValue)

    End Function

    ''' <summary>
    ''' Accepts an object that has ALL user fields linked to this function for the given record
    ''' </summary>
    Public Function UpdateUserData(ByVal UpdateContext As UpdateContext, ByVal wrapUserData As wrapUserData) As Object

        Client.UpdateUserData(ConnectionKey, UpdateContext, wrapUserData)

        wrapUserData.tblUserDataTexts.AcceptAllChanges
        wrapUserData.tblUserDataValueLists.AcceptAllChanges
        wrapUserData.tblUserDataSmallDateTimes.AcceptAllChanges
        wrapUserData.tblUserDataReals.AcceptAllChanges
        wrapUserData.tblUserDataInts.AcceptAllChanges
        wrapUserData.tblUserDataBits.AcceptAllChanges

        Return wrapUserData

    End Function


#End Region


End Class
