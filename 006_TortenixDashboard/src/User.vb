' Forwards user reads and saves to a WCF service through the inherited Client. It also computes
' the current user's access bits for a function key from their rights and user groups. Rights
' combine read 1, write 2 and execute 4 with bitwise Or, so 7 means full access. The class also
' supplies a cached user lookup list and finds or creates a fixed support account.
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

Public Class User
    Inherits Tortenix.CoreV4.DashboardWCFClientBase(Of Tortenix.IDataAccess.IUser)

#Region "Create & Destroy"

    Public Sub New(ByVal ConnectionKey As DataObject.ConnectionContext)

        MyBase.New(ConnectionKey)

    End Sub

    Protected Overrides Function GetEndPoint() As System.ServiceModel.EndpointAddress
        Return New System.ServiceModel.EndpointAddress(CoreV4.DashboardCloudService.getEndpointAddress("User", "Dashboard"))
    End Function

#End Region

#Region "User Rights"

    ''' <summary>
    ''' This overload passes no shared list, so each group is fetched from the service.
    ''' </summary>
    Public Function AccessRights(ByVal FunctionListKey As String) As Integer
        Return AccessRights(FunctionListKey, Nothing)
    End Function

    ''' <summary>
    ''' Unions rights across every group in the current user's rights, counting a group right only
    ''' when its FunctionKey equals the key exactly. Example: one group grants read (1) and another
    ''' grants write and execute (2 Or 4), so the result is 7. When a list is passed, groups already
    ''' in it are reused and newly fetched ones are appended, so callers can share the list across
    ''' calls to avoid repeat fetches.
    ''' </summary>
    Public Function AccessRights(ByVal FunctionListKey As String, tblUserGroupList As List(Of tblUserGroup)) As Integer

        ' With no current user, or one whose UserID is empty, full rights are returned rather than
        ' none.
        If CoreV4.Common.CurrenttblUser Is Nothing OrElse
            CoreV4.Common.CurrenttblUser.UserID = Guid.Empty Then

            Return 7

        End If

        ' Products that do not support user groups also grant full rights.
        If CoreV4.Common.Product.SupportUserGroups = False Then Return 7

        Dim li_Result As Integer

        For Each UserRight As tblUserRight In CoreV4.Common.CurrenttblUser.tblUserRights

            Dim l_UserGroup As Guid = UserRight.UserGroup

            ' The all-F group sets all three bits at once and loads no group.
            If l_UserGroup = New Guid("FFFFFFFF-FFFF-FFFF-FFFF-FFFFFFFFFFFF") Then
                li_Result = li_Result Or 7
            Else
                'calculate the users strongest right for this function
                Dim ltblUserGroup As tblUserGroup = Nothing

                ' A UserGroup proxy is created and disposed per right, and is used only when a
                ' fetch is needed.
                Using da As New UserGroup(ConnectionKey)

                    If tblUserGroupList Is Nothing Then
                        ltblUserGroup = da.GetUserGroup(UserRight.UserGroup)
                    Else

                        ' SingleOrDefault throws if the list holds the same group twice, so the
                        ' list must keep groups unique.
                        ltblUserGroup = tblUserGroupList.SingleOrDefault(Function(O As tblUserGroup) O.UserGroup = UserRight.UserGroup)

                        If ltblUserGroup Is Nothing Then

                            ltblUserGroup = da.GetUserGroup(UserRight.UserGroup)
                            tblUserGroupList.Add(ltblUserGroup)

                        End If

                    End If


                End Using


                For Each UserGroupRight As tblUserGroupRight In ltblUserGroup.tblUserGroupRights

                    If UserGroupRight.FunctionKey = FunctionListKey Then

                        If UserGroupRight.ReadAccess Then li_Result = li_Result Or 1
                        If UserGroupRight.WriteAccess Then li_Result = li_Result Or 2
                        If UserGroupRight.ExecuteAccess Then li_Result = li_Result Or 4

                    End If

                Next

            End If

        Next

        Return li_Result

    End Function

#End Region

#Region " User Expert "

    Public Sub UpdateUserSettings(UpdateContext As UpdateContext, tblUser As tblUser)

        Client.UpdateUserSettings(ConnectionKey, UpdateContext, tblUser)

    End Sub
#End Region

