' Client for the ITortenixCustomer service. Each method forwards its arguments to Me.Client and
' returns the reply, so remote exceptions reach the caller. RegisterCloudCustomer is the one
' exception: it turns a failure into an error string and a 0 result. The class also holds Shared
' fields for the current customer and user, which any code in the process can read or overwrite.
' The endpoint comes from ManagerCloudService under the name "TortenixCustomer".
Imports System.ServiceModel.Channels
Imports System.ServiceModel
Imports Tortenix.Manager.DataObject
Public Class TortenixCustomer
    Inherits ManagerWCFClientBase(Of Tortenix.Manager.IDataAccess.ITortenixCustomer)

    ''' <summary>
    ''' These fields start as 0, empty strings and 5. Being Shared, each holds one value seen by
    ''' every TortenixCustomer instance and every thread.
    ''' </summary>
    Public Shared ManagerCurrentCustomerNo As Integer = 0
    Public Shared ManagerCurrentCustomerName As String = ""
    Public Shared ManagerCurrentUserName As String = ""
    Public Shared ManagerWebserver As Byte = 5
    Protected Overloads Overrides Function GetEndPoint() As EndpointAddress
        Return New EndpointAddress(ManagerCloudService.GetManagerEndpointAddress("TortenixCustomer", ""))
    End Function

    Public Function GetCustomers() As List(Of DataObject.dtoCustomer)
        ' The service reply is copied into a new List, and a Nothing reply would make the List
        ' constructor throw ArgumentNullException. GetCustomersExtended and
        ' GetCustomerDatabaseList send the same fixed key string.
        Return New List(Of DataObject.dtoCustomer)(Me.Client.GetCustomers("YOUR_SERVICE_ACCESS_KEY"))
    End Function
    Public Function GetCustomersExtended() As List(Of DataObject.dtoCustomerExtended)
        Return New List(Of DataObject.dtoCustomerExtended)(Me.Client.GetCustomersExtended("YOUR_SERVICE_ACCESS_KEY"))
    End Function

    Public Function InsertCustomer(ByVal BusinessName As String, ByVal EmailAddress As String, ByVal ProductId As Integer, ByVal Password As String, ByVal CloudEnabled As Boolean, ByVal PromotionCode As String) As Integer
        Return Me.Client.InsertCustomer(BusinessName, EmailAddress, ProductId, Password, CloudEnabled, PromotionCode)
    End Function

    Public Function GetCustomerXML(ByVal ConnectionNo As Integer, ByVal ConnectionPassword As String) As System.Xml.Linq.XElement
        Dim ret As System.Xml.Linq.XElement
        ret = Me.Client.GetCustomerXML(ConnectionNo, ConnectionPassword)
        Return ret
    End Function


    ''' <summary>
    ''' UpdateCustomer, UpdateCustomerExtended and DeleteCustomer return the service's Boolean as is
    ''' and add no exception handling.
    ''' </summary>
    Public Function UpdateCustomer(ByVal dtoCustomer As dtoCustomer) As Boolean
        Return Me.Client.UpdateCustomer(dtoCustomer)
    End Function
    Public Function UpdateCustomerExtended(ByVal dtoCustomer As dtoCustomerExtended) As Boolean
        Return Me.Client.UpdateCustomerExtended(dtoCustomer)
    End Function


    Public Function DeleteCustomer(ByVal dtoCustomer As dtoCustomer) As Boolean
        Return Me.Client.DeleteCustomer(dtoCustomer)
    End Function


    ''' <summary>
    ''' InsertCustomer takes the same arguments but lets exceptions through; here any exception from
    ''' the call is caught, its message goes into errStr and 0 is returned. On success errStr keeps
    ''' whatever the caller passed in, so the return value, not errStr, tells success from failure.
    ''' </summary>
    Public Function RegisterCloudCustomer(ByVal BusinessName As String, ByVal EmailAddress As String, ByVal ProductId As Integer, ByVal Password As String, ByVal CloudEnabled As Boolean, ByVal PromotionCode As String, ByRef errStr As String) As Integer
        Try
            Return Me.Client.RegisterCloudCustomer(BusinessName, EmailAddress, ProductId, Password, CloudEnabled, PromotionCode)
        Catch ex As Exception
            errStr = ex.Message
            Return 0
        End Try
    End Function

    Public Function GetCustomerDatabaseList() As List(Of dtoCustomerDatabase)
        ' The client's list is returned directly, without the copy that the other list methods in
        ' this class make.
        Return Me.Client.GetCustomerDatabaseList("YOUR_SERVICE_ACCESS_KEY")
    End Function


    Public Function GetCloudCustomerDatabaseVersionString(ByVal CustomerNo As Integer) As String
        Return Me.Client.GetCloudCustomerDatabaseVersionString(CustomerNo)
    End Function

    Public Function GetCustomerConnectionKey(ByVal CustomerNo As Integer, ByVal Password As String) As Guid
        Return Me.Client.GetCustomerConnectionKey(CustomerNo, Password)
    End Function
    Public Function GetZendevioContactID(ByVal CustomerNo As Integer) As Guid
        Return Me.Client.GetZendevioContactID(CustomerNo)
    End Function

  Public Function GetZendevioContactIDForLiveParent(ByVal CustomerNo As Integer) As Guid
    Return Me.Client.GetZendevioContactIDForLiveParent(CustomerNo)
  End Function
  Public Function GetCustomerConnectionKeyByZendevioID(ByVal ZendevioContactID As Guid, ByVal Password As String) As Guid
    Return Me.Client.GetCustomerConnectionKeyByZendevioID(ZendevioContactID, Password)
  End Function

End Class
