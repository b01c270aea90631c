' Shows and manages the link between a contact record and an external Zendevio directory account
' for the current customer, and adds a ribbon tab with a toggle button. BuildRibbon must run
' first, because every assignment to LiveAccessEnabled updates ribbon tools through m_RibbonTab.
' DisplayDetails stores the contact and, when it carries a Zendevio ID, fetches the account and
' the current customer's association. The toggle button routes to EnableWebAccess, which finds or
' creates the account, ensures an association exists and sends a mail, or to DisableWebAccess,
' which deletes the stored association and clears the contact's ID. Changes are reported through
' Modified and the UserAccessModified event.
Imports System.ServiceModel
Imports Tortenix.Insight
Imports Tortenix.CoreV4
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars


Public Class TortenixUserAccess
    ''' <summary>
    ''' Set by BuildRibbon and read by SetLayout on every LiveAccessEnabled assignment, so it must
    ''' be set before DisplayDetails runs.
    ''' </summary>
    Private m_RibbonTab As Infragistics.Win.UltraWinToolbars.RibbonTab
    Private m_Modified As Boolean = False
    ''' <summary>
    ''' Holds the TortenixProductID passed to DisplayDetails; EnableWebAccessAsync compares it with
    ''' BE and OE to pick the activity type it sends in the mail.
    ''' </summary>
    Private m_UserAccessType As Integer
    Private m_WebLastLoginDate As Date?
    Private m_AppLastLoginDate As Date?

    Public Event UserAccessModified()

    ''' <summary>
    ''' The contact being edited. Its ZendevioContactID is written directly by the enable, disable
    ''' and not-found paths, so the caller sees those changes on the same object.
    ''' </summary>
    Private m_OwnertblContact As Tortenix.DataObject.Models.tblContact
    ''' <summary>
    ''' The association row for the current customer, found by matching CustomerID to the current
    ''' ConnectionKey. DisableWebAccessAsync depends on it being filled.
    ''' </summary>
    Private m_CustomerAssociationModel As Tortenix.Models.CustomerAssociationModel = Nothing
    Private m_ZendevioContactModel As Global.Zendevio.Models.ZendevioContactModel = Nothing
    Private m_LiveAccessEnabled As Boolean = False
    ''' <summary>
    ''' Assigning this always calls SetLayout, even when the value does not change, so the ribbon
    ''' and group box are refreshed on every assignment.
    ''' </summary>
    Private Property LiveAccessEnabled As Boolean
        Get
            Return m_LiveAccessEnabled
        End Get
        Set(value As Boolean)
            m_LiveAccessEnabled = value
            SetLayout(value)
        End Set
    End Property

    Public Property Modified As Boolean
        Get
            Return m_Modified
        End Get
        Set(ByVal value As Boolean)
            m_Modified = value
            ' Only a True assignment raises the event. Resetting to False, as DisplayDetails does,
            ' stays silent.
            If value = True Then
                RaiseEvent UserAccessModified()
            End If
        End Set
    End Property

    Public Sub BuildRibbon(ByVal RibbonTab As Infragistics.Win.UltraWinToolbars.RibbonTab)

        ' The tool keys looked up in SetLayout and RibbonToolClick all start with the same
        ' "UserAccess_" prefix passed here.
        CoreFunctions.MergeRibbon("UserAccess_", RibbonTab, Me.tbUserAccess, 0)
        m_RibbonTab = RibbonTab
    End Sub

    Public Function RibbonToolClick(ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) As Boolean


        ' Returns True only for the enable/disable key, whose action follows the current
        ' LiveAccessEnabled state. Any other key returns False.
        Select Case e.Tool.Key

            Case "UserAccess_EnableDisableWebAccess"

                If Me.LiveAccessEnabled Then
                    Me.DisableWebAccess()
                Else
                    Me.EnableWebAccess()
                End If
                Return True

            Case Else
        End Select
        Return False


    End Function

    Public Function UpdateOK() As Boolean


        ' Returns True unconditionally, so the save prompts in EnableWebAccess and
        ' DisableWebAccess go ahead whenever the user answers yes.
        Return True
    End Function

    Private Sub SetLayout(AccessEnabled As Boolean)

        ' When enabled, the label values come from m_ZendevioContactModel if one is loaded. When
        ' disabled, the labels keep their last text and only the group box is hidden.
        If AccessEnabled = True Then
            Me.gbxZendevio.Visible = True

            m_RibbonTab.Ribbon.ToolbarsManager.Tools("UserAccess_EnableDisableWebAccess").SharedProps.Caption = "Remove Zendevio Account"

            m_RibbonTab.Ribbon.ToolbarsManager.Tools("UserAccess_MailDetails").SharedProps.Enabled = True

            If m_ZendevioContactModel IsNot Nothing Then
                With m_ZendevioContactModel
                    lblSignIn.Text = .EmailSignIn
                    lblDisplayName.Text = .DisplayName
                    lblFirstName.Text = .GivenName
                    lblLastName.Text = .Surname
                    lblPhoneNo.Text = .Landline
                    lblMobile.Text = .Mobile
                    lblAddressLine1.Text = .StreetAddress
                    lblAddressLine2.Text = .Addressline2
                    lblTown.Text = .City
                    lblCounty.Text = .State
                    lblPostCode.Text = .PostalCode
                End With
            End If
        Else
            Me.gbxZendevio.Visible = False

            m_RibbonTab.Ribbon.ToolbarsManager.Tools("UserAccess_EnableDisableWebAccess").SharedProps.Caption = "Associate Zendevio Account"
            m_RibbonTab.Ribbon.ToolbarsManager.Tools("UserAccess_MailDetails").SharedProps.Enabled = False

        End If
    End Sub

    ''' <summary>
    ''' Because this is an Async Sub, the caller regains control at the first Await and cannot wait
    ''' for the lookup or the Modified reset below.
    ''' </summary>
    Public Async Sub DisplayDetails(ByVal UserAccessType As TortenixProductID, ByVal OwnertblContact As Tortenix.DataObject.Models.tblContact)

        m_UserAccessType = UserAccessType
        m_OwnertblContact = OwnertblContact

        Me.lblContactEmail.Text = OwnertblContact.Email
        ' The fetch runs only when the contact has an ID and the User flag is clear in
        ' ContactCategory. For example, a category containing the User bit gives a non-zero And
        ' result, so access is shown as disabled without any server call.
        If m_OwnertblContact.ZendevioContactID.HasValue = True AndAlso (OwnertblContact.ContactCategory And ContactCategoryEnum.User) = 0 Then
            Await GetAndDisplayZendevioDetails()
        Else
            Me.LiveAccessEnabled = False
        End If
        ' Runs only after the awaited lookup finishes, so an event raised inside the lookup comes
        ' before this reset.
        Me.Modified = False
    End Sub

