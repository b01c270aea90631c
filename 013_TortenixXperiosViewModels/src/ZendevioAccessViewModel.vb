' Drives the screen that links a contact record to an account on the Zendevio portal. It finds an
' existing account by the contact's email, associates or de-associates it, creates one, resets its
' password, sign-in or MFA, toggles its roles and sends invitation emails. LoadAsync sets the
' starting state from either a linked account model or a portal lookup, and that state lives in
' DisplayMode plus two flags that say whether the email's account is free or already linked to
' another contact. The toolbar items from DefineMenuToolBar ask ShowToolBarTool for their
' visibility against that state, and ProcessCommandAsync runs the chosen command. Most commands
' only switch DisplayMode, and the ZendevioSave command then lets PerformSaveAsync do the portal
' work for the current mode.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' Each instance serves one contact at a time, and LoadAsync replaces all of its link state, so the
''' same instance can be reloaded for another contact.
''' </summary>
Public Class ZendevioAccessViewModel
    Inherits UpdateableViewModel

#Region "Properties"

    ''' <summary>
    ''' The portal account currently shown. LoadAsync sets it from the linked model or a matching
    ''' lookup result, CreateZendevio sets it to a proposed unsaved model, and the AddRecord save
    ''' sets it to the created account. It is Nothing when no account is linked or matched.
    ''' </summary>
    Private m_ZendevioContactViewModel As ZendevioContactViewModel
    Public Property ZendevioContactViewModel As ZendevioContactViewModel
        Get
            Return m_ZendevioContactViewModel
        End Get
        Set(value As ZendevioContactViewModel)
            ' Notification is raised only when ChangePropertyValue returns True, so assigning the
            ' same instance again raises nothing.
            If ChangePropertyValue(m_ZendevioContactViewModel, value, "") Then
                RaisePropertyChanged(NameOf(ZendevioContactViewModel))
            End If
        End Set
    End Property


    ''' <summary>
    ''' Raises no notification and defaults to False. While it is False, ShowToolBarTool returns
    ''' Nothing for every key, so the host must set it before any tool can show.
    ''' </summary>
    Public Property DisplayMenu As Boolean


    ''' <summary>
    ''' Starts as ViewRecord until LoadAsync picks EmptyRecord or ViewRecord. PerformSaveAsync and
    ''' ShowToolBarTool both branch on this value.
    ''' </summary>
    Private m_DisplayMode As DisplayModeEnum = DisplayModeEnum.ViewRecord
    Public Property DisplayMode As DisplayModeEnum
        Get
            Return m_DisplayMode
        End Get
        Set(value As DisplayModeEnum)
            If ChangePropertyValue(m_DisplayMode, value, "") Then
                RaisePropertyChanged(NameOf(DisplayMode))
            End If
            ' The refresh runs on every assignment, changed or not, and goes through the contact's
            ' coordinator. It is skipped while ContactViewModel is Nothing, and inside LoadAsync
            ' it still reaches the previously loaded contact because the new one is assigned
            ' afterwards.
            ContactViewModel?.ToolbarCoordinator.RefreshToolbarOnce()
        End Set
    End Property

    Private m_ContactViewModel As ContactViewModel
    Public Property ContactViewModel As ContactViewModel
        Get
            Return m_ContactViewModel
        End Get
        Set(value As ContactViewModel)
            ' ShowMissingEmail and ShowCreate read this contact's Email, so they are re-raised
            ' when the contact instance changes. An edit of Email on the same instance raises
            ' nothing here.
            If ChangePropertyValue(m_ContactViewModel, value, "") Then
                RaisePropertyChanged(NameOf(ContactViewModel))
                RaisePropertyChanged(NameOf(ShowMissingEmail))
                RaisePropertyChanged(NameOf(ShowCreate))
            End If
        End Set
    End Property


    ''' <summary>
    ''' Set True by LoadAsync only when the email's account is found linked to another contact. It
    ''' is a plain flag and raises no notification.
    ''' </summary>
    Public Property AssociatedContactModelLoaded As Boolean = False

    Private m_AssociatedContactModel As LKContactModel
    Public Property AssociatedContactModel As LKContactModel
        Get
            Return m_AssociatedContactModel
        End Get
        Set(value As LKContactModel)
            ' Changing the associated contact re-raises the two text properties that are built
            ' from it.
            If ChangePropertyValue(m_AssociatedContactModel, value, "") Then
                RaisePropertyChanged(NameOf(AssociatedContactModel))
                RaisePropertyChanged(NameOf(AssociatedContactName))
                RaisePropertyChanged(NameOf(AssociatedAddressLine))
            End If
        End Set
    End Property

    Public ReadOnly Property AssociatedContactName As String
        Get
            ' Joins first and last name with one space, so two empty names give a single space.
            ' With no associated contact it returns an empty string.
            If Not AssociatedContactModel Is Nothing Then
                Return $"{AssociatedContactModel.FirstName} {AssociatedContactModel.LastName}"
            Else
                Return ""
            End If
        End Get
    End Property

    Public ReadOnly Property AssociatedAddressLine As String
        Get
            ' Builds one line per non-empty part, in the order AddressLine1, AddressLine2, Town,
            ' County, PostCode, joined by vbCrLf. Example: '1 High St', '', 'Leeds', '', 'LS1'
            ' gives '1 High St' CrLf 'Leeds' CrLf 'LS1'. Only AddressLine1 is added without a
            ' leading vbCrLf, so when it is empty the text starts with a line break.
            Dim vtext As String = ""
            If Not AssociatedContactModel Is Nothing Then
                If AssociatedContactModel.AddressLine1 <> "" Then
                    vtext = AssociatedContactModel.AddressLine1
                End If
                If AssociatedContactModel.AddressLine2 <> "" Then
                    vtext = $"{vtext}{vbCrLf}{AssociatedContactModel.AddressLine2}"
                End If
                If AssociatedContactModel.Town <> "" Then
                    vtext = $"{vtext}{vbCrLf}{AssociatedContactModel.Town}"
                End If
                If AssociatedContactModel.County <> "" Then
                    vtext = $"{vtext}{vbCrLf}{AssociatedContactModel.County}"
                End If
                If AssociatedContactModel.PostCode <> "" Then
                    vtext = $"{vtext}{vbCrLf}{AssociatedContactModel.PostCode}"
                End If
            End If
            Return vtext
        End Get
    End Property

    ''' <summary>
    ''' Set by LoadAsync when the email's account exists and no contact is linked to it, and also by
    ''' the DeAssociate save. The two Show flags and a non-empty email together decide which panel
    ''' shows and which of Associate, Invite and CreateZendevio appear.
    ''' </summary>
    Private m_ShowZendevioAccountExists As Boolean = False
    Public Property ShowZendevioAccountExists As Boolean
        Get
            Return m_ShowZendevioAccountExists
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_ShowZendevioAccountExists, value, "") Then
                RaisePropertyChanged(NameOf(ShowZendevioAccountExists))
                RaisePropertyChanged(NameOf(ShowMissingEmail))
                RaisePropertyChanged(NameOf(ShowCreate))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Set by LoadAsync when the email's account is already linked to another contact, whose
    ''' details are then held in AssociatedContactModel.
    ''' </summary>
    Private m_ShowZendevioAccountExistsButInUse As Boolean
    Public Property ShowZendevioAccountExistsButInUse As Boolean
        Get
            Return m_ShowZendevioAccountExistsButInUse
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_ShowZendevioAccountExistsButInUse, value, "") Then
                RaisePropertyChanged(NameOf(ShowZendevioAccountExistsButInUse))
                RaisePropertyChanged(NameOf(ShowMissingEmail))
                RaisePropertyChanged(NameOf(ShowCreate))
            End If
        End Set
    End Property

    Public ReadOnly Property ShowMissingEmail As Boolean
        Get
            Return If(ShowZendevioAccountExists = False And ShowZendevioAccountExistsButInUse = False,
                                        If(ContactViewModel Is Nothing, True, ContactViewModel.Email = ""), False)
        End Get
    End Property

    Public ReadOnly Property ShowCreate As Boolean
        Get
            ' With both flags False this is always the opposite of ShowMissingEmail, including
            ' when ContactViewModel is Nothing. With either flag True both properties are False.
            Return If(ShowZendevioAccountExists = False And ShowZendevioAccountExistsButInUse = False,
                                If(ContactViewModel Is Nothing, False, ContactViewModel.Email <> ""), False)
        End Get
    End Property

