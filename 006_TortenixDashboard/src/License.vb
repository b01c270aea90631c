' Checks licence use for the dashboard and reports machine sign-ins to the licence service.
' IsNoOfLicensesOK gets the current user list through GetCurrentUsers and counts the sessions that
' other users hold. UpdateCurrentUser and CurrentUserExpire pass a machine's sign-in and expiry to
' the service, and both use the ConnectionKey from the base class.
Imports System.ServiceModel
Imports Tortenix.CoreV4
Imports Tortenix.DataObject

Public Class License
    Inherits DashboardWCFClientBase(Of Tortenix.IDataAccess.ILicense)

    Public Sub New(ConnectionKey As DataObject.ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub
    Protected Overrides Function GetEndPoint() As EndpointAddress
        Return New EndpointAddress(DashboardCloudService.getEndpointAddress("License", "Dashboard"))
    End Function
    Private m_NoOfClients As Integer
    Public ReadOnly Property NoOfClients() As Integer
        Get
            Return m_NoOfClients
        End Get
    End Property

    Private m_PurchaseYear As Integer
    Public ReadOnly Property PurchaseYear() As Integer
        Get
            Return m_PurchaseYear
        End Get
    End Property

    Private m_PurchaseMonth As Integer
    Public ReadOnly Property PurchaseMonth() As Integer
        Get
            Return m_PurchaseMonth
        End Get
    End Property

    Private m_UniqueCustomerID As Integer
    Public ReadOnly Property UniqueCustomerID() As Integer
        Get
            Return m_UniqueCustomerID
        End Get
    End Property


    ''' <summary>
    ''' Counts every listed session except two kinds: the caller's own, matched on machine and logon
    ''' without regard to case, and the "TortenixSupport" logon, matched exactly. For example, with
    ''' NoOfLicences 3 and sessions for the caller, the support user and two others, the count is 2
    ''' and the result is True. One more other user makes the count 3 and the result False.
    ''' </summary>
    Public Function IsNoOfLicensesOK(ComputerName As String, UserLogonID As String, NoOfLicences As Integer) As Boolean

        Dim CurrentUserInfoList = GetCurrentUsers()
        Dim CurrentUserCount As Integer = 0

        For Each User In CurrentUserInfoList
            If User.MachineID.ToLower = ComputerName.ToLower AndAlso User.UserLogonID.ToLower = UserLogonID.ToLower Then
                'System is current user
            ElseIf User.UserLogonID = "TortenixSupport" Then
                'The support user doesn't count against the number of licences
            Else
                CurrentUserCount += 1
            End If
        Next

        ' Strict less-than keeps a slot for the caller, because the caller's own session is left
        ' out of the count.
        If CurrentUserCount < NoOfLicences Then Return True

        Return False

    End Function

    Public Sub UpdateCurrentUser(MachineID As String, UserLogonID As String)
        Client.UpdateCurrentUser(ConnectionKey, MachineID, UserLogonID)
    End Sub

    Public Sub CurrentUserExpire(MachineID As String)
        Client.CurrentUserExpire(ConnectionKey, MachineID)
    End Sub

    ''' <summary>
    ''' Copies the service result into a new List, so callers always get a List they can change.
    ''' </summary>
    Public Function GetCurrentUsers() As List(Of dtoCurrentUserInfo)
        Dim res As New List(Of dtoCurrentUserInfo)(Me.Client.GetCurrentUsers(ConnectionKey))
        Return res
    End Function
End Class