#Region "Zendevio"

    ''' <summary>
    ''' Relies on ZendevioContactID having a value, which DisplayDetails checks before calling. The
    ''' account is fetched first and the association second.
    ''' </summary>
    Private Async Function GetAndDisplayZendevioDetails() As Task

        Dim ZendevioID = m_OwnertblContact.ZendevioContactID
        m_ZendevioContactModel = Nothing
        m_CustomerAssociationModel = Nothing
        ' Resetting state before the awaits hides the group box and sets the "Associate" caption
        ' while the server calls are pending.
        Me.LiveAccessEnabled = False

        Dim ZendevioProxy As New Global.Zendevio.DataProxy.ZendevioADProxy
        Dim ZendevioContactContext = Await ZendevioProxy.GetUserByIDAsync(ZendevioID.Value, Global.Zendevio.Models.ZendevioEnums.ZendevioContactReadEnum.core)

        If ZendevioContactContext.Success = True Then
            If ZendevioContactContext.Model IsNot Nothing Then
                m_ZendevioContactModel = ZendevioContactContext.Model
                ' Fills the labels while the group box is still hidden. It becomes visible only if
                ' a matching association sets LiveAccessEnabled below.
                With m_ZendevioContactModel
                    lblSignIn.Text = .EmailSignIn
                    lblDisplayName.Text = .DisplayName
                    lblFirstName.Text = .GivenName
                    lblLastName.Text = .Surname
                    lblPhoneNo.Text = .Landline
                    lblMobile.Text = .Mobile
                    lblAddressLine1.Text = .StreetAddress
                    lblAddressLine2.Text = .Addressline2
                    lblTown.Text = .City
                    lblCounty.Text = .State
                    lblPostCode.Text = .PostalCode
                End With
            Else
                CoreFunctions.ShowErrorMessage("The associated Zendevio Account no longer exists and so the association will be removed", "Get Zendevio Info")

                m_OwnertblContact.ZendevioContactID = Nothing
                Me.LiveAccessEnabled = False
                RaiseEvent UserAccessModified()
            End If

            ' This runs whether or not the account was found. When it was not, the current
            ' customer's association is deleted instead of enabling access. If no association
            ' matches the current customer, LiveAccessEnabled stays False.
            Dim CustomerAssociationProxy As New DataProxy.CustomerAssociationProxy
            Dim AssociationContext = Await CustomerAssociationProxy.GetCustomerAssociationByZendevioIDAsync(ZendevioID.Value, True)

            If AssociationContext.Success = True Then
                For Each CustomerAssociation In AssociationContext.ModelList
                    If CustomerAssociation.CustomerID = Common.CurrentCustomer.ConnectionKey Then
                        m_CustomerAssociationModel = CustomerAssociation
                        If m_ZendevioContactModel Is Nothing Then
                            m_CustomerAssociationModel.MarkAllAsDeleted()
                            Dim DeleteContext = Await CustomerAssociationProxy.UpdateCustomerAssociationAsync(m_CustomerAssociationModel, False)
                            If DeleteContext.Success = False Then
                                CoreFunctions.ShowErrorMessage(DeleteContext.ErrorContext.Message, "Delete Association")
                            End If
                        Else
                            Me.LiveAccessEnabled = True
                        End If
                        Exit For
                    End If
                Next
            Else
                CoreFunctions.ShowErrorMessage(AssociationContext.ErrorContext.Message, "Get Association")
            End If

        Else
            ' Matching on the error text is the only way this branch tells a missing account from
            ' other failures. For example, a message containing "does not exist" clears the ID,
            ' while any other message is only shown. In both cases no association lookup follows.
            If ZendevioContactContext.ErrorContext.Message.Contains("does not exist") Then
                CoreFunctions.ShowErrorMessage("The associated Zendevio Account no longer exists and so the association will be removed", "Get Zendevio Info")

                m_OwnertblContact.ZendevioContactID = Nothing
                Me.LiveAccessEnabled = False
                RaiseEvent UserAccessModified()
            Else
                CoreFunctions.ShowErrorMessage(ZendevioContactContext.ErrorContext.Message, "Get Zendevio Info")
            End If
        End If

    End Function

    Private Async Sub EnableWebAccess()
        ' A Nothing settings object or an empty server name triggers a fresh load. Only a failed
        ' load stops the enable.
        If Common.curSMTPSettings Is Nothing OrElse Common.curSMTPSettings.SMTPServer = "" Then
            Common.curSMTPSettings = New SMTPSettings
            If Common.curSMTPSettings.GetSettings = False Then
                CoreFunctions.ShowMessage("Please define you SMTP Email Configuration before using this feature", "Enable live access")
                Exit Sub
            End If
        End If

        If Me.Modified = True Then
            Dim Update = CoreFunctions.Question("You need to save the changes to this user before you can enable live access. Would you Like to save?", "User")
            If Update = True Then
                If UpdateOK() = False Then
                    Exit Sub
                End If
            Else
                Exit Sub
            End If
        End If

        ' In VB a Nothing string compares equal to "", so a contact with no email at all is also
        ' stopped here.
        If m_OwnertblContact.Email = "" Then
            CoreFunctions.ShowMessage("This user has no email address set. Please set an email address before enabling live access.", "Enable live access")
            Exit Sub
        End If

        Dim EnableContext = Await EnableWebAccessAsync()

        If EnableContext.Success = False Then
            CoreFunctions.ShowMessage(EnableContext.ErrorContext.Message, "Enable live access")
        Else

            ' Setting Modified to True already raises UserAccessModified, so listeners get the
            ' event twice on success.
            Modified = True
            LiveAccessEnabled = True
            RaiseEvent UserAccessModified()
        End If
    End Sub

    Private Async Function EnableWebAccessAsync() As Task(Of Tortenix.Xperios.Core.ServerReplyContext)

        Dim ContactActivity As ContactActivityTypeEnum
        ' For any product other than BE or OE, ContactActivity keeps the enum's default value.
        If m_UserAccessType = TortenixProductID.BE Then
            ContactActivity = ContactActivityTypeEnum.LiveTeachingAccessEnabled
        ElseIf m_UserAccessType = TortenixProductID.OE Then
            ContactActivity = ContactActivityTypeEnum.LiveOfficeAccessEnabled
        End If

        Dim Context As New Tortenix.Xperios.Core.ServerReplyContext
        Dim ZendevioProxy As New Global.Zendevio.DataProxy.ZendevioADProxy
        Dim NewAccount As Boolean = False
        Dim NewPassword As String = ""
        Dim ZendevioID = m_OwnertblContact.ZendevioContactID
        m_CustomerAssociationModel = Nothing

        ' The lookup uses the label text, which DisplayDetails filled from the contact's Email.
        If ZendevioID Is Nothing Then ' No signin ID saved so get this users Zendevio details before checking if they have an account set up already

            Dim ZendevioContactsListContext = Await ZendevioProxy.GetUserBySignInAsync(lblContactEmail.Text, Global.Zendevio.Models.ZendevioEnums.ZendevioContactReadEnum.Minimal)

            If ZendevioContactsListContext.Success = False Then
                Context.SetError(ZendevioContactsListContext.ErrorContext, "")
                Return Context
            End If

            ' When several accounts match the sign-in, only the first is used. An empty list
            ' leaves ZendevioID Nothing, which leads to account creation below.
            If ZendevioContactsListContext.ModelList.Count > 0 Then
                ZendevioID = ZendevioContactsListContext.ModelList(0).ZendevioID
                m_ZendevioContactModel = ZendevioContactsListContext.ModelList.Item(0)
            End If

        End If

        ' Reached only when neither the stored ID nor the sign-in lookup found an account.
        ' NewAccount and NewPassword are changed only in this branch, so for existing accounts the
        ' mail gets False and an empty password.
        If ZendevioID Is Nothing Then

            ' No signin ID  so create a new account for this user
            NewPassword = CoreFunctions.GeneratePassword(8)

            Dim ptr As New Global.Zendevio.Models.ZendevioContactModel
            With ptr
                .DisplayName = m_OwnertblContact.Email
                .GivenName = m_OwnertblContact.FirstName
                .Surname = m_OwnertblContact.LastName
                .Landline = m_OwnertblContact.LandLine1
                .Mobile = m_OwnertblContact.Mobile1
                .StreetAddress = m_OwnertblContact.AddressLine1
                .Addressline2 = m_OwnertblContact.AddressLine2
                .City = m_OwnertblContact.Town
                .State = m_OwnertblContact.County
                .PostalCode = m_OwnertblContact.PostCode
                .Password = NewPassword
            End With
            With ptr
                .SignInNamesList = New List(Of Global.Zendevio.Models.SignInNames)

                Dim sg As New Global.Zendevio.Models.SignInNames
                sg.Type = "emailAddress"
                sg.Value = lblContactEmail.Text
                .SignInNamesList.Add(sg)

            End With
            ' Only the ID is taken from the server reply. The cached model below is the locally
            ' built one.
            Dim ZendevioContactContext = Await ZendevioProxy.CreateUserAsync(ptr, "www.zendevio.com")
            If ZendevioContactContext.Success = True Then
                ZendevioID = ZendevioContactContext.Model.ZendevioID
                NewAccount = True
            Else
                Context.SetError(ZendevioContactContext.ErrorContext, "")
                Return Context
            End If

            m_ZendevioContactModel = ptr

        End If

        ' The contact gets the ID before the association calls. If a later step fails, it still
        ' holds the ID, while EnableWebAccess leaves LiveAccessEnabled and Modified unchanged.
        m_OwnertblContact.ZendevioContactID = ZendevioID

        ' Make sure a customer assocation exists.
        Dim CustomerProxy As New DataProxy.CustomerProxy
        Context = Await CustomerProxy.EnsureAssociationExistAsync(m_OwnertblContact.ZendevioContactID.Value, Common.CurrentCustomer.ConnectionKey)

        If Context.Success = False Then
            Return Context
        End If

        Dim AssociationProxy As New DataProxy.CustomerAssociationProxy
        ' This reloads the association so DisableWebAccessAsync has a row to delete. If no row
        ' matches the current customer, m_CustomerAssociationModel stays Nothing.
        Dim AssociationContext = Await AssociationProxy.GetCustomerAssociationByZendevioIDAsync(ZendevioID.Value, True)

        If AssociationContext.Success Then
            For Each CustomerAssociation In AssociationContext.ModelList
                If CustomerAssociation.CustomerID = Common.CurrentCustomer.ConnectionKey Then
                    m_CustomerAssociationModel = CustomerAssociation
                    Exit For
                End If
            Next
        Else
            Return AssociationContext.ToServerReplyContext
        End If

        Dim mail = New Tortenix.CoreV4.Mail
        Dim Success = mail.SendLiveAccessMail(Common.curSMTPSettings.SMTPUserEmail, m_OwnertblContact.Email, Common.CurrenttblUser.tblContact.ContactID, m_OwnertblContact.ContactID, m_UserAccessType, ContactActivity, NewAccount, m_OwnertblContact.FirstName, Common.CurrenttblUser.tblContact.FirstName, Common.CurrenttblUser.tblContact.LastName, CInt(Common.CurrentCustomer.CustomerNo.ToString), Tortenix.CoreV4.Common.curConfiguration.BusinessName, NewPassword)

        ' On reaching this point the returned context is the one from EnsureAssociationExistAsync,
        ' so only the earlier steps decide Success.
        Return Context

    End Function

    Private Async Sub DisableWebAccess()

        Dim Result = CoreFunctions.Prompt("This will remove the Zendevio Account from this Contact (Allowing you to assign it elsewhere), it will also disable any Live Access - Would you like to continue?", "Remove Zendevio Account", MessageBoxButtons.YesNo)

        ' Only an explicit No cancels. Any other result continues to the save check.
        If Result = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        If Me.Modified = True Then
            Dim Update = CoreFunctions.Question("You need to save the changes to this user before you can disable live access. Would you Like to save?", "User")
            If Update = True Then
                If UpdateOK() = False Then
                    Exit Sub
                End If
            Else
                Exit Sub
            End If
        End If

        Dim Context = Await DisableWebAccessAsync()

        ' The Zendevio ID is cleared only after the association update succeeds. On failure, the
        ' link stays intact.
        If Context.Success = True Then
            LiveAccessEnabled = False

            ' Clear the Zendevio ID. As this allows associations to be removed & re-added with diff zendevio ID's
            m_OwnertblContact.ZendevioContactID = Nothing

            Modified = True
            RaiseEvent UserAccessModified()
        Else
            CoreFunctions.ShowMessage(Context.ErrorContext.Message, "Disable live access")
        End If

    End Sub

    Private Async Function DisableWebAccessAsync() As Task(Of Tortenix.Xperios.Core.ServerReplyContext)

        Dim Proxy As New DataProxy.CustomerAssociationProxy
        ' Requires m_CustomerAssociationModel to have been set by GetAndDisplayZendevioDetails or
        ' EnableWebAccessAsync. If neither found an association for the current customer, it is
        ' Nothing and this line throws.
        m_CustomerAssociationModel.MarkAsDeleted()
        ' This path uses MarkAsDeleted with True, whereas the not-found path in
        ' GetAndDisplayZendevioDetails uses MarkAllAsDeleted with False.
        Dim Context = Await Proxy.UpdateCustomerAssociationAsync(m_CustomerAssociationModel, True)

        Return Context

    End Function

#End Region

End Class