#Region "Language Variables"

    ''' <summary>
    ''' Each label reads its text from XperiosLanguage under a key equal to the property's own name,
    ''' with the English text as the fallback, so renaming a property changes the key it is looked
    ''' up by.
    ''' </summary>
    Public ReadOnly Property NewSigninEmail_Label As String
        Get
            Return XperiosLanguage.GetLanguageString(NameOf(NewSigninEmail_Label), "New Sign In Email")
        End Get
    End Property
    Public ReadOnly Property NoZendevioAccount_Label As String
        Get
            Return XperiosLanguage.GetLanguageString(NameOf(NoZendevioAccount_Label), "No Zendevio Account Associated")
        End Get
    End Property

    Public ReadOnly Property Invite_Label As String
        Get
            Return XperiosLanguage.GetLanguageString(NameOf(Invite_Label), $"A Zendevio Account for this contacts email does exists.  Click Associate to link the account or click the Invite button to send an email to this contact allowing them to associate their account with this contact record")
        End Get
    End Property


    Public ReadOnly Property AssociatedAlready_Label As String
        Get
            Return XperiosLanguage.GetLanguageString(NameOf(AssociatedAlready_Label), $"A Zendevio Account for this contacts email does exists but it is associated with a different Contact with the following details.")
        End Get
    End Property

    Public ReadOnly Property MergedContact_Label As String
        Get
            Return XperiosLanguage.GetLanguageString(NameOf(MergedContact_Label), $"If this is the same person you should amend the details so that the contacts are automatically merged.")
        End Get
    End Property

    Public ReadOnly Property DifferentPerson_Label As String
        Get
            Return XperiosLanguage.GetLanguageString(NameOf(DifferentPerson_Label), $"If it is a different person then they will require a unique email.")
        End Get
    End Property

    Public ReadOnly Property Deassociate_Label As String
        Get
            Return XperiosLanguage.GetLanguageString(NameOf(Deassociate_Label), $"If this contact is the one that should be associated to the Zendevio Account you will need to first de-associate it from the other contact")
        End Get
    End Property

    Public ReadOnly Property EmailNotHeld_Label As String
        Get
            Return XperiosLanguage.GetLanguageString(NameOf(EmailNotHeld_Label), $"An Email address is not held.  You will need to add an email address before you can associate the contact with a Zendevio Account ")
        End Get
    End Property

    Public ReadOnly Property ZendevioInvite_Label As String
        Get
            Return XperiosLanguage.GetLanguageString(NameOf(ZendevioInvite_Label), $"A Zendevio Account for this contacts email does not exists. Click the Invite button to send out an Invitation for this contact to create an account and associate it with you (Recommended)")
        End Get
    End Property
    Public ReadOnly Property ZendevioCreate_Label As String
        Get
            Return XperiosLanguage.GetLanguageString(NameOf(ZendevioCreate_Label), $"Alternativly click the CREATE button to create a new Zendevio account for the Contact. This will send an email informing the contact that you created an account but you will also need to send an invite in order for the Contact to associate their Zendevio Account with this contact record.")
        End Get
    End Property

    Public ReadOnly Property ZendevioSave_Label As String
        Get
            Return XperiosLanguage.GetLanguageString(NameOf(ZendevioSave_Label), $"When you click the Create button the system will display the proposed Zendevio account details.  If you are happy with the details click the Save Zendevio Details button to save the account and send the details to the Contact")
        End Get
    End Property
    Public ReadOnly Property ResetPassword_Label As String
        Get
            Return XperiosLanguage.GetLanguageString(NameOf(ResetPassword_Label), $"Click the Save Icon to reset the password, please forward this password to the user using a secure method.  The user will be advised to change this password when they sign in")
        End Get
    End Property
    Public ReadOnly Property ExistingSignIn_Label As String
        Get
            Return XperiosLanguage.GetLanguageString(NameOf(ExistingSignIn_Label), $"Existing Sign In")
        End Get
    End Property

    Public ReadOnly Property ResetSignIn_label As String
        Get
            Return XperiosLanguage.GetLanguageString(NameOf(ResetSignIn_label), $"Click the Save Icon to reset the Sign In to this and send the user an email to the new address.")
        End Get
    End Property

    Public ReadOnly Property DeassociateAccount_Label As String
        Get
            Return XperiosLanguage.GetLanguageString(NameOf(DeassociateAccount_Label), $"Click the Save Icon to de-associate this Zendevio account from this contact")
        End Get
    End Property

    Public ReadOnly Property Email_Label As String
        Get
            ' Unlike the other labels, the key is the literal Email rather than the property name,
            ' so this label uses the same entry as any other lookup of that key.
            Return XperiosLanguage.GetLanguageString("Email", $"Email")
        End Get
    End Property

#End Region


#End Region


    ''' <summary>
    ''' InitialiseViewModel runs last, after the root, parent and ComplexViewModel are already in
    ''' place.
    ''' </summary>
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel)
        Me.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = False
        Me.InitialiseViewModel()
    End Sub


    ''' <summary>
    ''' Adds eleven items, each with a visibility lambda that calls ShowToolBarTool with its own
    ''' key. Visibility is therefore worked out again from the current state each time the lambda
    ''' runs rather than fixed here. The keys are the same strings ProcessCommandAsync switches on.
    ''' </summary>
    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)
        Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "ZendevioSave", .ToolBarToolTip = $"Save Zendevio Changes", .ButtonPath = "SaveRecord", .ToolBarItemVisibleAction = Function() ShowToolBarTool("ZendevioSave")})
        Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "ZendevioView", .ToolBarToolTip = $"View Zendevio Details", .ButtonPath = "ViewRecord", .ToolBarItemVisibleAction = Function() ShowToolBarTool("ZendevioView")})
        Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "ResetPassword", .ToolBarToolTip = $"Reset Zendevio Account Password", .ButtonPath = "Password", .ToolBarItemVisibleAction = Function() ShowToolBarTool("ResetPassword")})
        Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "ChangeSignIn", .ToolBarToolTip = $"Change Zendevio Account Sign In", .ButtonPath = "SignIn", .ToolBarItemVisibleAction = Function() ShowToolBarTool("ChangeSignIn")})
        Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "ResetMFA", .ToolBarToolTip = $"Reset MFA Telephone Number", .ButtonPath = "ResetMFA", .ToolBarItemVisibleAction = Function() ShowToolBarTool("ResetMFA")})

        Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Associate", .ToolBarToolTip = $"Associate this Zendevio account with this Contact", .ButtonPath = "AssociateZendevio", .ToolBarItemVisibleAction = Function() ShowToolBarTool("Associate")})
        Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "DeAssociate", .ToolBarToolTip = $"De-Associate this Zendevio account from this Contact", .ButtonPath = "DeAssociateZendevio", .ToolBarItemVisibleAction = Function() ShowToolBarTool("DeAssociate")})
        Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Invite", .ToolBarToolTip = $"Invite the Zendevio Member with this email to associate their accouunt", .ButtonPath = "InviteZendevio", .ToolBarItemVisibleAction = Function() ShowToolBarTool("Invite")})
        Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "CreateZendevio", .ToolBarToolTip = $"Create a Zendevio Account And Associate to this Contact", .ButtonPath = "Zendevio", .ToolBarItemVisibleAction = Function() ShowToolBarTool("CreateZendevio")})

        Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "ZendevioAdministrator", .ToolBarToolTip = "Make or remove the Zendevio Account as a Zendevio Adminstrator", .ButtonPath = "ZendevioAdministrator", .ToolBarItemVisibleAction = Function() ShowToolBarTool("ZendevioAdministrator")})
        Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "TortenixTranslator", .ToolBarToolTip = "Make or remove the Zendevio Account as a Tortenix Translator", .ButtonPath = "TortenixTranslator", .ToolBarItemVisibleAction = Function() ShowToolBarTool("TortenixTranslator")})

        Return ToolBarItems
    End Function


    ''' <summary>
    ''' Returns Nothing, not False, for an unknown key and for every key while DisplayMenu is False.
    ''' </summary>
    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?
        If DisplayMenu = False Then Return Nothing

        Select Case ToolBarItemKey
            ' Save shows whenever Modified is set or the screen is in a working mode. Example:
            ' after CreateZendevio the mode is AddRecord, so it shows, while in ViewRecord with
            ' Modified False it hides.
            Case "ZendevioSave" : Return Modified = True Or (DisplayMode <> DisplayModeEnum.ViewRecord AndAlso DisplayMode <> DisplayModeEnum.EmptyRecord)
            ' ZendevioView acts as a cancel and shows in exactly the working modes: AddRecord,
            ' ResetPassword, ChangeSignIn and DeAssociate.
            Case "ZendevioView" : Return DisplayMode <> DisplayModeEnum.ViewRecord AndAlso DisplayMode <> DisplayModeEnum.EmptyRecord
            ' ResetPassword and ChangeSignIn need an account created as LocalAccount and not
            ' flagged IsAdded, plus a contact that already holds a ZendevioContactID. Each hides
            ' while its own mode is active.
            Case "ResetPassword" : Return DisplayMode <> DisplayModeEnum.ResetPassword AndAlso ZendevioContactViewModel IsNot Nothing AndAlso ZendevioContactViewModel.CreationType = "LocalAccount" AndAlso Not ZendevioContactViewModel.ZendevioContactModel.IsAdded AndAlso ContactViewModel.ZendevioContactID.HasValue
            Case "ChangeSignIn" : Return DisplayMode <> DisplayModeEnum.ChangeSignIn AndAlso ZendevioContactViewModel IsNot Nothing AndAlso ZendevioContactViewModel.CreationType = "LocalAccount" AndAlso ContactViewModel.ZendevioContactID.HasValue AndAlso Not ZendevioContactViewModel.ZendevioContactModel.IsAdded
            ' ResetMFA has no mode of its own. It shares ChangeSignIn's conditions and so also
            ' hides in ChangeSignIn mode.
            Case "ResetMFA" : Return DisplayMode <> DisplayModeEnum.ChangeSignIn AndAlso ZendevioContactViewModel IsNot Nothing AndAlso ZendevioContactViewModel.CreationType = "LocalAccount" AndAlso ContactViewModel.ZendevioContactID.HasValue AndAlso Not ZendevioContactViewModel.ZendevioContactModel.IsAdded
            ' DeAssociate needs only a shown account and a linked ID, whatever the account's
            ' creation type.
            Case "DeAssociate" : Return DisplayMode <> DisplayModeEnum.DeAssociate AndAlso ZendevioContactViewModel IsNot Nothing AndAlso ContactViewModel.ZendevioContactID.HasValue
            ' Associate and Invite show only in EmptyRecord. Example: LoadAsync finds a free
            ' account for the email, leaving EmptyRecord with ShowZendevioAccountExists True, so
            ' Associate and Invite show and CreateZendevio, which needs both flags False, does
            ' not.
            Case "Associate" : Return DisplayMode = DisplayModeEnum.EmptyRecord AndAlso ShowZendevioAccountExists
            ' Invite is also offered when no account exists for the email, but not when the
            ' account is linked to another contact.
            Case "Invite" : Return DisplayMode = DisplayModeEnum.EmptyRecord AndAlso ContactViewModel IsNot Nothing AndAlso ContactViewModel.Email <> "" AndAlso Not ShowZendevioAccountExistsButInUse
            ' CreateZendevio also requires that the contact holds no link yet, and it allows
            ' ViewRecord as well as EmptyRecord.
            Case "CreateZendevio" : Return (DisplayMode = DisplayModeEnum.ViewRecord Or DisplayMode = DisplayModeEnum.EmptyRecord) AndAlso ContactViewModel IsNot Nothing AndAlso ContactViewModel.Email <> "" AndAlso ShowZendevioAccountExists = False AndAlso ShowZendevioAccountExistsButInUse = False AndAlso ContactViewModel.ZendevioContactID Is Nothing
            ' The role toggles show only in ViewRecord on the master database, and their clicks
            ' save at once through PerformSaveAsync's ViewRecord branch.
            Case "ZendevioAdministrator" : Return DisplayMode = DisplayModeEnum.ViewRecord AndAlso ZendevioContactViewModel IsNot Nothing AndAlso XperiosViewModel.CurrentCustomerModel.IsMasterDatabase = True AndAlso Not ZendevioContactViewModel.ZendevioContactModel.IsAdded
            Case "TortenixTranslator" : Return DisplayMode = DisplayModeEnum.ViewRecord AndAlso ZendevioContactViewModel IsNot Nothing AndAlso XperiosViewModel.CurrentCustomerModel.IsMasterDatabase = True AndAlso Not ZendevioContactViewModel.ZendevioContactModel.IsAdded
            Case Else : Return Nothing
        End Select

    End Function


    ''' <summary>
    ''' Only the two role keys get an alternative tip, and only while the role is held. In every
    ''' other case, including a role not held, the base class tip is returned.
    ''' </summary>
    Public Overrides Function UserDefinedToolTip(PropertyName As String) As String
        Select Case PropertyName
            Case "ZendevioAdministrator"
                If Not ZendevioContactViewModel Is Nothing AndAlso ZendevioContactViewModel.ZendevioRole_Administrator = True Then
                    Return XperiosLanguage.GetLanguageString("ZendevioAdministratorRemove_ToolTip", "Remove this Zendevio Account as a Zendevio Administrator")
                End If
            Case "TortenixTranslator"
                If Not ZendevioContactViewModel Is Nothing AndAlso ZendevioContactViewModel.ZendevioRole_Translator = True Then
                    Return XperiosLanguage.GetLanguageString("ZendevioTranslatorRemove_ToolTip", "Remove this Zendevio Account as a Tortenix Translator")
                End If
        End Select
        Return MyBase.UserDefinedToolTip(PropertyName)
    End Function


    ''' <summary>
    ''' With no model, the contact's email is looked up on the portal. Either the account is linked
    ''' to another contact, or it is free to associate, or there is no account. A failed proxy call
    ''' returns early, which skips assigning ContactViewModel, the toolbar refresh and the Modified
    ''' reset. ContactViewModel must not be Nothing when ZendevioContactModel is Nothing.
    ''' </summary>
    Public Async Function LoadAsync(ZendevioContactModel As ZendevioContactModel, ContactViewModel As ContactViewModel) As Task(Of ServerReplyContext)
        ' Returned unchanged on the success path; failures return the failing proxy's reply
        ' instead.
        Dim vReply As New ServerReplyContext
        ' Clearing all link state first means a reload never keeps flags or an account from the
        ' previous contact. These setters raise their notifications as they go.
        AssociatedContactModelLoaded = False
        ShowZendevioAccountExists = False
        ShowZendevioAccountExistsButInUse = False
        ZendevioContactViewModel = Nothing
        If ZendevioContactModel Is Nothing Then
            DisplayMode = DisplayModeEnum.EmptyRecord

            ' With no email nothing is looked up, so both flags stay False and ShowMissingEmail
            ' becomes True once the contact is assigned.
            If ContactViewModel.Email <> "" Then
                ' Returning from inside the Using block still disposes the proxy.
                Using vProxy As New ZendevioADMgrProxy
                Dim vZendevioReply = Await vProxy.GetZendevioContactModelBySignInAsync(ContactViewModel.Email)
                If vZendevioReply.Success = False Then
                    Return vZendevioReply.ToServerReplyContext
                ElseIf vZendevioReply.ModelList.Count > 0 Then
                    ' Only the first returned account's ZendevioID is checked for a linked
                    ' contact. When one is found, no ZendevioContactViewModel is set and the
                    ' screen shows that other contact's details instead.
                    Dim vReply2 = Await (New ContactProxy).ContactLookupByZendevioContactIDAsync(vZendevioReply.ModelList(0).ZendevioID)
                    If vReply2.Success = False Then
                        Return vReply2.ToServerReplyContext
                    ElseIf vReply2.ModelList.Count > 0 Then
                        AssociatedContactModelLoaded = True
                        AssociatedContactModel = vReply2.ModelList(0)
                        ShowZendevioAccountExistsButInUse = True
                    Else
                        ShowZendevioAccountExists = True
                        ' Exit For at 344 leaves only the identities loop, so the outer loop goes
                        ' on to later accounts and a later match replaces the
                        ' ZendevioContactViewModel set here. Exit For at 339 ends the whole
                        ' search.
                        For Each vZendevioContactModel In vZendevioReply.ModelList
                            ' An account matches on its main Email or any of its OtherEmails.
                            ' Failing those, it matches on an identity whose IssuerAssignedId
                            ' equals the email.
                            If vZendevioContactModel.Email = ContactViewModel.Email OrElse vZendevioContactModel.OtherEmails.Contains(ContactViewModel.Email) Then
                                ZendevioContactViewModel = New ZendevioContactViewModel With {.ItemModelBase = vZendevioContactModel}
                                Exit For
                            Else
                                For Each vIdentityModel In vZendevioContactModel.Identities
                                    If vIdentityModel.IssuerAssignedId = ContactViewModel.Email Then
                                        ZendevioContactViewModel = New ZendevioContactViewModel With {.ItemModelBase = vZendevioContactModel}
                                        Exit For
                                    End If
                                Next
                            End If
                        Next
                    End If
                End If
                End Using
            End If
        Else
            ' A model passed in means the contact is already linked, so no lookup is made and both
            ' flags stay False.
            DisplayMode = DisplayModeEnum.ViewRecord
            ZendevioContactViewModel = New ZendevioContactViewModel With {.ItemModelBase = ZendevioContactModel}
        End If
        ' Assigned after DisplayMode, so the DisplayMode setter's refresh reached the prior
        ' contact. The refresh below covers the new state.
        Me.ContactViewModel = ContactViewModel

        Me.ToolbarCoordinator.RefreshToolbarOnce()

        ' Cleared last so the freshly loaded state starts unmodified, whatever the assignments
        ' above did to Modified.
        Me.Modified = False

        Return vReply
    End Function


    ''' <summary>
    ''' Runs the portal work for the current DisplayMode. It is called by ZendevioSave and, after a
    ''' role flip, by the two role commands. EmptyRecord has no case and does nothing.
    ''' </summary>
    Private Async Function PerformSaveAsync() As Task

        Select Case DisplayMode
            Case DisplayModeEnum.ResetPassword
                Using vProxy As New ZendevioADMgrProxy
                    ' Sends the password that was generated when ResetPassword mode was entered.
                    Dim vReply = Await vProxy.ResetZendevioContactPasswordAsync(ZendevioContactViewModel.ZendevioID, ZendevioContactViewModel.Password, True)
                    If vReply.Success = False Then
                        DisplayErrorMessage("Reset Password", vReply.ErrorContext.Message, True)
                    End If
                    ' Returns to ViewRecord and clears Modified even when the reset failed, so a
                    ' retry starts again from the ResetPassword command with a new password.
                    DisplayMode = DisplayModeEnum.ViewRecord
                    Modified = False
                End Using

            Case DisplayModeEnum.ChangeSignIn
                Using vProxy As New ZendevioADMgrProxy
                    ' The new sign-in is refused if any account already uses it. Exiting here
                    ' leaves ChangeSignIn mode and Modified as they were, so the user can correct
                    ' the address and save again.
                    Dim vReply1 = Await vProxy.GetZendevioContactModelBySignInAsync(ZendevioContactViewModel.NewSignInEmail)
                    If vReply1.Success = False Then
                        DisplayErrorMessage("Get User", "Cannot connect to Zendevio - Please Try Later " & vReply1.ErrorContext.Message, True)
                        Exit Function
                    ElseIf vReply1.ModelList.Count > 0 Then
                        DisplayErrorMessage("Get User", $"This Sign In is already in use by {vReply1.ModelList(0).GivenName} {vReply1.ModelList(0).Surname}", True)
                        Exit Function
                    End If
                    Dim vReply2 = Await vProxy.UpdateZendevioContactSignInAsync(ZendevioContactViewModel.ZendevioID, ZendevioContactViewModel.NewSignInEmail)
                    If vReply2.Success = False Then
                        DisplayErrorMessage("Reset Password", vReply2.ErrorContext.Message, True)
                    Else
                        ' The account is fetched again after the update so the shown model carries
                        ' the server's copy after the sign-in change.
                        Dim vReply3 = Await vProxy.GetZendevioContactModelByIDAsync(ZendevioContactViewModel.ZendevioID)
                        If vReply3.Success Then
                            ZendevioContactViewModel.ItemModelBase = vReply3.Model
                            ' An empty property name tells bindings that every property of this
                            ' view model may have changed.
                            RaisePropertyChanged("")
                        Else
                            DisplayErrorMessage("Error Get User", vReply3.ErrorContext.Message, True)
                        End If

                    End If
                    ' Reached on update failure as well, so ChangeSignIn mode is left either way.
                    DisplayMode = DisplayModeEnum.ViewRecord
                    Modified = False
                End Using

            ' No portal call is made. Only the contact's link fields are cleared and the account
            ' itself stays. Setting ShowZendevioAccountExists offers Associate again, which
            ' requires EmptyRecord and this flag.
            Case DisplayModeEnum.DeAssociate
                ContactViewModel.ZendevioContactID = Nothing
                ContactViewModel.ZendevioContactModel = Nothing
                DisplayMode = DisplayModeEnum.EmptyRecord
                ShowZendevioAccountExists = True
                Modified = False

            Case DisplayModeEnum.AddRecord
                Using vProxy As New ZendevioADMgrProxy
                    ' The sign-in is checked again at save time because an account may have taken
                    ' the email after CreateZendevio checked it. Exiting here leaves the screen in
                    ' AddRecord with Modified still set, so the user can retry.
                    Dim vReply1 = Await vProxy.GetZendevioContactModelBySignInAsync(ZendevioContactViewModel.EmailSignIn)
                    If vReply1.Success = False Then
                        DisplayErrorMessage("Get User", "Cannot connect to Zendevio - Please Try Later " & vReply1.ErrorContext.Message, True)
                        Exit Function
                    ElseIf vReply1.ModelList.Count > 0 Then
                        DisplayErrorMessage("Get User", $"This Sign In is already in use by {vReply1.ModelList(0).GivenName} {vReply1.ModelList(0).Surname}", True)
                        Exit Function
                    End If
                    ' This is the model CreateZendevio assigned to the contact. The portal account
                    ' is created only here.
                    Dim vReply2 = Await vProxy.CreateZendevioContactModelAsync(ContactViewModel.ZendevioContactModel)
                    ' On a failed create the screen stays in AddRecord with Modified set, so the
                    ' proposed details can be saved again.
                    If vReply2.Success = False Then
                        DisplayErrorMessage("Create Zendevio Account", vReply2.ErrorContext.Message, True)
                    Else
                        ' The server's model replaces the proposed one, so the shown account and
                        ' the contact both carry the ZendevioID the portal assigned in place of
                        ' Guid.Empty.
                        ZendevioContactViewModel = New ZendevioContactViewModel With {.ItemModelBase = vReply2.Model}
                        ContactViewModel.ZendevioContactModel = vReply2.Model
                        ContactViewModel.ZendevioContactID = vReply2.Model.ZendevioID

                        ' Runs only after the account and the contact's link fields are set. An
                        ' invite failure shows its own message but does not stop the switch to
                        ' ViewRecord.
                        Await SendContactInviteEmailAsync()

                        DisplayMode = DisplayModeEnum.ViewRecord
                        Modified = False
                    End If
                End Using

            Case DisplayModeEnum.ViewRecord
                Using vProxy As New ZendevioADMgrProxy
                    ' ViewRecord saves push the whole shown model, which is how the role flips
                    ' reach the portal. DisplayMode and Modified are left as they are.
                    Dim vReply = Await vProxy.UpdateZendevioContactModelAsync(ZendevioContactViewModel.ZendevioContactModel)
                    If vReply.Success = False Then
                        DisplayErrorMessage("Update Zendevio Account", vReply.ErrorContext.Message, True)
                    End If
                End Using

        End Select


    End Function


    ''' <summary>
    ''' Each handled case returns a True reply, even when a proxy call inside it failed and showed
    ''' its own message. An unknown command falls through to a False reply with no message, and any
    ''' exception is reported under the command's name and also gives False.
    ''' </summary>
    Public Overrides Async Function ProcessCommandAsync(ByVal Param As Object) As Task(Of CommandReplyContext)
        Try
            Select Case CStr(Param)
                Case "ZendevioSave"
                    Await PerformSaveAsync()
                    Return New CommandReplyContext(True)
                Case "ZendevioView"
                    ' Leaves the working mode without saving: ViewRecord if the contact holds a
                    ' link, otherwise EmptyRecord. Values already changed in memory, such as a
                    ' generated password, are not reverted by this command.
                    DisplayMode = If(ContactViewModel.ZendevioContactID.HasValue, DisplayModeEnum.ViewRecord, DisplayModeEnum.EmptyRecord)
                    Modified = False
                    Return New CommandReplyContext(True)
                Case "ResetPassword"
                    ' The password is generated on entering the mode so the screen can show it.
                    ' The portal reset happens only when ZendevioSave runs.
                    ZendevioContactViewModel.Password = CoreFunctions.GeneratePassword(8)
                    DisplayMode = DisplayModeEnum.ResetPassword
                    Return New CommandReplyContext(True)

                Case "ChangeSignIn"
                    ' Only the mode changes here. The new address is entered on screen, then
                    ' checked and applied by the ChangeSignIn save.
                    DisplayMode = DisplayModeEnum.ChangeSignIn
                    Return New CommandReplyContext(True)

                Case "ResetMFA"

                    Using vProxy As New ZendevioADMgrProxy
                        ' Acts at once with no save step. Value is read directly, and the tool
                        ' shows only while the contact holds a ZendevioContactID.
                        Dim vReply = Await vProxy.DeleteZendevioContactMFAAsync(ContactViewModel.ZendevioContactID.Value)
                        If vReply.Success = False Then
                            DisplayErrorMessage("Reset MFA", vReply.ErrorContext.Message, True)
                        Else
                            DisplayMessage("Reset MFA", "MFA has been clered.  The user will be asked For a New MFA When they Next log In")

                        End If
                    End Using

                    Return New CommandReplyContext(True)

                Case "DeAssociate"
                    ' Nothing is cleared yet; the DeAssociate save does that. Modified is set so
                    ' the pending change counts as unsaved.
                    DisplayMode = DisplayModeEnum.DeAssociate
                    Modified = True
                    Return New CommandReplyContext(True)

                Case "Associate"
                    ' Links the contact to the account LoadAsync matched. No portal call is made
                    ' and Modified is not set, so the link lives on the contact view model only.
                    ContactViewModel.ZendevioContactID = ZendevioContactViewModel.ZendevioID
                    DisplayMode = DisplayModeEnum.ViewRecord
                    Return New CommandReplyContext(True)

                Case "Invite"
                    ' Sends the invitation at once for the current contact, with no change of
                    ' mode.
                    Await SendContactInviteEmailAsync()
                    Return New CommandReplyContext(True)

                Case "CreateZendevio"
                    Using vProxy As New ZendevioADMgrProxy

                    ' The email is checked on the portal before any account is proposed.
                    Dim vZendevioReply = Await vProxy.GetZendevioContactModelBySignInAsync(ContactViewModel.Email)
                    If vZendevioReply.Success = False Then
                        DisplayErrorMessage("Create Zendevio Account", "Cannot connect To Zendevio - Please Try Later " & vZendevioReply.ErrorContext.Message, True)
                        ' Both refusals switch to ViewRecord and still return a True reply.
                        DisplayMode = DisplayModeEnum.ViewRecord
                        Return New CommandReplyContext(True)

                    ElseIf vZendevioReply.ModelList.Count > 0 Then
                        DisplayErrorMessage("Create Zendevio Account", $"A Zendevio account already exists For this contact's Private Email of {ContactViewModel.Email}. You cannot therefore create a Zendevio account with this email", True)
                        DisplayMode = DisplayModeEnum.ViewRecord
                        Return New CommandReplyContext(True)
                    End If


                    ' Nothing is sent to the portal here. The proposed details are shown in
                    ' AddRecord mode, and ZendevioSave creates the account.
                    Dim vZendevioContactModel As ZendevioContactModel =
                        New ZendevioContactModel With {.Email = ContactViewModel.Email,
                                                       .Addressline2 = ContactViewModel.AddressLine2,
                                                       .City = ContactViewModel.Town,
                                                       .CountryCode = ContactViewModel.CountryCode,
                                                       .DisplayName = ContactViewModel.FirstName & " " & ContactViewModel.LastName,
                                                       .GivenName = ContactViewModel.FirstName,
                                                       .Landline = ContactViewModel.LandLine1,
                                                       .Mobile = ContactViewModel.Mobile1,
                                                       .Nationality = "",
                                                       .Password = CoreFunctions.GeneratePassword(8),
                                                       .PostalCode = ContactViewModel.PostCode,
                                                       .StreetAddress = ContactViewModel.AddressLine1,
                                                       .Surname = ContactViewModel.LastName,
                                                       .Title = ContactViewModel.Title,
                                                       .ZendevioID = Guid.Empty}


                    ' The proposed model goes both to the shown account and to the contact,
                    ' because the AddRecord save creates the account from the contact's copy.
                    ZendevioContactViewModel = New ZendevioContactViewModel With {.ItemModelBase = vZendevioContactModel}
                    ContactViewModel.ZendevioContactModel = vZendevioContactModel
                    DisplayMode = DisplayModeEnum.AddRecord
                    Modified = True
                    Return New CommandReplyContext(True)
                    End Using

                Case "ZendevioAdministrator"
                    ' The role is flipped in memory and saved straight away. Because the tool
                    ' shows only in ViewRecord, the save takes the ViewRecord branch and sends the
                    ' whole model.
                    ZendevioContactViewModel.ZendevioRole_Administrator = Not ZendevioContactViewModel.ZendevioRole_Administrator
                    Await PerformSaveAsync()
                    Return New CommandReplyContext(True)

                Case "TortenixTranslator"
                    ZendevioContactViewModel.ZendevioRole_Translator = Not ZendevioContactViewModel.ZendevioRole_Translator
                    Await PerformSaveAsync()
                    Return New CommandReplyContext(True)

            End Select
        Catch ex As Exception
            ' Param itself is used as the error title, so the message names the command that
            ' failed.
            DisplayErrorMessage(CStr(Param), "There is a problem with this option please report this to Tortenix Support", True)
        End Try
        Return New CommandReplyContext(False)
    End Function


    ''' <summary>
    ''' Sends the current contact an invitation carrying a time-limited web link. The link is stored
    ''' first, then the email is recorded as a contact activity, and then the activity list is
    ''' saved. Each failure shows a message and stops the steps after it.
    ''' </summary>
    Public Async Function SendContactInviteEmailAsync() As Task
        Dim vSenderMobile As String = XperiosViewModel.CurrentUserModel.ContactModel.WorkEmail

        ' The current user's WorkEmail is required and is passed on as the sender address.
        If vSenderMobile = "" Then
            DisplayErrorMessage("SendAsync Invitation", "In order to send an Invitation you must have a Work Email defined on your contact record", True)
            Exit Function
        End If


        Dim vSenderEmail As String = XperiosViewModel.CurrentUserModel.ContactModel.WorkEmail
        Dim vDestination As String = ContactViewModel.Email

        Dim vMessageSubject As String = $"Invitation to access the {XperiosViewModel.CurrentConfiguration.BusinessName} online portal"

        Dim vCommunicationLinkType As CommunicationInfoModel.CommunicationLinkTypeEnum = CommunicationInfoModel.CommunicationLinkTypeEnum.WebLinkPaywall

        Dim vProxy As New WebLinkProxy
        '-- Add a weblink 
        Dim vWebLink As New WebLinkModel With {.WebLink = Guid.NewGuid, .WebLinkType = vCommunicationLinkType, .WebLinkKey = ContactViewModel.ID, .WebLinkInfo = XperiosViewModel.CurrentUserModel.ContactModel.FirstName, .ExpiresDateTime = Date.Now.AddDays(7)}
        ' The link is saved before the email is built, so the address in the email refers to a
        ' stored link.
        Dim vAddWLReply = Await vProxy.UpdateWebLinkModelAsync(vWebLink)
        If vAddWLReply.Success = False Then
            DisplayErrorMessage("SendAsync Invitation", $"An email inviting {ContactViewModel.DisplayName} to be a user failed due to error - {vAddWLReply.ErrorContext.Message}", True)
            Exit Function
        End If


        ' Example: the portal base for the current live-or-test setting and customer prefix, then
        ' /Admin/Weblink/, then the customer ID, then ?weblink= with the new GUID.
        Dim vWebLinkAddress As String = $"{WebPortal.WebPortalAddress(ProxyHelper.LiveOrTest, XperiosViewModel.CurrentCustomerModel.CustomerPrefix)}/Admin/Weblink/{XperiosViewModel.CurrentCustomerModel.CustomerID.ToString}?weblink={vWebLink.WebLink.ToString}"

        ' Six fields joined by | in a fixed order: sender first name, link address, contact first
        ' name, then the business telephone, email address and name. It is sent with the
        ' ZendevioInvitation content type, so reordering moves values into other positions.
        Dim vMessageContent As String = $"{ XperiosViewModel.CurrentUserModel.ContactModel.FirstName}|{vWebLinkAddress}|{ContactViewModel.FirstName}|{XperiosViewModel.CurrentConfiguration.TelNo}|{XperiosViewModel.CurrentConfiguration.EmailAddress}|{XperiosViewModel.CurrentConfiguration.BusinessName}"
        ' The activity collection is tied to this contact. The Add call builds the activity and
        ' UpdateListAsync with All persists it.
        Dim vActivityCollection As New ContactActivityViewModelCollection(ContactViewModel, Me, False) With {.ComplexViewModel = False}
        Dim vReply As ServerReplyContext = Await vActivityCollection.AddContactActivityViewModelAsync(XperiosViewModel.CurrentUserModel.UserID, vSenderMobile, vDestination, vMessageSubject,
                                                                                                          MessageContentTemplateModel.MessageContentTypeEnum.ZendevioInvitation, ContactViewModel.ID, Nothing, Nothing, vMessageContent, vCommunicationLinkType, ContactViewModel.ID, Nothing, Nothing)

        If vReply.Success = False Then
            DisplayErrorMessage("SendAsync Invitation", vReply.ErrorContext.Message, True)
            Exit Function
        End If

        ' Only this save makes the activity permanent, and success is reported only after it.
        Dim vUpdateReply = Await vActivityCollection.UpdateListAsync(DataEnums.ObjectStateActionEnum.All)
        If vUpdateReply.Success = False Then
            DisplayErrorMessage("SendAsync User Invite", vUpdateReply.ErrorContext, True, Nothing)
        Else
            DisplayMessage("SendAsync Invitation", $"Invitation has been sent to {ContactViewModel.DisplayName}")
        End If
    End Function


    ''' <summary>
    ''' Works like SendContactInviteEmailAsync but invites the child contact of an organisation
    ''' association. The destination and link key come from ContactAssociation, the link lasts 28
    ''' days, and the activity collection is built on the root view model rather than on a contact.
    ''' </summary>
    Public Async Function SendOrgInviteAsync(OrganisationName As String, ContactAssociation As ContactAssociationViewModel) As Task
        Dim vSenderMobile As String = XperiosViewModel.CurrentUserModel.ContactModel.WorkEmail

        If vSenderMobile = "" Then
            DisplayErrorMessage("SendAsync Invitation", "In order to send an Invitation you must have a Work Email defined on your contact record", True)
            Exit Function
        End If


        Dim vSenderEmail As String = XperiosViewModel.CurrentUserModel.ContactModel.WorkEmail
        Dim vDestination As String = ContactAssociation.Email

        Dim vMessageSubject As String = $"Invitation to access the {XperiosViewModel.CurrentConfiguration.BusinessName} online portal"

        Dim vCommunicationLinkType As CommunicationInfoModel.CommunicationLinkTypeEnum = CommunicationInfoModel.CommunicationLinkTypeEnum.WebLinkPaywall

        Dim vProxy As New WebLinkProxy
        '-- Add a weblink 
        Dim vWebLink As New WebLinkModel With {.WebLink = Guid.NewGuid, .WebLinkType = vCommunicationLinkType, .WebLinkKey = ContactAssociation.ChildContactID, .WebLinkInfo = XperiosViewModel.CurrentUserModel.ContactModel.FirstName, .ExpiresDateTime = Date.Now.AddDays(28)}
        Dim vAddWLReply = Await vProxy.UpdateWebLinkModelAsync(vWebLink)
        If vAddWLReply.Success = False Then
            DisplayErrorMessage("SendAsync Invitation", $"An email inviting {ContactAssociation.ChildContactID_FirstName.CombineWithSpace(ContactAssociation.ChildContactID_LastName)} to be a user failed due to error - {vAddWLReply.ErrorContext.Message}", True)
            Exit Function
        End If


        Dim vWebLinkAddress As String = $"{WebPortal.WebPortalAddress(ProxyHelper.LiveOrTest, XperiosViewModel.CurrentCustomerModel.CustomerPrefix)}/Admin/Weblink/{XperiosViewModel.CurrentCustomerModel.CustomerID.ToString}?weblink={vWebLink.WebLink.ToString}"
        Dim vContactName As String = ContactAssociation.ChildContactID_FirstName
        ' When the child has no first name, the greeting name falls back to its title combined
        ' with its last name.
        If vContactName = "" Then
            vContactName = ContactAssociation.ChildContactID_Title.CombineWithSpace(ContactAssociation.ChildContactID_LastName)
        End If
        ' Seven fields joined by | in an order that differs from the contact invite: business
        ' name, contact name, organisation name, link address, sender first name, business
        ' telephone and email address. It pairs with the OrganisationZendevioInvitation content
        ' type.
        Dim vMessageContent As String = $"{ XperiosViewModel.CurrentConfiguration.BusinessName }|{vContactName}|{OrganisationName}|{vWebLinkAddress}|{XperiosViewModel.CurrentUserModel.ContactModel.FirstName}|{XperiosViewModel.CurrentConfiguration.TelNo}|{XperiosViewModel.CurrentConfiguration.EmailAddress}"
        Dim vActivityCollection As New ContactActivityViewModelCollection(RootViewModel, Me, False) With {.ComplexViewModel = False}
        Dim vReply As ServerReplyContext = Await vActivityCollection.AddContactActivityViewModelAsync(XperiosViewModel.CurrentUserModel.UserID, vSenderMobile, vDestination, vMessageSubject,
                                                                                                          MessageContentTemplateModel.MessageContentTypeEnum.OrganisationZendevioInvitation, ContactAssociation.ChildContactID, Nothing, Nothing, vMessageContent, vCommunicationLinkType, ContactAssociation.ChildContactID, Nothing, Nothing)

        If vReply.Success = False Then
            DisplayErrorMessage("SendAsync Invitation", vReply.ErrorContext.Message, True)
            Exit Function
        End If

        Dim vUpdateReply = Await vActivityCollection.UpdateListAsync(DataEnums.ObjectStateActionEnum.All)
        If vUpdateReply.Success = False Then
            DisplayErrorMessage("SendAsync User Invite", vUpdateReply.ErrorContext, True, Nothing)
        Else
            DisplayMessage("SendAsync Invitation", $"Invitation has been sent to {vContactName} at {OrganisationName}")
        End If
    End Function


    ''' <summary>
    ''' The record is loaded by its contact card through LoadAsync, so there is nothing to load here.
    ''' </summary>
    Public Overrides Async Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)
        Return New ServerReplyContext
    End Function

#Region "Nested Enumerations"

    ''' <summary>
    ''' The numbers are not contiguous. The code shown compares only by member, so the numbers
    ''' matter only to code that stores or casts them.
    ''' </summary>
    Public Enum DisplayModeEnum
        EmptyRecord = 0
        ViewRecord = 1
        AddRecord = 3
        ResetPassword = 4
        ChangeSignIn = 5
        DeAssociate = 100
        ' The contact card's name for the empty record.
        None = EmptyRecord
    End Enum


#End Region

End Class