#Region " User Records "

    Public Function GetUser(ByVal User As Guid) As Tortenix.DataObject.Models.tblUser
        Return Client.GetUser(ConnectionKey, User)
    End Function

    Public Sub UpdateUser(ByVal UpdateContext As UpdateContext, ByVal tblUser As tblUser)

        ' A change to just the attached contact is enough to trigger the save.
        If tblUser.HasChanges OrElse
        (tblUser.tblContact IsNot Nothing AndAlso tblUser.tblContact.HasChanges) Then

            Client.UpdateUser(ConnectionKey, UpdateContext, tblUser)

            tblUser.AcceptAllChanges()

        End If

    End Sub

    Public Function GetUserByDomainLoginID(ByVal DomainLoginID As String) As Tortenix.DataObject.Models.tblUser

        Dim tblUser As tblUser = Nothing

        tblUser = Client.GetUserByDomainLoginID(ConnectionKey, DomainLoginID)


        Return tblUser

    End Function

    ''' <summary>
    ''' Uses the same cache-then-server pattern as the other lookups. Both filters go onto the same
    ''' table before the filtered list is read. For example, with IncludeArchive False and
    ''' BackOfficeAccess True, the filters ask for rows where Archive is False and
    ''' AllowBackOfficeAccess is True.
    ''' </summary>
    Public Function UserLk(ByVal IncludeArchive As Boolean, ByVal BackOfficeAccess As Boolean) As System.Collections.Generic.List(Of Tortenix.DataObject.dtoUserLookup)

        Dim LookupTable As Manager.DataObject.DataObjectLookupBase(Of DataObject.dtoUserLookup) = Nothing
        Dim DOLookup As New CoreV4.LookupBase(Of DataObject.dtoUserLookup)(ConnectionKey)

        If Not Connector.ConnectorSharedData.isTortenixLive Then

            'LoadCache
            LookupTable = DOLookup.GetLookupCache("User")

        End If

        If LookupTable Is Nothing Then
            'GetFromServer
            LookupTable = Client.UserLK(ConnectionKey)

            If Not Connector.ConnectorSharedData.isTortenixLive Then
                'SaveCache
                DOLookup.SaveLookupCache(LookupTable)

            End If

        End If

        If Not IncludeArchive Then LookupTable.AddFilter("Archive", Manager.DataObject.DataObjectLookupRowBase.FilterOperator.eEquals, False)
        If BackOfficeAccess Then LookupTable.AddFilter("AllowBackOfficeAccess", Manager.DataObject.DataObjectLookupRowBase.FilterOperator.eEquals, True)

        Return LookupTable.GetFilteredLookupList

    End Function

    ''' <summary>
    ''' Returns the account found by the fixed domain login if it exists. Otherwise it builds one
    ''' with a contact, a right in the all-F group (full access in AccessRights) and back-office
    ''' access, then saves it through UpdateUser, so the next call finds it.
    ''' </summary>
    Public Function ConnectToSupportUser() As Tortenix.DataObject.Models.tblUser

        Dim SupportUser = GetUserByDomainLoginID("TortenixSupport")

        If SupportUser IsNot Nothing Then Return SupportUser

        'create a new support user
        SupportUser = New Tortenix.DataObject.Models.tblUser
        SupportUser.tblContact = New Tortenix.DataObject.Models.tblContact

        Dim tblUserRight = New Tortenix.DataObject.Models.tblUserRight
        tblUserRight.UserID = SupportUser.UserID
        tblUserRight.UserGroup = Guid.Parse("FFFFFFFF-FFFF-FFFF-FFFF-FFFFFFFFFFFF")
        SupportUser.tblUserRights.Add(tblUserRight)

        With SupportUser
            .tblContact.FirstName = "Tortenix"
            .tblContact.LastName = "Support"
            .DomainLoginID = "TortenixSupport"
            .AllowBackOfficeAccess = True
        End With

        ' The new user's own ID is recorded as the one making the change.
        Dim UpdateContext As New UpdateContext(SupportUser.UserID, "Create Support User")

        UpdateUser(UpdateContext, SupportUser)


        Return SupportUser

    End Function

    ''' <summary>
    ''' A login containing @ is taken as an email. Any other login is treated as a domain login,
    ''' which the service first maps to an email. Only that email is passed to the final lookup.
    ''' </summary>
    Public Function GetUserByZendevioLogin(ByVal UserLoginID As String, ByVal Password As String, ByRef ZendevioLogInError As String) As Tortenix.DataObject.Models.tblUser


        Dim UserEmail As String = ""

        If UserLoginID.Contains("@") Then
            'Email
            UserEmail = UserLoginID
        Else
            'Windows
            UserEmail = Client.GetUserEmailByDomainLoginID(ConnectionKey, UserLoginID)

        End If


        Dim tblUser As tblUser = Nothing

        tblUser = Client.GetUserByZendevioLogin(ConnectionKey, UserEmail)


        Return tblUser


    End Function

    Public Sub LogInvalidLogIn(ByVal DomainLogIn As String, ByVal ComputerName As String, ByVal ErrorMessage As String)

        Client.LogInvalidLogIn(ConnectionKey, DomainLogIn, ComputerName, ErrorMessage)

    End Sub

#End Region

End Class
